' Builds plain-text report blocks for the foundation detail listing, made of fixed-width columns
' and CRLF line breaks. Two functions each write one table for load combination NC: a header, a
' units row chosen by Units, and a single data row spanning z = 0 to HwA. One table takes its
' force and point values from the SWV_ arrays and the other from the RIB_SWV_ arrays. The third
' function returns the fixed title and legend for the resultant-force section. All inputs are
' module-level state read at call time, so those arrays and HwA must already be filled for NC.
Imports System.Math
Imports VB = Microsoft.VisualBasic

Partial Module Module4_Dettagli
    ''' <summary>
    ''' Appends the header, units row and one formatted data row to s, then returns s. Each numeric
    ''' field goes through the same steps: format it, left-pad it to the column width, then force
    ''' the decimal point.
    ''' </summary>
    Function Scrivi_FORZE_h2o_VALLE(ByVal NC As Integer) As String

        Dim I As Integer
        '---------------------------------------------------------------------
        'Se non è presente una Falda Lato a Valle immediatamente esce
        If HwA <= 0 Then
            ' The function leaves before assigning a result, so it returns Nothing. VB string
            ' concatenation treats Nothing as empty, so a caller that appends the result adds no
            ' table.
            Exit Function
        End If
        '------------------------------------------------------------------------
        Dim s As String = ""

        s = s & Chr(13) & Chr(10)
        ' NC is used as the combination number in the title and as the index into every
        ' per-combination array below. With the "#" pattern, an NC of 0 prints as an empty string.
        s = s & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & Chr(13) & Chr(10) ' dichiarato in Module1
        s = s & "==================================================================================" & Chr(13) & Chr(10)
        s = s & "Tratto   da z    a z     Csi   Alpha      F_T       F_x       F_y     x_P    y_P  " & Chr(13) & Chr(10)
        ' Only the values 1, 2 and 3 add a units row. Any other Units value leaves the table with
        ' the column-name line and no units line.
        If Units = 3 Then s = s & "  n.      [m]    [m]     [°]    [°]      [kN]      [kN]      [kN]     [m]    [m]  " & Chr(13) & Chr(10)
        If Units = 2 Then s = s & "  n.      [m]    [m]     [°]    [°]      [kg]      [kg]      [kg]     [m]    [m]  " & Chr(13) & Chr(10)
        If Units = 1 Then s = s & "  n.      [m]    [m]     [°]    [°]      [t]       [t]       [t]      [m]    [m]  " & Chr(13) & Chr(10)
        s = s & "----------------------------------------------------------------------------------" & Chr(13) & Chr(10)
        '--------------------------------------------------------------------------------------------------
        '--------------------------------------------------------------------------------------------------
        'PARTE FONDAZIONE 
        Dim Csi As Single
        Dim Alpha As Single
        Dim AlphaG As Single
        '----------------------------------------------------
        Csi = 90
        ' Csi is fixed at 90, so AlphaG is always 0. The two angle columns therefore print 90.00
        ' and 0.00 whatever the combination.
        AlphaG = 90 - Csi
        Dim LL As Integer
        Dim s2 As String
        '---------------------------------------------------------------------------------------------
        s2 = Format(1, " ##") ' numero della falda TIPO FISSO 3 cifre
        If I < 10 Then s2 = " " & s2

        s = s & s2

        ' The start depth is always zero. "0.00" is 4 characters, so six spaces are added to reach
        ' the 10-character column.
        s2 = Format(0.0, "######0.00") ' Z (numero fisso 10 cifre incluso il .)
        LL = Len(s2)
        If LL < 10 Then
            s2 = StrDup(10 - LL, " ") & s2
        End If
        ' The Mid statement overwrites the third character from the end, which is the decimal
        ' separator, with a dot. Under a culture that formats with a comma, "12,35" becomes
        ' "12.35". This relies on each pattern giving exactly two decimals.
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '---------------------------------------------------------------------------
        s2 = Format(HwA, "###0.00")
        LL = Len(s2)
        If LL < 7 Then
            s2 = StrDup(7 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '---------------------------------------------------------------------------
        s2 = Format(Csi, "####0.00")
        LL = Len(s2)
        If LL < 8 Then
            s2 = StrDup(8 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '---------------------------------------------------------------------------
        s2 = Format(AlphaG, "####0.00")
        LL = Len(s2)
        If LL < 8 Then
            s2 = StrDup(8 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '---------------------------------------------------------------------
        s2 = Format(SWV_Tot(NC), "######0.00")
        LL = Len(s2)
        If LL < 10 Then
            s2 = StrDup(10 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '-----------------------------
        s2 = Format(SWV_FX(NC), "######0.00")
        LL = Len(s2)
        If LL < 10 Then
            s2 = StrDup(10 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '--------------------------------
        s2 = Format(SWV_FY(NC), "######0.00")
        LL = Len(s2)
        If LL < 10 Then
            s2 = StrDup(10 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '---------------------------------
        s2 = Format(SWV_Px(NC), "####0.00")
        LL = Len(s2)
        If LL < 8 Then
            s2 = StrDup(8 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '-----------------------------------------
        s2 = Format(SWV_Py(NC), "###0.00")
        LL = Len(s2)
        If LL < 7 Then
            s2 = StrDup(7 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '----------------------------------------------------------------------------------------------------------------------------------------------------

        s = s & Chr(13) & Chr(10)
        ' The closing dash rule ends the table. Callers can concatenate tables for several
        ' combinations one after another.
        s = s & "----------------------------------------------------------------------------------" & Chr(13) & Chr(10)

        Scrivi_FORZE_h2o_VALLE = s
    End Function
    ''' <summary>
    ''' Produces the same header, guard, fixed angles and column layout as Scrivi_FORZE_h2o_VALLE.
    ''' It reads RIB_SWV_Tot, RIB_SWV_FX, RIB_SWV_FY, RIB_SWV_Px and RIB_SWV_Py in place of the SWV_
    ''' arrays. A change to widths or columns in one function must be repeated in the other, or the
    ''' two tables will no longer line up.
    ''' </summary>
    Function Scrivi_FORZE_h2o_VALLE_RIB(ByVal NC As Integer) As String

        Dim I As Integer
        '---------------------------------------------------------------------
        'Se non è presente una Falda Lato a Valle immediatamente esce
        If HwA <= 0 Then
            ' As in the other table, returning here leaves the result as Nothing when HwA is zero
            ' or negative.
            Exit Function
        End If
        '------------------------------------------------------------------------
        Dim s As String = ""

        s = s & Chr(13) & Chr(10)
        s = s & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & Chr(13) & Chr(10) ' dichiarato in Module1
        s = s & "==================================================================================" & Chr(13) & Chr(10)
        s = s & "Tratto   da z    a z     Csi   Alpha      F_T       F_x       F_y     x_P    y_P  " & Chr(13) & Chr(10)
        If Units = 3 Then s = s & "  n.      [m]    [m]     [°]    [°]      [kN]      [kN]      [kN]     [m]    [m]  " & Chr(13) & Chr(10)
        If Units = 2 Then s = s & "  n.      [m]    [m]     [°]    [°]      [kg]      [kg]      [kg]     [m]    [m]  " & Chr(13) & Chr(10)
        If Units = 1 Then s = s & "  n.      [m]    [m]     [°]    [°]      [t]       [t]       [t]      [m]    [m]  " & Chr(13) & Chr(10)
        s = s & "----------------------------------------------------------------------------------" & Chr(13) & Chr(10)
        '--------------------------------------------------------------------------------------------------
        '--------------------------------------------------------------------------------------------------
        'PARTE FONDAZIONE 
        Dim Csi As Single
        Dim Alpha As Single
        Dim AlphaG As Single
        '----------------------------------------------------
        Csi = 90
        AlphaG = 90 - Csi
        Dim LL As Integer
        Dim s2 As String
        '---------------------------------------------------------------------------------------------
        s2 = Format(1, " ##") ' numero della falda TIPO FISSO 3 cifre
        If I < 10 Then s2 = " " & s2

        s = s & s2

        s2 = Format(0.0, "######0.00") ' Z (numero fisso 10 cifre incluso il .)
        LL = Len(s2)
        If LL < 10 Then
            s2 = StrDup(10 - LL, " ") & s2
        End If
        ' The same dot replacement applies to every field of this row, so the table does not
        ' depend on the current culture's decimal separator.
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '---------------------------------------------------------------------------
        s2 = Format(HwA, "###0.00")
        LL = Len(s2)
        If LL < 7 Then
            s2 = StrDup(7 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '---------------------------------------------------------------------------
        s2 = Format(Csi, "####0.00")
        LL = Len(s2)
        If LL < 8 Then
            s2 = StrDup(8 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '---------------------------------------------------------------------------
        s2 = Format(AlphaG, "####0.00")
        LL = Len(s2)
        If LL < 8 Then
            s2 = StrDup(8 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '---------------------------------------------------------------------
        s2 = Format(RIB_SWV_Tot(NC), "######0.00")
        LL = Len(s2)
        If LL < 10 Then
            s2 = StrDup(10 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '-----------------------------
        s2 = Format(RIB_SWV_FX(NC), "######0.00")
        LL = Len(s2)
        If LL < 10 Then
            s2 = StrDup(10 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '--------------------------------
        s2 = Format(RIB_SWV_FY(NC), "######0.00")
        LL = Len(s2)
        If LL < 10 Then
            s2 = StrDup(10 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '---------------------------------
        s2 = Format(RIB_SWV_Px(NC), "####0.00")
        LL = Len(s2)
        If LL < 8 Then
            s2 = StrDup(8 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '-----------------------------------------
        s2 = Format(RIB_SWV_Py(NC), "###0.00")
        LL = Len(s2)
        If LL < 7 Then
            s2 = StrDup(7 - LL, " ") & s2
        End If
        Mid(s2, Len(s2) - 2, 1) = "."

        s = s & s2
        '----------------------------------------------------------------------------------------------------------------------------------------------------

        s = s & Chr(13) & Chr(10)
        s = s & "----------------------------------------------------------------------------------" & Chr(13) & Chr(10)

        Scrivi_FORZE_h2o_VALLE_RIB = s
    End Function
    ''' <summary>
    ''' Returns a fixed block of text with no inputs and no state. It gives the title, then the
    ''' legend for the F, Coef, F_Vd, F_Hd and x,y columns, then the notes on how combined thrusts
    ''' are treated.
    ''' </summary>
    Function Scrivi_Intestazione_Calcolo_Risultanti() As String

        Dim s As String = ""
        s = s & Chr(13) & Chr(10)
        s = s & Chr(13) & Chr(10)

        s = s & "==============================================================" & Chr(13) & Chr(10)

        s = s & "***  DETTAGLIO CALCOLO RISULTANTE SUL PIANO DI FONDAZIONE  ***" & Chr(13) & Chr(10)

        s = s & "==============================================================" & Chr(13) & Chr(10)

        s = s & "Legenda:  " & Chr(13) & Chr(10)

        s = s & "F     = valore dell'azione" & Chr(13) & Chr(10)
        s = s & "Coef  = coefficiente di combinazione dell'azione" & Chr(13) & Chr(10)
        s = s & "F_Vd  = Componente Verticale di calcolo dell'azione" & Chr(13) & Chr(10)
        s = s & "F_Hd  = Componente Orizzont. di calcolo dell'azione" & Chr(13) & Chr(10)
        s = s & "x,y   = coordinate punto di applicazione dell'azione" & Chr(13) & Chr(10)

        ' Mrib is measured about the downstream end of the foundation. This sets the sign
        ' convention for the moments reported after this header.
        s = s & "Mrib  = Momento ribaltante (rispetto estremo di valle fondazione)" & Chr(13) & Chr(10)
        s = s & "Mstab = Momento Stabilizzante" & Chr(13) & Chr(10)
        s = s & Chr(13) & Chr(10)
        s = s & "N.B. Le spinte del terreno sono già quelle di combinazione con quelle dell'eventuale sovraccarico" & Chr(13) & Chr(10)
        s = s & "     (es. 1.3*st + 1.5*sq)" & Chr(13) & Chr(10)

        s = s & "N.B. Le spinte idrostatiche sono già quelle di combinazione" & Chr(13) & Chr(10)
        ' The note states that downward vertical components of soil and water thrust are
        ' subtracted from the overturning moment, not added to the stabilising one.
        s = s & "     Le componenti verticali di spinta del terreno e dell'acqua sono legate a quelle orizzontali e," & Chr(13) & Chr(10)
        s = s & "     se rivolte verso il basso, riducono il momento ribaltante anzichè aumentare lo stabilizzante" & Chr(13) & Chr(10)


        s = s & "Eventuali forze e coppie esterne aggiuntive sono considerate Sfavorevoli se ribaltanti" & Chr(13) & Chr(10)

        s = s & Chr(13) & Chr(10)


        ' The two leading blank lines separate this section from whatever text the caller has
        ' already written.
        Scrivi_Intestazione_Calcolo_Risultanti = s

    End Function

End Module
