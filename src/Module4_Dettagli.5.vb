' Turns computed passive thrust coefficients into fixed-width plain-text tables, one row per wall
' segment from 1 to Nro_SegmA, with CR LF line breaks. All four functions share one layout: the M1
' pair reads the D1 angles and coefficients, the M2 pair the D2 ones, and each RIB variant swaps
' in RIB seismic arrays and adds a title line. Each row finds its layer through N_terreno_SegmA,
' then reads layer values by that layer number and coefficients by segment number. Nothing is
' computed or changed here, so the shared arrays and HwA must hold their values before any call.
Partial Module Module4_Dettagli

    ''' <summary>
    ''' Builds the table by string concatenation: a fixed header, then one row per segment that is
    ''' 92 characters wide when no value overflows its field, then a closing dash rule. The whole
    ''' text is returned to the caller.
    ''' </summary>
    Public Function Scrivi_kp_M1() As String
        'Visualizza i valori di kp calcolati per il muro con la teoria di Mononobe Okabe/Muller Breslau

        Dim y2_SegmArd As Single, y2_SegmArl As Single
        Dim y1_SegmArd As Single, y1_SegmArl As Single

        Dim N_terreno As Integer
        Dim txt As String
        Dim testo As String = ""


        ' The column captions are placed by hand over the right-aligned fields built in the loop,
        ' so changing a field width below also means moving its caption here.
        testo = testo & "===============================================================================================" & Chr(13) & Chr(10)
        testo = testo & "COEFFICIENTI DI SPINTA PASSIVA (Coeff. parziali M1)   " & Chr(13) & Chr(10)
        testo = testo & "===============================================================================================" & Chr(13) & Chr(10)
        testo = testo & "Tratto   da z    a z   Strato    Phi_d   Delta_d   Beta     Csi   kp_Stat  kp_sis_Up  kp_sis_Dw" & Chr(13) & Chr(10)
        testo = testo & "  n.      [m]    [m]     n.       [°]      [°]      [°]     [°]     [-]       [-]       [-]    " & Chr(13) & Chr(10)
        testo = testo & "-----------------------------------------------------------------------------------------------" & Chr(13) & Chr(10)

        ' If Nro_SegmA is 0 or less, the loop body never runs and the result is only the header
        ' and the closing rule. Segments are numbered from 1, so every array indexed by Ciclo must
        ' reach index Nro_SegmA.
        For Ciclo = 1 To Nro_SegmA
            N_terreno = N_terreno_SegmA(Ciclo)

            ' The two literal spaces in the format plus the # placeholders give "  5" for segment
            ' 5 and "  12" for segment 12. The extra space for values under 10 keeps every index 4
            ' characters wide up to 99.
            txt = Format(Ciclo, "  ##")
            If Ciclo < 10 Then txt = " " & txt

            'Spessore efficace
            y2_SegmArd = y2_SegmA(Ciclo)
            y2_SegmArl = y2_SegmA(Ciclo)
            y1_SegmArd = y1_SegmA(Ciclo)
            y1_SegmArl = y1_SegmA(Ciclo)

            ' Used as a statement, Mid overwrites characters in place. When both ends of the
            ' segment have z not greater than HwA, the row is flagged: "   5" becomes "** 5" and "
            ' 12" becomes "**12".
            If y2_SegmArd <= HwA And y1_SegmArd <= HwA Then Mid(txt, 1, 2) = "**"

            testo = testo & txt

            'y1_SegmA (z inizio striscia)
            txt = Format(y1_SegmA(Ciclo), "#####0.00")
            ' Right-aligns the start depth in a 9-character field. A number wider than the field
            ' is left as it is and pushes every following column to the right.
            If Len(txt) < 9 Then txt = StrDup(9 - Len(txt), " ") & txt
            ' Format uses the current culture's decimal separator, so this line forces a dot two
            ' places from the end. For example, 3.5 in a comma culture becomes "3,50", is padded
            ' to "     3,50", and position 7 then gives "     3.50". This only works with exactly
            ' two decimals, which is why these patterns keep "0.00".
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            'y2_SegmA (z fine striscia)
            txt = Format(y2_SegmA(Ciclo), "###0.00")
            If Len(txt) < 7 Then txt = StrDup(7 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            '(Strato n.)
            txt = Format(N_terreno, "######")
            If Len(txt) < 6 Then txt = StrDup(6 - Len(txt), " ") & txt
            testo = testo & txt

            'Phi_D
            txt = Format(Phi_StratoA_D1(N_terreno), "########0.00")          'N.B.: 2 decimali !!!
            If Len(txt) < 12 Then txt = StrDup(12 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            'Delta_D
            txt = Format(Phi_StratoA_D1(N_terreno) * 0, "#####0.00")          'N.B.: 2 decimali !!!
            If Len(txt) < 9 Then txt = StrDup(9 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            'Beta
            txt = Format(Alpha_Strato_Ant(N_terreno), "#####0.00")            'N.B.: 2 decimali !!!
            If Len(txt) < 9 Then txt = StrDup(9 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            ' The Csi column is the constant 90, so every row prints "   90.00" in its 8-character
            ' field.
            txt = Format(90, "####0.00")               'N.B.: 2 decimali !!!
            If Len(txt) < 8 Then txt = StrDup(8 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt


            'kp_stat
            txt = Format(kpA_D1(Ciclo), "###0.000")
            If Len(txt) < 8 Then txt = StrDup(8 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 3, 1) = "."
            testo = testo & txt

            'kp_sisUp
            txt = Format(kp_SisUpA_D1(Ciclo), "#####0.000")
            If Len(txt) < 10 Then txt = StrDup(10 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 3, 1) = "."
            testo = testo & txt

            'kp_sisDw
            txt = Format(kp_SisDwA_D1(Ciclo), "#####0.000")
            If Len(txt) < 10 Then txt = StrDup(10 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 3, 1) = "."
            testo = testo & txt


            ' Each row ends with the same CR LF pair used by the header lines, so the text splits
            ' cleanly into lines.
            testo = testo & Chr(13) & Chr(10)

        Next Ciclo
        testo = testo & "-----------------------------------------------------------------------------------------------" & Chr(13) & Chr(10)

        ' The returned text always ends with a line break, placed after the closing rule.
        Return testo

    End Function

    ''' <summary>
    ''' Uses the same loop and layout as Scrivi_kp_M1, with a fourth title line. The static column
    ''' still reads kpA_D1, while both seismic columns read the RIB arrays.
    ''' </summary>
    Public Function Scrivi_kp_M1_RIB() As String
        'Visualizza i valori di kp calcolati per il muro con la teoria di Mononobe Okabe/Muller Breslau

        Dim y2_SegmArd As Single, y2_SegmArl As Single
        Dim y1_SegmArd As Single, y1_SegmArl As Single

        Dim N_terreno As Integer
        Dim txt As String
        Dim testo As String = ""


        testo = testo & "===============================================================================================" & Chr(13) & Chr(10)
        testo = testo & "COEFFICIENTI DI SPINTA PASSIVA (Coeff. parziali M1)   " & Chr(13) & Chr(10)
        ' This title line, which limits the table to seismic overturning checks, is the only
        ' header difference from Scrivi_kp_M1.
        testo = testo & "PER LE SOLE VERIFICHE A RIBALTAMENTO IN CONDIZIONI SISMICHE (NTC18 - 7.11.6.2.1) " & Chr(13) & Chr(10)
        testo = testo & "===============================================================================================" & Chr(13) & Chr(10)
        testo = testo & "Tratto   da z    a z   Strato    Phi_d   Delta_d   Beta     Csi   kp_Stat  kp_sis_Up  kp_sis_Dw" & Chr(13) & Chr(10)
        testo = testo & "  n.      [m]    [m]     n.       [°]      [°]      [°]     [°]     [-]       [-]       [-]    " & Chr(13) & Chr(10)
        testo = testo & "-----------------------------------------------------------------------------------------------" & Chr(13) & Chr(10)

        For Ciclo = 1 To Nro_SegmA
            N_terreno = N_terreno_SegmA(Ciclo)

            txt = Format(Ciclo, "  ##")
            If Ciclo < 10 Then txt = " " & txt

            'Spessore efficace
            y2_SegmArd = y2_SegmA(Ciclo)
            y2_SegmArl = y2_SegmA(Ciclo)
            y1_SegmArd = y1_SegmA(Ciclo)
            y1_SegmArl = y1_SegmA(Ciclo)

            If y2_SegmArd <= HwA And y1_SegmArd <= HwA Then Mid(txt, 1, 2) = "**"

            testo = testo & txt

            'y1_SegmA (z inizio striscia)
            txt = Format(y1_SegmA(Ciclo), "#####0.00")
            If Len(txt) < 9 Then txt = StrDup(9 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            'y2_SegmA (z fine striscia)
            txt = Format(y2_SegmA(Ciclo), "###0.00")
            If Len(txt) < 7 Then txt = StrDup(7 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            '(Strato n.)
            txt = Format(N_terreno, "######")
            If Len(txt) < 6 Then txt = StrDup(6 - Len(txt), " ") & txt
            testo = testo & txt

            'Phi_D
            txt = Format(Phi_StratoA_D1(N_terreno), "########0.00")          'N.B.: 2 decimali !!!
            If Len(txt) < 12 Then txt = StrDup(12 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            'Delta_D
            txt = Format(Phi_StratoA_D1(N_terreno) * 0, "#####0.00")          'N.B.: 2 decimali !!!
            If Len(txt) < 9 Then txt = StrDup(9 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            'Beta
            txt = Format(Alpha_Strato_Ant(N_terreno), "#####0.00")            'N.B.: 2 decimali !!!
            If Len(txt) < 9 Then txt = StrDup(9 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            txt = Format(90, "####0.00")               'N.B.: 2 decimali !!!
            If Len(txt) < 8 Then txt = StrDup(8 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt


            'kp_stat
            txt = Format(kpA_D1(Ciclo), "###0.000")
            If Len(txt) < 8 Then txt = StrDup(8 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 3, 1) = "."
            testo = testo & txt

            'kp_sisUp
            txt = Format(RIB_kp_SisUpA_D1(Ciclo), "#####0.000")
            If Len(txt) < 10 Then txt = StrDup(10 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 3, 1) = "."
            testo = testo & txt

            'kp_sisDw
            txt = Format(RIB_kp_SisDwA_D1(Ciclo), "#####0.000")
            If Len(txt) < 10 Then txt = StrDup(10 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 3, 1) = "."
            testo = testo & txt


            testo = testo & Chr(13) & Chr(10)

        Next Ciclo
        testo = testo & "-----------------------------------------------------------------------------------------------" & Chr(13) & Chr(10)

        Return testo

    End Function

    ''' <summary>
    ''' Uses the same layout as Scrivi_kp_M1 with the M2 set of values: friction angles from
    ''' Phi_StratoA_D2 and coefficients from kpA_D2, kp_SisUpA_D2 and kp_SisDwA_D2. Segment depths,
    ''' layer numbers, Beta and the HwA flag are read from the same arrays as in the M1 table.
    ''' </summary>
    Public Function Scrivi_kp_M2() As String
        'Visualizza i valori di kp calcolati per il muro con la teoria di Mononobe Okabe/Muller Breslau

        Dim y2_SegmA2d As Single, y2_SegmA2l As Single
        Dim y1_SegmA2d As Single, y1_SegmA2l As Single

        Dim N_terreno As Integer
        Dim txt As String
        Dim testo As String = ""


        testo = testo & "===============================================================================================" & Chr(13) & Chr(10)
        testo = testo & "COEFFICIENTI DI SPINTA PASSIVA (Coeff. parziali M2)   " & Chr(13) & Chr(10)
        testo = testo & "===============================================================================================" & Chr(13) & Chr(10)
        testo = testo & "Tratto   da z    a z   Strato    Phi_d   Delta_d   Beta     Csi   kp_Stat  kp_sis_Up  kp_sis_Dw" & Chr(13) & Chr(10)
        testo = testo & "  n.      [m]    [m]     n.       [°]      [°]      [°]     [°]     [-]       [-]       [-]    " & Chr(13) & Chr(10)
        testo = testo & "-----------------------------------------------------------------------------------------------" & Chr(13) & Chr(10)


        For Ciclo = 1 To Nro_SegmA
            N_terreno = N_terreno_SegmA(Ciclo)

            txt = Format(Ciclo, "  ##")
            If Ciclo < 10 Then txt = " " & txt

            'Spessore efficace
            y2_SegmA2d = y2_SegmA(Ciclo)
            y2_SegmA2l = y2_SegmA(Ciclo)
            y1_SegmA2d = y1_SegmA(Ciclo)
            y1_SegmA2l = y1_SegmA(Ciclo)

            If y2_SegmA2d <= HwA And y1_SegmA2d <= HwA Then Mid(txt, 1, 2) = "**"

            testo = testo & txt

            'y1_SegmA (z inizio striscia)
            txt = Format(y1_SegmA(Ciclo), "#####0.00")
            If Len(txt) < 9 Then txt = StrDup(9 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            'y2_SegmA (z fine striscia)
            txt = Format(y2_SegmA(Ciclo), "###0.00")
            If Len(txt) < 7 Then txt = StrDup(7 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            '(Strato n.)
            txt = Format(N_terreno, "######")
            If Len(txt) < 6 Then txt = StrDup(6 - Len(txt), " ") & txt
            testo = testo & txt

            'Phi_D
            txt = Format(Phi_StratoA_D2(N_terreno), "########0.00")          'N.B.: 2 decimali !!!
            If Len(txt) < 12 Then txt = StrDup(12 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            'Delta_D
            txt = Format(Phi_StratoA_D2(N_terreno) * 0, "#####0.00")          'N.B.: 2 decimali !!!
            If Len(txt) < 9 Then txt = StrDup(9 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            'Beta
            txt = Format(Alpha_Strato_Ant(N_terreno), "#####0.00")            'N.B.: 2 decimali !!!
            If Len(txt) < 9 Then txt = StrDup(9 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            txt = Format(90, "####0.00")               'N.B.: 2 decimali !!!
            If Len(txt) < 8 Then txt = StrDup(8 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt


            'kp_stat
            txt = Format(kpA_D2(Ciclo), "###0.000")
            If Len(txt) < 8 Then txt = StrDup(8 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 3, 1) = "."
            testo = testo & txt

            'kp_sisUp
            txt = Format(kp_SisUpA_D2(Ciclo), "#####0.000")
            If Len(txt) < 10 Then txt = StrDup(10 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 3, 1) = "."
            testo = testo & txt

            'kp_sisDw
            txt = Format(kp_SisDwA_D2(Ciclo), "#####0.000")
            If Len(txt) < 10 Then txt = StrDup(10 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 3, 1) = "."
            testo = testo & txt


            testo = testo & Chr(13) & Chr(10)
        Next Ciclo


        testo = testo & "-----------------------------------------------------------------------------------------------" & Chr(13) & Chr(10)

        Return testo

    End Function
    ''' <summary>
    ''' Combines the M2 values with the RIB seismic arrays. Angles and static coefficients come from
    ''' the D2 arrays, seismic up and down from RIB_kp_SisUpA_D2 and RIB_kp_SisDwA_D2, and the
    ''' overturning-only title line is added.
    ''' </summary>
    Public Function Scrivi_kp_M2_RIB() As String
        'Visualizza i valori di kp calcolati per il muro con la teoria di Mononobe Okabe/Muller Breslau

        Dim y2_SegmA2d As Single, y2_SegmA2l As Single
        Dim y1_SegmA2d As Single, y1_SegmA2l As Single

        Dim N_terreno As Integer
        Dim txt As String
        Dim testo As String = ""


        testo = testo & "===============================================================================================" & Chr(13) & Chr(10)
        testo = testo & "COEFFICIENTI DI SPINTA PASSIVA (Coeff. parziali M2)   " & Chr(13) & Chr(10)
        testo = testo & "PER LE SOLE VERIFICHE A RIBALTAMENTO IN CONDIZIONI SISMICHE (NTC18 - 7.11.6.2.1) " & Chr(13) & Chr(10)
        testo = testo & "===============================================================================================" & Chr(13) & Chr(10)
        testo = testo & "Tratto   da z    a z   Strato    Phi_d   Delta_d   Beta     Csi   kp_Stat  kp_sis_Up  kp_sis_Dw" & Chr(13) & Chr(10)
        testo = testo & "  n.      [m]    [m]     n.       [°]      [°]      [°]     [°]     [-]       [-]       [-]    " & Chr(13) & Chr(10)
        testo = testo & "-----------------------------------------------------------------------------------------------" & Chr(13) & Chr(10)


        For Ciclo = 1 To Nro_SegmA
            N_terreno = N_terreno_SegmA(Ciclo)

            txt = Format(Ciclo, "  ##")
            If Ciclo < 10 Then txt = " " & txt

            'Spessore efficace
            y2_SegmA2d = y2_SegmA(Ciclo)
            y2_SegmA2l = y2_SegmA(Ciclo)
            y1_SegmA2d = y1_SegmA(Ciclo)
            y1_SegmA2l = y1_SegmA(Ciclo)

            ' All four tables use the same HwA comparison, so a segment carries the same "**" flag
            ' whichever set of values is printed.
            If y2_SegmA2d <= HwA And y1_SegmA2d <= HwA Then Mid(txt, 1, 2) = "**"

            testo = testo & txt

            'y1_SegmA (z inizio striscia)
            txt = Format(y1_SegmA(Ciclo), "#####0.00")
            If Len(txt) < 9 Then txt = StrDup(9 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            'y2_SegmA (z fine striscia)
            txt = Format(y2_SegmA(Ciclo), "###0.00")
            If Len(txt) < 7 Then txt = StrDup(7 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            '(Strato n.)
            txt = Format(N_terreno, "######")
            If Len(txt) < 6 Then txt = StrDup(6 - Len(txt), " ") & txt
            testo = testo & txt

            'Phi_D
            txt = Format(Phi_StratoA_D2(N_terreno), "########0.00")          'N.B.: 2 decimali !!!
            If Len(txt) < 12 Then txt = StrDup(12 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            'Delta_D
            txt = Format(Phi_StratoA_D2(N_terreno) * 0, "#####0.00")          'N.B.: 2 decimali !!!
            If Len(txt) < 9 Then txt = StrDup(9 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            'Beta
            txt = Format(Alpha_Strato_Ant(N_terreno), "#####0.00")            'N.B.: 2 decimali !!!
            If Len(txt) < 9 Then txt = StrDup(9 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt

            txt = Format(90, "####0.00")               'N.B.: 2 decimali !!!
            If Len(txt) < 8 Then txt = StrDup(8 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 2, 1) = "."
            testo = testo & txt


            'kp_stat
            txt = Format(kpA_D2(Ciclo), "###0.000")
            If Len(txt) < 8 Then txt = StrDup(8 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 3, 1) = "."
            testo = testo & txt

            'kp_sisUp
            txt = Format(RIB_kp_SisUpA_D2(Ciclo), "#####0.000")
            If Len(txt) < 10 Then txt = StrDup(10 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 3, 1) = "."
            testo = testo & txt

            'kp_sisDw
            txt = Format(RIB_kp_SisDwA_D2(Ciclo), "#####0.000")
            If Len(txt) < 10 Then txt = StrDup(10 - Len(txt), " ") & txt
            Mid(txt, Len(txt) - 3, 1) = "."
            testo = testo & txt


            testo = testo & Chr(13) & Chr(10)
        Next Ciclo


        testo = testo & "-----------------------------------------------------------------------------------------------" & Chr(13) & Chr(10)

        Return testo

    End Function

End Module
