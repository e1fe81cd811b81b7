' Builds fixed-width text tables of active effective stresses caused by the surcharge Sovra, for
' display in the output. Each table lists every segment with three column groups: static, seismic
' up and seismic down. Each group shows the vertical stress, the ka coefficient and the resulting
' active stress. Nothing is computed here except the vertical stresses Sovra*(1 - k) and Sovra*(1
' + k). The ka and stress values are read from module-level arrays that must already be filled for
' indices 1 to N_Segmenti before either function is called. The second function repeats the layout
' but takes the seismic columns from the RIB_ prefixed coefficient and arrays.
Imports QuaroLia.Module1

Partial Module Module4_Dettagli


#Region "COMPUTI E DIMENSIONAMENTI"


    ''' <summary>
    ''' Genera il testo da mostrare nell'output relativamente allo sviluppo del calcolo delle tensioni efficaci 
    ''' attive nel caso 1 (condizione di sovraccarico).
    ''' </summary>
    ''' <returns>Il testo formattato da visualizzare</returns>
    Public Function Scrivi_Tens_ka_Sovra_M1() As String
        ' The whole table is built by appending to Testo. It consists of a header, then two rows
        ' per segment (top depth y1_Segm, bottom depth y2_Segm) followed by a dashed separator
        ' line.
        Dim Testo As String
        Dim Z1 As String
        Dim i As Integer
        Dim numstrato As Integer
        '
        Testo = ""
        '
        Testo &= "===============================================================================================" & vbCrLf
        Testo &= "TENSIONI EFFICACI ATTIVE - PER SOVRACCARICO - (Coeff. parziali M1)                             " & vbCrLf
        Testo &= "===============================================================================================" & vbCrLf
        Testo &= "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        Testo &= "Tratto     z      sig_V    ka     sig_a       sig_V    ka     sig_a       sig_V    ka     sig_a" & vbCrLf
        ' The unit row is chosen by Units: 3 gives kPa, 2 gives kg/m2 and 1 gives t/m2. Any other
        ' value writes no unit row, and the rest of the table is unchanged.
        If Units = 3 Then
            Testo &= "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        End If
        If Units = 2 Then
            Testo &= "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        End If
        If Units = 1 Then
            Testo &= "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        End If
        Testo &= "===============================================================================================" & vbCrLf


        '===============================================================================================
        '       TENSIONI EFFICACI
        '===============================================================================================
        '                       Statiche                      Sisma Up                    Sisma Dw      
        'Tratto     z      sig_V    ka     sig_a       sig_V    ka     sig_a       sig_V    ka     sig_a
        '  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]
        '===============================================================================================
        ' 12    0.60    ****.**    0.xxx  ****.**     ****.**   0.xxx  ****.**     ****.**   0.xxx  ****.**
        '      0.60    ****.**    0.xxx  ****.**     ****.**   0.xxx  ****.**     ****.**   0.xxx  ****.**
        '------------------------------------------------------------------------------------------------

        Dim Tens_Z1 As String
        Dim Tens_Su As String
        Dim Tens_Sd As String
        Dim txtnumstrato As String
        ' If N_Segmenti is below 1 the loop body never runs and only the header is returned.
        For i = 1 To N_Segmenti

            numstrato = N_terreno_Segm(i)

            'Numero del segmento
            txtnumstrato = Format(i, "  ##")
            ' Format(i, "  ##") keeps the two leading spaces as literals, so 5 gives "  5" and 12
            ' gives "  12". The extra space for i below 10 makes both four characters wide.
            If i < 10 Then txtnumstrato = " " & txtnumstrato
            ' When both ends of the segment are not greater than Hw, the first two characters are
            ' overwritten with "**". For example, "   5" becomes "** 5", which flags the segment
            ' without changing the column width.
            If (y2_Segm(i) <= Hw) And (y1_Segm(i) <= Hw) Then Mid(txtnumstrato, 1, 2) = "**"
            Testo &= txtnumstrato

            'Z
            Z1 = Format(y1_Segm(i), "#####0.00")
            ' Values are left-padded to a fixed width so the columns line up. A value longer than
            ' the width is not truncated and pushes every later column on the row to the right.
            If (Len(Z1) < 9) Then Z1 = StrDup(9 - Len(Z1), " ") & Z1
            ' With exactly two decimals, the decimal separator is always the third character from
            ' the end. Overwriting it with "." gives a dot whatever separator the current culture
            ' uses. For example, 1.5 formatted as "1,50" and padded to "     1,50" ends up as "
            ' 1.50".
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1

            ' The static vertical stress is Sovra itself, not depth-dependent, so the same value
            ' appears on both rows of every segment.
            Tens_Z1 = Format(Sovra, "######0.00")
            If (Len(Tens_Z1) < 10) Then Tens_Z1 = StrDup(10 - Len(Tens_Z1), " ") & Tens_Z1
            Mid(Tens_Z1, Len(Tens_Z1) - 2, 1) = "."
            Testo &= Tens_Z1

            'Coeff. Ka
            Z1 = Format(ka_D1(i), "##0.000")
            If (Len(Z1) < 7) Then Z1 = StrDup(7 - Len(Z1), " ") & Z1
            ' ka has three decimals, so its separator sits four characters from the end. For
            ' example, 0.333 padded to width 7 becomes "  0.333".
            Mid(Z1, Len(Z1) - 3, 1) = "."
            Testo &= Z1

            'Tensione efficace attiva statica
            If Sig_q_ka_D1(i) < 0 Then
                Z1 = Format(0.0, "#####0.00")
            Else
                Z1 = Format(Sig_q_ka_D1(i), "#####0.00")
            End If
            If (Len(Z1) < 9) Then Z1 = StrDup(9 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1

            'Tens. efficaci attive sisma up
            Tens_Su = Format(Sovra * (1.0F - k_sism_V), "########0.00")
            If (Len(Tens_Su) < 12) Then Tens_Su = StrDup(12 - Len(Tens_Su), " ") & Tens_Su
            Mid(Tens_Su, Len(Tens_Su) - 2, 1) = "."
            Testo &= Tens_Su

            'Coeff. Ka
            Z1 = Format(ka_SisUp_D1(i), "##0.000")
            If (Len(Z1) < 7) Then Z1 = StrDup(7 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 3, 1) = "."
            Testo &= Z1

            'Tensione efficace attiva sisma up
            If Sig_q_SisUp_D1(i) < 0 Then
                Z1 = Format(0.0, "#####0.00")
            Else
                Z1 = Format(Sig_q_SisUp_D1(i), "#####0.00")
            End If
            If (Len(Z1) < 9) Then Z1 = StrDup(9 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1

            'Tens. efficaci attive sisma down
            Tens_Sd = Format(Sovra * (1.0F + k_sism_V), "########0.00")
            If (Len(Tens_Sd) < 12) Then Tens_Sd = StrDup(12 - Len(Tens_Sd), " ") & Tens_Sd
            Mid(Tens_Sd, Len(Tens_Sd) - 2, 1) = "."
            Testo &= Tens_Sd

            'Coeff. Ka
            Z1 = Format(ka_SisDw_D1(i), "##0.000")
            If (Len(Z1) < 7) Then Z1 = StrDup(7 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 3, 1) = "."
            Testo &= Z1

            'Tensione efficace attiva sisma down
            If Sig_q_SisDw_D1(i) < 0 Then
                Z1 = Format(0.0, "#####0.00")
            Else
                Z1 = Format(Sig_q_SisDw_D1(i), "#####0.00")
            End If
            If (Len(Z1) < 9) Then Z1 = StrDup(9 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1

            ' This ends the top-depth row of the segment.
            Testo &= vbCrLf


            '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
            '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""

            'Z
            Z1 = Format(y2_Segm(i), "#########0.00")
            If (Len(Z1) < 13) Then Z1 = StrDup(13 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1

            'Tens. efficaci attive statiche
            Tens_Z1 = Format(Sovra, "######0.00")
            If (Len(Tens_Z1) < 10) Then Tens_Z1 = StrDup(10 - Len(Tens_Z1), " ") & Tens_Z1
            Mid(Tens_Z1, Len(Tens_Z1) - 2, 1) = "."
            Testo &= Tens_Z1

            'Coeff. Ka
            Z1 = Format(ka_D1(i), "##0.000")
            If (Len(Z1) < 7) Then Z1 = StrDup(7 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 3, 1) = "."
            Testo &= Z1

            'Tensione efficace attiva statica
            If Sig_q_ka_D1(i) < 0 Then
                Z1 = Format(0.0, "#####0.00")
            Else
                Z1 = Format(Sig_q_ka_D1(i), "#####0.00")
            End If
            If (Len(Z1) < 9) Then Z1 = StrDup(9 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1

            'Tens. efficaci attive sisma up
            Tens_Su = Format(Sovra * (1.0F - k_sism_V), "########0.00")
            If (Len(Tens_Su) < 12) Then Tens_Su = StrDup(12 - Len(Tens_Su), " ") & Tens_Su
            Mid(Tens_Su, Len(Tens_Su) - 2, 1) = "."
            Testo &= Tens_Su

            'Coeff. Ka
            Z1 = Format(ka_SisUp_D1(i), "##0.000")
            If (Len(Z1) < 7) Then Z1 = StrDup(7 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 3, 1) = "."
            Testo &= Z1

            'Tensione efficace attiva sisma up
            If Sig_q_SisUp_D1(i) < 0 Then
                Z1 = Format(0.0, "#####0.00")
            Else
                Z1 = Format(Sig_q_SisUp_D1(i), "#####0.00")
            End If
            If (Len(Z1) < 9) Then Z1 = StrDup(9 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1

            'Tens. efficaci attive sisma down
            Tens_Sd = Format(Sovra * (1.0F + k_sism_V), "########0.00")
            If (Len(Tens_Sd) < 12) Then Tens_Sd = StrDup(12 - Len(Tens_Sd), " ") & Tens_Sd
            Mid(Tens_Sd, Len(Tens_Sd) - 2, 1) = "."
            Testo &= Tens_Sd

            'Coeff. Ka
            Z1 = Format(ka_SisDw_D1(i), "##0.000")
            If (Len(Z1) < 7) Then Z1 = StrDup(7 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 3, 1) = "."
            Testo &= Z1

            'Tensione efficace attiva sisma down
            If Sig_q_SisDw_D1(i) < 0 Then
                Z1 = Format(0.0, "#####0.00")
            Else
                Z1 = Format(Sig_q_SisDw_D1(i), "#####0.00")
            End If
            If (Len(Z1) < 9) Then Z1 = StrDup(9 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1


            Testo &= vbCrLf
            ' The dashed line closes each segment's pair of rows. It is written after the bottom
            ' row's line break, so the table always ends with a separator when at least one
            ' segment exists.
            Testo &= "-----------------------------------------------------------------------------------------------" & vbCrLf

        Next

        ' The text is returned unchanged, with every line, including the last separator,
        ' terminated by vbCrLf.
        Return Testo

    End Function


    ''' <summary>
    ''' Genera il testo da mostrare nell'output relativamente allo sviluppo del calcolo delle tensioni efficaci 
    ''' attive nel caso 1 (condizione di sovraccarico).
    ''' </summary>
    ''' <returns>Il testo formattato da visualizzare</returns>
    Public Function Scrivi_Tens_ka_Sovra_M1_RIB() As String
        ' The table layout and title are the same as in Scrivi_Tens_ka_Sovra_M1, so the two
        ' outputs cannot be told apart by their header. The static group still reads ka_D1 and
        ' Sig_q_ka_D1. Only the seismic groups switch to RIB_k_sism_V, RIB_ka_SisUp_D1,
        ' RIB_Sig_q_SisUp_D1, RIB_ka_SisDw_D1 and RIB_Sig_q_SisDw_D1.
        Dim Testo As String
        Dim Z1 As String
        Dim i As Integer
        Dim numstrato As Integer
        '
        Testo = ""
        '
        Testo &= "===============================================================================================" & vbCrLf
        Testo &= "TENSIONI EFFICACI ATTIVE - PER SOVRACCARICO - (Coeff. parziali M1)                             " & vbCrLf
        Testo &= "===============================================================================================" & vbCrLf
        Testo &= "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        Testo &= "Tratto     z      sig_V    ka     sig_a       sig_V    ka     sig_a       sig_V    ka     sig_a" & vbCrLf
        ' As in the other table, a Units value other than 1, 2 or 3 leaves out the unit row.
        If Units = 3 Then
            Testo &= "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        End If
        If Units = 2 Then
            Testo &= "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        End If
        If Units = 1 Then
            Testo &= "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        End If
        Testo &= "===============================================================================================" & vbCrLf


        '===============================================================================================
        '       TENSIONI EFFICACI
        '===============================================================================================
        '                       Statiche                      Sisma Up                    Sisma Dw      
        'Tratto     z      sig_V    ka     sig_a       sig_V    ka     sig_a       sig_V    ka     sig_a
        '  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]
        '===============================================================================================
        ' 12    0.60    ****.**    0.xxx  ****.**     ****.**   0.xxx  ****.**     ****.**   0.xxx  ****.**
        '      0.60    ****.**    0.xxx  ****.**     ****.**   0.xxx  ****.**     ****.**   0.xxx  ****.**
        '------------------------------------------------------------------------------------------------

        Dim Tens_Z1 As String
        Dim Tens_Su As String
        Dim Tens_Sd As String
        Dim txtnumstrato As String
        ' The same two-row-per-segment loop applies: the RIB arrays must also hold valid entries
        ' for every index from 1 to N_Segmenti.
        For i = 1 To N_Segmenti

            numstrato = N_terreno_Segm(i)

            'Numero del segmento
            txtnumstrato = Format(i, "  ##")
            If i < 10 Then txtnumstrato = " " & txtnumstrato
            ' The "**" marker uses the same Hw test on y1_Segm and y2_Segm, so it does not depend
            ' on the RIB data.
            If (y2_Segm(i) <= Hw) And (y1_Segm(i) <= Hw) Then Mid(txtnumstrato, 1, 2) = "**"
            Testo &= txtnumstrato

            'Z
            Z1 = Format(y1_Segm(i), "#####0.00")
            If (Len(Z1) < 9) Then Z1 = StrDup(9 - Len(Z1), " ") & Z1
            ' The decimal separator is forced to a dot here too, which keeps this table readable
            ' alongside the other one regardless of locale.
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1

            Tens_Z1 = Format(Sovra, "######0.00")
            If (Len(Tens_Z1) < 10) Then Tens_Z1 = StrDup(10 - Len(Tens_Z1), " ") & Tens_Z1
            Mid(Tens_Z1, Len(Tens_Z1) - 2, 1) = "."
            Testo &= Tens_Z1

            'Coeff. Ka
            Z1 = Format(ka_D1(i), "##0.000")
            If (Len(Z1) < 7) Then Z1 = StrDup(7 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 3, 1) = "."
            Testo &= Z1

            'Tensione efficace attiva statica
            If Sig_q_ka_D1(i) < 0 Then
                Z1 = Format(0.0, "#####0.00")
            Else
                Z1 = Format(Sig_q_ka_D1(i), "#####0.00")
            End If
            If (Len(Z1) < 9) Then Z1 = StrDup(9 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1

            'Tens. efficaci attive sisma up
            Tens_Su = Format(Sovra * (1.0F - RIB_k_sism_V), "########0.00")
            If (Len(Tens_Su) < 12) Then Tens_Su = StrDup(12 - Len(Tens_Su), " ") & Tens_Su
            Mid(Tens_Su, Len(Tens_Su) - 2, 1) = "."
            Testo &= Tens_Su

            'Coeff. Ka
            Z1 = Format(RIB_ka_SisUp_D1(i), "##0.000")
            If (Len(Z1) < 7) Then Z1 = StrDup(7 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 3, 1) = "."
            Testo &= Z1

            'Tensione efficace attiva sisma up
            If RIB_Sig_q_SisUp_D1(i) < 0 Then
                Z1 = Format(0.0, "#####0.00")
            Else
                Z1 = Format(RIB_Sig_q_SisUp_D1(i), "#####0.00")
            End If
            If (Len(Z1) < 9) Then Z1 = StrDup(9 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1

            'Tens. efficaci attive sisma down
            Tens_Sd = Format(Sovra * (1.0F + RIB_k_sism_V), "########0.00")
            If (Len(Tens_Sd) < 12) Then Tens_Sd = StrDup(12 - Len(Tens_Sd), " ") & Tens_Sd
            Mid(Tens_Sd, Len(Tens_Sd) - 2, 1) = "."
            Testo &= Tens_Sd

            'Coeff. Ka
            Z1 = Format(RIB_ka_SisDw_D1(i), "##0.000")
            If (Len(Z1) < 7) Then Z1 = StrDup(7 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 3, 1) = "."
            Testo &= Z1

            'Tensione efficace attiva sisma down
            If RIB_Sig_q_SisDw_D1(i) < 0 Then
                Z1 = Format(0.0, "#####0.00")
            Else
                Z1 = Format(RIB_Sig_q_SisDw_D1(i), "#####0.00")
            End If
            If (Len(Z1) < 9) Then Z1 = StrDup(9 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1

            Testo &= vbCrLf


            '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
            '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""

            'Z
            Z1 = Format(y2_Segm(i), "#########0.00")
            If (Len(Z1) < 13) Then Z1 = StrDup(13 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1

            'Tens. efficaci attive statiche
            Tens_Z1 = Format(Sovra, "######0.00")
            If (Len(Tens_Z1) < 10) Then Tens_Z1 = StrDup(10 - Len(Tens_Z1), " ") & Tens_Z1
            Mid(Tens_Z1, Len(Tens_Z1) - 2, 1) = "."
            Testo &= Tens_Z1

            'Coeff. Ka
            Z1 = Format(ka_D1(i), "##0.000")
            If (Len(Z1) < 7) Then Z1 = StrDup(7 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 3, 1) = "."
            Testo &= Z1

            'Tensione efficace attiva statica
            If Sig_q_ka_D1(i) < 0 Then
                Z1 = Format(0.0, "#####0.00")
            Else
                Z1 = Format(Sig_q_ka_D1(i), "#####0.00")
            End If
            If (Len(Z1) < 9) Then Z1 = StrDup(9 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1

            'Tens. efficaci attive sisma up
            Tens_Su = Format(Sovra * (1.0F - RIB_k_sism_V), "########0.00")
            If (Len(Tens_Su) < 12) Then Tens_Su = StrDup(12 - Len(Tens_Su), " ") & Tens_Su
            Mid(Tens_Su, Len(Tens_Su) - 2, 1) = "."
            Testo &= Tens_Su

            'Coeff. Ka
            Z1 = Format(RIB_ka_SisUp_D1(i), "##0.000")
            If (Len(Z1) < 7) Then Z1 = StrDup(7 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 3, 1) = "."
            Testo &= Z1

            'Tensione efficace attiva sisma up
            If RIB_Sig_q_SisUp_D1(i) < 0 Then
                Z1 = Format(0.0, "#####0.00")
            Else
                Z1 = Format(RIB_Sig_q_SisUp_D1(i), "#####0.00")
            End If
            If (Len(Z1) < 9) Then Z1 = StrDup(9 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1

            'Tens. efficaci attive sisma down
            Tens_Sd = Format(Sovra * (1.0F + RIB_k_sism_V), "########0.00")
            If (Len(Tens_Sd) < 12) Then Tens_Sd = StrDup(12 - Len(Tens_Sd), " ") & Tens_Sd
            Mid(Tens_Sd, Len(Tens_Sd) - 2, 1) = "."
            Testo &= Tens_Sd

            'Coeff. Ka
            Z1 = Format(RIB_ka_SisDw_D1(i), "##0.000")
            If (Len(Z1) < 7) Then Z1 = StrDup(7 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 3, 1) = "."
            Testo &= Z1

            'Tensione efficace attiva sisma down
            If RIB_Sig_q_SisDw_D1(i) < 0 Then
                Z1 = Format(0.0, "#####0.00")
            Else
                Z1 = Format(RIB_Sig_q_SisDw_D1(i), "#####0.00")
            End If
            If (Len(Z1) < 9) Then Z1 = StrDup(9 - Len(Z1), " ") & Z1
            Mid(Z1, Len(Z1) - 2, 1) = "."
            Testo &= Z1


            ' This ends the bottom row, after which the separator line closes the segment.
            Testo &= vbCrLf
            Testo &= "-----------------------------------------------------------------------------------------------" & vbCrLf

        Next

        ' The returned string has the same shape and line count as the M1 table for the same
        ' N_Segmenti and Units.
        Return Testo

    End Function

#End Region

End Module
