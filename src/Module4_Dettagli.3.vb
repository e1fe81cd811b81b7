' Builds the fixed-width plain-text tables of a retaining-wall report: structural masses, soil
' masses over the wall and over the front footing, geotechnical parameters for the M1 and M2
' partial-coefficient sets, and per-segment active earth pressure coefficients. Each function only
' reads module-level counts and 1-based arrays and returns one complete string made of a title, a
' unit row chosen by Units, a column header, one row per item and a closing rule. Every number
' follows the same pattern: Format with a digit mask, left-pad with spaces to the column width,
' then overwrite the decimal separator with a period, so columns line up and use a dot in any
' culture. The arrays must be filled before these functions are called, and the front-footing
' table continues the row numbering of the wall soil table.
Imports System
Imports System.Math

Partial Module Module4_Dettagli

    ''' <summary>
    ''' Returns the structural masses table, one row per material from 1 to Nummat, showing unit
    ''' weight, area, weight, centroid coordinates and the action type of each material.
    ''' </summary>
    Public Function Scrivi_Aree_Muro() As String

        Dim Stringa As String = ""
        Dim Schar As String = ""


        Stringa = "                    MASSE STRUTTURALI                  " & vbCrLf
        Stringa = Stringa & "======================================================================" & vbCrLf
        Stringa = Stringa & "N.Mat      P.S.        Area        Peso     Xg      Yg                " & vbCrLf
        ' Units picks the unit row for the chosen system (1 = t, 2 = kg, 3 = kN); any other value
        ' leaves the table without a unit row, but the data rows are still written.
        If Units = 1 Then
            Stringa = Stringa & "          [t/m3]       [m2]         [t]     [m]     [m]  Tipo Azione  " & vbCrLf
        End If
        If Units = 2 Then
            Stringa = Stringa & "         [kg/m3]       [m2]        [kg]     [m]     [m]  Tipo Azione  " & vbCrLf
        End If
        If Units = 3 Then
            Stringa = Stringa & "         [kN/m3]       [m2]        [kN]     [m]     [m]  Tipo Azione  " & vbCrLf
        End If
        Stringa = Stringa & "----------------------------------------------------------------------" & vbCrLf

        ' If Nummat is 0 the loop body never runs, and the result holds only the title, the
        ' headers and the two rules.
        For i As Integer = 1 To Nummat
            ' Builds a 4-character row number: for i = 7, Format gives "7", the space makes " 7",
            ' the prefix makes "   7"; from 100 up the cell grows and the columns shift right.
            Schar = Format(i, "##")
            If (i < 10) Then Schar = " " & Schar
            Schar = "  " & Schar
            Stringa = Stringa & Schar & "    "

            'Peso Specifico
            Schar = Format(Gamma_Mat(i), "####0.00")
            ' Format never truncates, so a value wider than the mask makes the cell longer than 8
            ' and the padding is skipped; shorter values are padded on the left to keep the column
            ' right-aligned.
            If Len(Schar) < 8 Then Schar = StrDup(8 - Len(Schar), " ") & Schar
            ' With two decimals the separator is always the third character from the end: 18.5 in
            ' a comma-decimal culture becomes "18,50", is padded to "   18,50", and position 6 is
            ' set to ".", giving "   18.50".
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Area
            Schar = Format(Area_mat(i), "######0.000")
            If Len(Schar) < 11 Then Schar = StrDup(11 - Len(Schar), " ") & Schar
            ' The area has three decimals, so the separator sits four characters from the end: 2.5
            ' becomes "      2,500", and position 8 is set to ".".
            Mid(Schar, Len(Schar) - 3, 1) = "."
            Stringa = Stringa & Schar

            'peso            
            Schar = Format(Peso_mat(i), "########0.00")
            ' The weight column is 12 characters wide, wider than the unit weight column, to fit
            ' larger products of unit weight and area.
            If Len(Schar) < 12 Then Schar = StrDup(12 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Xg
            Schar = Format(Xg_mat(i), "####0.00")
            If Len(Schar) < 8 Then Schar = StrDup(8 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar


            'Yg
            Schar = Format(Yg_mat(i), "####0.00")
            If Len(Schar) < 8 Then Schar = StrDup(8 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Tipo Azione
            Schar = "  " & Tipo_Mat(i)
            Stringa = Stringa & Schar


            Stringa = Stringa & vbCrLf
        Next i

        Stringa = Stringa & "----------------------------------------------------------------------" & vbCrLf


        Return Stringa

    End Function

    ''' <summary>
    ''' Returns the table of soil masses resting on the wall, one row per soil area from 1 to
    ''' Num_Aree_Terreno, each row with its stratum number and its unit weight, area, weight and
    ''' centroid.
    ''' </summary>
    Public Function Scrivi_Masse_Terreno_su_Muro() As String

        Dim Stringa As String = ""
        Dim Schar As String = ""


        Stringa = ""
        Stringa = Stringa & "      MASSE DI TERRENO GRAVANTI SULL'OPERA DI SOSTEGNO       " & vbCrLf
        Stringa = Stringa & "=============================================================" & vbCrLf
        Stringa = Stringa & "       Strato    P.S.        Area        Peso     Xg      Yg " & vbCrLf
        If Units = 1 Then
            Stringa = Stringa & "   n.           [t/m3]       [m2]         [t]     [m]     [m]" & vbCrLf
        End If
        If Units = 2 Then
            Stringa = Stringa & "   n.          [kg/m3]       [m2]        [kg]     [m]     [m]" & vbCrLf
        End If
        If Units = 3 Then
            Stringa = Stringa & "   n.          [kN/m3]       [m2]        [kN]     [m]     [m]" & vbCrLf
        End If
        Stringa = Stringa & "-------------------------------------------------------------" & vbCrLf

        For i As Integer = 1 To Num_Aree_Terreno
            Schar = Format(i, "##")
            If (i < 10) Then Schar = " " & Schar
            Schar = "  " & Schar
            ' After the row number comes the number of the stratum that the area belongs to,
            ' formatted the same way as the row number so both cells are 4 characters wide.
            Stringa = Stringa & Schar & "   "

            Schar = Format(Strato_Terreno(i), "##")
            ' The width test uses the stratum number itself and not i, because the two values are
            ' independent.
            If (Strato_Terreno(i) < 10) Then Schar = " " & Schar
            Schar = "  " & Schar
            Stringa = Stringa & Schar & "   "

            'Peso Specifico
            Schar = Format(Gamma_Terreno(i), "####0.00")
            If Len(Schar) < 8 Then Schar = StrDup(8 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Area
            Schar = Format(Area_Terreno(i), "######0.000")
            ' Same 11-character area cell and three-decimal separator fix as in the structural
            ' masses table, so the columns of the two tables line up in the same way.
            If Len(Schar) < 11 Then Schar = StrDup(11 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 3, 1) = "."
            Stringa = Stringa & Schar

            'peso            
            Schar = Format(Massa_Terreno(i), "########0.00")
            If Len(Schar) < 12 Then Schar = StrDup(12 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Xg
            Schar = Format(Xg_massa_Terreno(i), "####0.00")
            If Len(Schar) < 8 Then Schar = StrDup(8 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar


            'Yg
            Schar = Format(Yg_Massa_Terreno(i), "####0.00")
            If Len(Schar) < 8 Then Schar = StrDup(8 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar
            Stringa = Stringa & vbCrLf
        Next i

        Stringa = Stringa & "-------------------------------------------------------------" & vbCrLf

        Return Stringa

    End Function

    ''' <summary>
    ''' Returns the soil masses resting on the front footing, using the ...A arrays and
    ''' Num_Aree_TerrenoA rows, with the same layout as the wall soil table.
    ''' </summary>
    Public Function Scrivi_Masse_Terreno_su_Fondazione() As String

        Dim Stringa As String = ""
        Dim Schar As String = ""


        Stringa = ""
        Stringa = Stringa & "    MASSE DI TERRENO GRAVANTI SULLA FONDAZIONE ANTERIORE     " & vbCrLf
        Stringa = Stringa & "=============================================================" & vbCrLf
        Stringa = Stringa & "       Strato    P.S.        Area        Peso     Xg      Yg " & vbCrLf
        If Units = 1 Then
            Stringa = Stringa & "   n.           [t/m3]       [m2]         [t]     [m]     [m]" & vbCrLf
        End If
        If Units = 2 Then
            Stringa = Stringa & "   n.          [kg/m3]       [m2]        [kg]     [m]     [m]" & vbCrLf
        End If
        If Units = 3 Then
            Stringa = Stringa & "   n.          [kN/m3]       [m2]        [kN]     [m]     [m]" & vbCrLf
        End If
        Stringa = Stringa & "-------------------------------------------------------------" & vbCrLf

        For i As Integer = 1 To Num_Aree_TerrenoA
            ' Row numbers continue after the wall soil areas: with Num_Aree_Terreno = 4, the first
            ' row here is numbered 5, so the areas of both tables form one sequence.
            Schar = Format(Num_Aree_Terreno + i, "##")
            ' The padding test uses the continued number, so the 4-character width holds from 10
            ' to 99 whatever the local index i is.
            If (Num_Aree_Terreno + i < 10) Then Schar = " " & Schar
            Schar = "  " & Schar
            Stringa = Stringa & Schar & "   "

            ' The stratum number comes from Strato_TerrenoA, the front-soil stratum array, not
            ' from the wall stratum array.
            Schar = Format(Strato_TerrenoA(i), "##")
            If (Strato_TerrenoA(i) < 10) Then Schar = " " & Schar
            Schar = "  " & Schar
            Stringa = Stringa & Schar & "   "

            'Peso Specifico
            Schar = Format(Gamma_TerrenoA(i), "####0.00")
            If Len(Schar) < 8 Then Schar = StrDup(8 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Area
            Schar = Format(Area_TerrenoA(i), "######0.000")
            If Len(Schar) < 11 Then Schar = StrDup(11 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 3, 1) = "."
            Stringa = Stringa & Schar

            'peso            
            Schar = Format(Massa_TerrenoA(i), "########0.00")
            If Len(Schar) < 12 Then Schar = StrDup(12 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Xg
            Schar = Format(Xg_massa_TerrenoA(i), "####0.00")
            If Len(Schar) < 8 Then Schar = StrDup(8 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar


            'Yg
            Schar = Format(Yg_Massa_TerrenoA(i), "####0.00")
            If Len(Schar) < 8 Then Schar = StrDup(8 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar
            Stringa = Stringa & vbCrLf
        Next i

        Stringa = Stringa & "-------------------------------------------------------------" & vbCrLf

        Return Stringa

    End Function

    ''' <summary>
    ''' Returns the design geotechnical parameters with M1 partial coefficients: one table for the
    ''' strata along the wall, then optionally a second one for the strata beside the footing.
    ''' </summary>
    Public Function Scrivi_ParamGeo_M1() As String

        Dim Stringa As String = ""
        Dim Schar As String = ""

        Stringa = ""
        Stringa = "STRATI DI TERRENO LUNGO L'ELEVAZIONE" & vbCrLf
        Stringa = Stringa & "PARAMETRI GEOTECNICI DI CALCOLO  (Coeff. parziali M1)" & vbCrLf
        Stringa = Stringa & "=====================================================" & vbCrLf
        Stringa = Stringa & " Strato    P.S.     Attrito     Coe   " & vbCrLf
        If Units = 1 Then
            Stringa = Stringa & "   n.     [t/m3]      [°]      [t/m2]    " & vbCrLf
        End If
        If Units = 2 Then
            Stringa = Stringa & "   n.    [kg/m3]      [°]     [kg/m2]    " & vbCrLf
        End If
        If Units = 3 Then
            Stringa = Stringa & "   n.    [kN/m3]      [°]     [kN/m2]    " & vbCrLf
        End If
        Stringa = Stringa & "-----------------------------------------------------" & vbCrLf

        ' One row per stratum from 1 to Numstrati, reading the _D1 arrays, which hold the
        ' parameters already factored by the M1 coefficients.
        For I = 1 To Numstrati

            ' The two spaces in the mask are printed as literal characters: I = 3 gives "  3", and
            ' the extra space makes "   3"; I = 12 gives "  12"; so the cell is 4 characters wide
            ' up to 99.
            Schar = Format(I, "  ##")
            If I < 10 Then Schar = " " & Schar
            Stringa = Stringa & Schar

            'Peso Specifico
            Schar = Format(Gamma_Strato_D1(I), "########0.00")
            ' Unit weight uses a 12-character cell here, wider than in the mass tables, so its
            ' decimal point lines up under the P.S. header of this table.
            If Len(Schar) < 12 Then Schar = StrDup(12 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Angolo di attrito
            Schar = Format(Phi_Strato_D1(I), "#####0.00")
            ' The friction angle is in degrees with two decimals in a 9-character cell; a negative
            ' value would keep its minus sign and fit as long as it stays within the width.
            If Len(Schar) < 9 Then Schar = StrDup(9 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'coesione
            Schar = Format(Coe_Strato_D1(I), "#######0.00")
            ' Cohesion is the last column, 11 characters wide, with the same two-decimal separator
            ' fix.
            If Len(Schar) < 11 Then Schar = StrDup(11 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar


            Stringa = Stringa & vbCrLf
        Next I
        Stringa = Stringa & "-----------------------------------------------------" & vbCrLf

        ' Without front soil the function stops after the first table, so the second table appears
        ' only when Considera_Terreno_Anteriore is True.
        If Considera_Terreno_Anteriore = False Then Return Stringa

        ' Even with front soil switched on, zero front strata leave out the whole second section,
        ' including its blank separator line and headers.
        If Numstrati_Ant = 0 Then Return Stringa
        Stringa = Stringa & vbCrLf
        Stringa = Stringa & "STRATI DI TERRENO IN AFFIANCAMENTO ALLA FONDAZIONE" & vbCrLf
        Stringa = Stringa & "PARAMETRI GEOTECNICI DI CALCOLO  (Coeff. parziali M1)" & vbCrLf
        Stringa = Stringa & "=====================================================" & vbCrLf
        Stringa = Stringa & " Strato    P.S.     Attrito     Coe   " & vbCrLf
        If Units = 1 Then
            Stringa = Stringa & "   n.     [t/m3]      [°]      [t/m2]    " & vbCrLf
        End If
        If Units = 2 Then
            Stringa = Stringa & "   n.    [kg/m3]      [°]     [kg/m2]    " & vbCrLf
        End If
        If Units = 3 Then
            Stringa = Stringa & "   n.    [kN/m3]      [°]     [kN/m2]    " & vbCrLf
        End If
        Stringa = Stringa & "-----------------------------------------------------" & vbCrLf

        ' Rows of the second table restart at 1 and read the _StratoA_D1 arrays indexed by the
        ' front stratum number.
        For I = 1 To Numstrati_Ant

            Schar = Format(I, "  ##")
            If I < 10 Then Schar = " " & Schar
            Stringa = Stringa & Schar

            'Peso Specifico
            Schar = Format(Gamma_StratoA_D1(I), "########0.00")
            If Len(Schar) < 12 Then Schar = StrDup(12 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Angolo di attrito
            Schar = Format(Phi_StratoA_D1(I), "#####0.00")
            If Len(Schar) < 9 Then Schar = StrDup(9 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'coesione
            Schar = Format(Coe_StratoA_D1(I), "#######0.00")
            If Len(Schar) < 11 Then Schar = StrDup(11 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar


            Stringa = Stringa & vbCrLf
        Next I
        Stringa = Stringa & "-----------------------------------------------------" & vbCrLf

        Return Stringa

    End Function

    ''' <summary>
    ''' Same layout and flow as the M1 table, but reads the _D2 arrays, which hold the parameters
    ''' factored by the M2 coefficients; only the title text tells the two outputs apart.
    ''' </summary>
    Public Function Scrivi_ParamGeo_M2() As String

        Dim Stringa As String = ""
        Dim Schar As String = ""

        Stringa = ""
        Stringa = "STRATI DI TERRENO LUNGO L'ELEVAZIONE" & vbCrLf
        Stringa = Stringa & "PARAMETRI GEOTECNICI DI CALCOLO  (Coeff. parziali M2)" & vbCrLf
        Stringa = Stringa & "=====================================================" & vbCrLf
        Stringa = Stringa & " Strato    P.S.     Attrito     Coe      " & vbCrLf
        If Units = 1 Then
            Stringa = Stringa & "   n.     [t/m3]      [°]      [t/m2]    " & vbCrLf
        End If
        If Units = 2 Then
            Stringa = Stringa & "   n.    [kg/m3]      [°]     [kg/m2]    " & vbCrLf
        End If
        If Units = 3 Then
            Stringa = Stringa & "   n.    [kN/m3]      [°]     [kN/m2]    " & vbCrLf
        End If
        Stringa = Stringa & "-----------------------------------------------------" & vbCrLf

        ' Each wall stratum from 1 to Numstrati gives one row, exactly as in the M1 table.
        For I = 1 To Numstrati

            Schar = Format(I, "  ##")
            If I < 10 Then Schar = " " & Schar
            Stringa = Stringa & Schar

            'Peso Specifico
            Schar = Format(Gamma_Strato_D2(I), "########0.00")
            If Len(Schar) < 12 Then Schar = StrDup(12 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Angolo di attrito
            Schar = Format(Phi_Strato_D2(I), "#####0.00")
            If Len(Schar) < 9 Then Schar = StrDup(9 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'coesione
            Schar = Format(Coe_Strato_D2(I), "#######0.00")
            If Len(Schar) < 11 Then Schar = StrDup(11 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar


            Stringa = Stringa & vbCrLf
        Next I
        Stringa = Stringa & "-----------------------------------------------------" & vbCrLf

        ' Same early exits as in the M1 version: the footing table is written only when front soil
        ' is considered and Numstrati_Ant is not zero.
        If Considera_Terreno_Anteriore = False Then Return Stringa

        If Numstrati_Ant = 0 Then Return Stringa
        Stringa = Stringa & vbCrLf
        Stringa = Stringa & "STRATI DI TERRENO IN AFFIANCAMENTO ALLA FONDAZIONE" & vbCrLf
        Stringa = Stringa & "PARAMETRI GEOTECNICI DI CALCOLO  (Coeff. parziali M2)" & vbCrLf
        Stringa = Stringa & "=====================================================" & vbCrLf
        Stringa = Stringa & " Strato    P.S.     Attrito     Coe   " & vbCrLf
        If Units = 1 Then
            Stringa = Stringa & "   n.     [t/m3]      [°]      [t/m2]    " & vbCrLf
        End If
        If Units = 2 Then
            Stringa = Stringa & "   n.    [kg/m3]      [°]     [kg/m2]    " & vbCrLf
        End If
        If Units = 3 Then
            Stringa = Stringa & "   n.    [kN/m3]      [°]     [kN/m2]    " & vbCrLf
        End If
        Stringa = Stringa & "-----------------------------------------------------" & vbCrLf

        ' The front-strata rows use the _StratoA_D2 arrays, numbered from 1 like the M1 table.
        For I = 1 To Numstrati_Ant

            Schar = Format(I, "  ##")
            If I < 10 Then Schar = " " & Schar
            Stringa = Stringa & Schar

            'Peso Specifico
            Schar = Format(Gamma_StratoA_D2(I), "########0.00")
            If Len(Schar) < 12 Then Schar = StrDup(12 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Angolo di attrito
            Schar = Format(Phi_StratoA_D2(I), "#####0.00")
            If Len(Schar) < 9 Then Schar = StrDup(9 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'coesione
            Schar = Format(Coe_StratoA_D2(I), "#######0.00")
            If Len(Schar) < 11 Then Schar = StrDup(11 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar


            Stringa = Stringa & vbCrLf
        Next I
        Stringa = Stringa & "-----------------------------------------------------" & vbCrLf

        Return Stringa

    End Function

    ''' <summary>
    ''' Returns a fixed legend of the symbols used in the column headers of the active pressure
    ''' coefficient table; it reads no state and always returns the same text.
    ''' </summary>
    Public Function Scrivi_intestazione_ka() As String

        Dim Stringa As String = ""

        Stringa = Stringa & "******** COEFFICIENTI DI SPINTA ATTIVA LUNGO L'ELEVAZIONE ********" & vbCrLf
        Stringa = Stringa & "                         ( MONONOBE - OKABE )                     " & vbCrLf
        Stringa = Stringa & "------------------------------------------------------------------" & vbCrLf
        Stringa = Stringa & "Legenda:  " & vbCrLf
        Stringa = Stringa & "z          = Quote a partire dal piano fondazione" & vbCrLf
        Stringa = Stringa & "Phi_d      = Angolo di attrito del terreno (di calcolo)" & vbCrLf
        Stringa = Stringa & "Delta_d    = Angolo di attrito al contatto (di calcolo)" & vbCrLf
        Stringa = Stringa & "Beta       = Inclinazione dello strato" & vbCrLf
        Stringa = Stringa & "Csi        = Inclinazione parete di spinta" & vbCrLf
        Stringa = Stringa & "ka_Stat    = Coeff. di spinta attiva Statica     " & vbCrLf
        Stringa = Stringa & "ka_sis_Up  = Coeff. di spinta attiva Sismica (Sisma SU)" & vbCrLf
        Stringa = Stringa & "ka_sis_Dw  = Coeff. di spinta attiva Sismica (Sisma GIU')" & vbCrLf
        ' The "**" note matches the marker that the coefficient table writes over the start of the
        ' row number of segments that lie entirely below the water level Hw.
        Stringa = Stringa & "**         = Tratto parete sotto falda           " & vbCrLf
        Stringa = Stringa & vbCrLf

        Return Stringa

    End Function

    ''' <summary>
    ''' Returns the active earth pressure coefficients with M1 parameters, one row per wall segment
    ''' from 1 to N_Segmenti: static, seismic-up and seismic-down values with the angles used to
    ''' compute them.
    ''' </summary>
    Public Function Scrivi_ka_M1() As String


        Dim Stringa As String = ""
        Dim Schar As String = ""
        Dim I As Integer

        Stringa = Stringa & "===============================================================================================" & vbCrLf
        Stringa = Stringa & "COEFFICIENTI DI SPINTA ATTIVA (Coeff. parziali M1)   " & vbCrLf
        Stringa = Stringa & "===============================================================================================" & vbCrLf
        Stringa = Stringa & "Tratto   da z    a z   Strato    Phi_d   Delta_d   Beta     Csi   ka_Stat  ka_sis_Up  ka_sis_Dw" & vbCrLf
        Stringa = Stringa & "  n.      [m]    [m]     n.       [°]      [°]      [°]     [°]     [-]       [-]       [-]    " & vbCrLf
        Stringa = Stringa & "-----------------------------------------------------------------------------------------------" & vbCrLf


        Dim J As Integer
        For I = 1 To N_Segmenti

            J = N_terreno_Segm(I)

            'Numero segmento
            Schar = Format(I, "  ##")
            If I < 10 Then Schar = " " & Schar
            ' A segment whose two ends are both at or below Hw gets its first two characters
            ' overwritten: segment 3 becomes "** 3" instead of "   3"; a segment that only partly
            ' lies below Hw is not marked.
            If y2_Segm(I) <= Hw And y1_Segm(I) <= Hw Then Mid(Schar, 1, 2) = "**"
            Stringa = Stringa & Schar


            'quota superiore            
            Schar = Format(y1_Segm(I), "#####0.00")
            If Len(Schar) < 9 Then Schar = StrDup(9 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Quota Inferiore
            Schar = Format(y2_Segm(I), "###0.00")
            If Len(Schar) < 7 Then Schar = StrDup(7 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar


            'Strato
            Schar = Format(J, "######")
            If Len(Schar) < 6 Then Schar = StrDup(6 - Len(Schar), " ") & Schar
            Stringa = Stringa & Schar

            'Angolo di attrito
            Schar = Format(Phi_Strato_D1(J), "########0.00")
            If Len(Schar) < 12 Then Schar = StrDup(12 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Angolo di attrito terra-muro
            Schar = Format(f_attr_V * Phi_Strato_D1(J), "#####0.00")
            If Len(Schar) < 9 Then Schar = StrDup(9 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Inclinazione strato
            Schar = Format(Alpha_Strato(J), "#####0.00")
            If Len(Schar) < 9 Then Schar = StrDup(9 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'Inclinazione parete
            Schar = Format(Csi_Segm(I), "####0.00")
            If Len(Schar) < 8 Then Schar = StrDup(8 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 2, 1) = "."
            Stringa = Stringa & Schar

            'ka Statico
            Schar = Format(ka_D1(I), "###0.000")
            If Len(Schar) < 8 Then Schar = StrDup(8 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 3, 1) = "."
            Stringa = Stringa & Schar

            'ka Sisma Up
            Schar = Format(ka_SisUp_D1(I), "#####0.000")
            If Len(Schar) < 10 Then Schar = StrDup(10 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 3, 1) = "."
            Stringa = Stringa & Schar

            'ka Sisma Down
            Schar = Format(ka_SisDw_D1(I), "#####0.000")
            If Len(Schar) < 10 Then Schar = StrDup(10 - Len(Schar), " ") & Schar
            Mid(Schar, Len(Schar) - 3, 1) = "."
            Stringa = Stringa & Schar


            Stringa = Stringa & vbCrLf
        Next I
        ' The closing rule is the same width as the header rules, so the table ends squared off.
        Stringa = Stringa & "-----------------------------------------------------------------------------------------------" & vbCrLf

        Return Stringa

    End Function


End Module
