Partial Module Module4_Dettagli

    ''' <summary>
    ''' Returns the report text for load combination NC. The text is a heading with the partial
    ''' factors, a row of unit labels, and then two lines for each downstream soil segment (top and
    ''' bottom). NC 1 and 2 use the A1 and A2 factor sets and NC 3 the EQU set. NC 4 to 7 use
    ''' CSI2(1) and Csi2_QValle and add two increment columns. Any NC outside 1 to 7 matches no
    ''' case, so the result is the empty string.
    ''' </summary>
    Function Scrivi_PRESSIONI_VALLE_Combinazioni_ko(ByVal NC As Integer) As String

        ' S holds the Fav./Sfav. suffix for the heading and is then reused as the formatting
        ' buffer for every cell in the loop.
        Dim i As Integer, Desc4 As String = "", S As String = ""
        ' Gamma_QValle is set once at the head of each case and then read unchanged by the heading
        ' line and by every Gamma_Q and Sig_Qd cell, and in combinations 4 to 7 by every DS_Q cell
        ' as well. As a plain local it starts at zero on each call, and the default assignment at
        ' the top of each case gives it a value before any type test runs.
        Dim N1 As Integer, Gamma_QValle As Single

        ' Each case stands alone. It chooses its own surcharge factor, writes its own heading and
        ' loops over the same Nro_SegmA segments. Cases 1 to 3 build a nine-column table and cases
        ' 4 to 7 an eleven-column one. The case also fixes which stress arrays (D1 or D2) and
        ' which total arrays (SigmaV_Stat or SigmaV_Sism) are read for the rows.
        Select Case NC

            ' Combination 1 pairs the A1 factor set with the D1 stress arrays, and takes its
            ' totals from SigmaV_Stat_ris1 and SigmaV_Stat_ris2 at row 1.
            Case 1

                ' This default stays in force when Tipo_QValle matches none of Tipo_Forza(1) to
                ' (4). In that case S also stays empty, and the heading shows the type with no
                ' Fav./Sfav. suffix.
                Gamma_QValle = A1_5

                ' These tests are separate Ifs, not an ElseIf chain, so if two Tipo_Forza entries
                ' held the same text the later match would decide. A negative QValle is labelled
                ' unfavourable, while zero and positive values fall into the favourable group
                ' below.
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then
                    Gamma_QValle = A1_2
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then
                    Gamma_QValle = A1_4
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then
                    Gamma_QValle = A1_6
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then
                    Gamma_QValle = A1_8
                    S = " Sfav."
                End If


                ' For a matching type, the sign of QValle picks one factor from an A1 pair.
                ' Tipo_Forza(1) takes A1_2 when QValle is negative and A1_1 otherwise, (2) takes
                ' A1_4 or A1_3, (3) takes A1_6 or A1_5, and (4) takes A1_8 or A1_7. For example,
                ' Tipo_QValle equal to Tipo_Forza(4) with QValle = -2 ends with A1_8 and the
                ' suffix " Sfav.".
                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then
                    Gamma_QValle = A1_1
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then
                    Gamma_QValle = A1_3
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then
                    ' This gives the same factor as the default set at the top of the case.
                    Gamma_QValle = A1_5
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then
                    Gamma_QValle = A1_7
                    S = " Fav."
                End If

                Desc4 = ""
                ' Format(NC, "#") prints the combination number with no padding, so NC = 1 gives
                ' "N. 1". Comb_Description is read at index NC, so it needs an entry for every
                ' combination that reaches this line.
                Desc4 = Desc4 & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                ' A full data line built below is 82 characters when every value fits its field.
                ' The top line joins fields of 4, 9, 10, 8, 10, 12, 7, 10 and 12 characters, and
                ' the bottom line replaces the first two with a single field of 13.
                Desc4 = Desc4 & "=======================================================================================" & vbCrLf
                Desc4 = Desc4 & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' The soil factor is always labelled as Tipo_Forza(1) favourable, whatever QValle
                ' is. These heading numbers use Format without the period overwrite applied in the
                ' table, so they print with the culture's decimal mark.
                Desc4 = Desc4 & "Spinta del terreno:  Gamma_G1 = " & Format(A1_1, "0.00") & " (" & Tipo_Forza(1) & " Fav. )" & vbCrLf
                ' S must still hold the suffix chosen above at this point. The loop below
                ' overwrites S, so this line has to be built before the loop starts.
                Desc4 = Desc4 & "Spinta del sovracc.: Gamma_Q  = " & Format(Gamma_QValle, "0.00") & " (" & Tipo_QValle & S & ")" & vbCrLf
                ' This dashed rule separates the factor summary from the column names. The same
                ' dashes also close each segment inside the loop.
                Desc4 = Desc4 & "---------------------------------------------------------------------------------------" & vbCrLf
                ' The nine column names follow the order in which the loop appends cells: segment,
                ' depth, soil stress, soil factor, factored soil stress, surcharge stress,
                ' surcharge factor, factored surcharge and total. Moving a cell in the loop
                ' without moving its name here would mislabel the column.
                Desc4 = Desc4 & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " & vbCrLf
                ' Units only selects which label row is printed: 3 gives kPa, 2 gives kg/m2 and 1
                ' gives t/m2. Values are printed as stored, with no conversion. Any other Units
                ' value leaves the label row out, and the table starts straight after the column
                ' names.
                If Units = 3 Then Desc4 = Desc4 & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " & vbCrLf
                If Units = 2 Then Desc4 = Desc4 & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" & vbCrLf
                If Units = 1 Then Desc4 = Desc4 & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " & vbCrLf
                ' This double rule closes the heading. When no segment rows follow, it is the last
                ' line of the returned text.
                Desc4 = Desc4 & "=======================================================================================" & vbCrLf

                ' Each segment prints a top line at y1 using the ..1 arrays and SigmaV_*_ris1,
                ' then a bottom line at y2 using the ..2 arrays and ris2, then a dashed separator.
                ' If Nro_SegmA is below 1 the loop does not run and only the heading is returned.
                For i = 1 To Nro_SegmA
                    N1 = N_terreno_SegmA(i)

                    ' The pattern starts with two literal spaces. Numbers 1 to 9 give 3 characters
                    ' and 10 to 99 give 4, and the next line pads the single-digit case so the
                    ' field is 4 wide up to 99.
                    S = Format(i, "  ##")
                    If i < 10 Then S = " " & S
                    ' Replaces the first two characters with "**" when neither y1 nor y2 of the
                    ' segment exceeds HwA. Those two characters are always the pattern's literal
                    ' spaces, so the digits are never overwritten. For example, segment 5 prints
                    ' as "** 5".
                    If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(S, 1, 2) = "**"

                    Desc4 = Desc4 & S

                    ' The pattern keeps at least one integer digit and always two decimals, so 0
                    ' prints as 0.00 and -1.5 as -1.50, which the padding then turns into "
                    ' -1.50". Depths are not clamped at zero, unlike the stress cells, and a
                    ' non-negative depth up to 999999.99 fits the field.
                    S = Format(y1_SegmA(i), "#####0.00")
                    ' Left-pads the value to a fixed 9-character field. A value longer than its
                    ' field is not cut, so that row grows and every later cell on the same line
                    ' shifts right.
                    If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                    ' Format follows the current culture, so the decimal mark may be a comma. With
                    ' exactly two decimals the mark is always the third character from the end,
                    ' and this overwrite forces a period there. For example, "    12,35" becomes "
                    ' 12.35". Every table cell below repeats this step, so if a pattern changes to
                    ' a different number of decimals, the index must change with it.
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' A negative stress prints as 0.00 instead of its value. The factored cell two
                    ' steps later tests the same element, so the characteristic and factored cells
                    ' turn zero together.
                    If Sig_effA_ko1_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko1_D1(i), "######0.00")
                    ' Stress cells are right-aligned in a 10-wide field. For example, 123.4
                    ' formats as "123.40", which is 6 characters, and gets four leading spaces.
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' The soil factor is repeated on every line in an 8-wide field, so each line
                    ' reads on its own.
                    S = Format(A1_1, "####0.00")
                    ' The factor is rounded to two decimals for display only, while the product in
                    ' Sig_Td uses the full value. The shown cells may therefore not multiply out
                    ' exactly: a factor of 1.333 shows as 1.33, yet a stress of 30.00 gives 39.99
                    ' rather than 39.90.
                    If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S


                    ' The factored soil stress is Gamma_G1 times the characteristic stress,
                    ' computed only for display here. For example, 20.00 with a factor of 1.30
                    ' prints 26.00.
                    If Sig_effA_ko1_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(A1_1 * Sig_effA_ko1_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' The same Sig_qV_ko element is printed on the top and bottom lines of a
                    ' segment, so the surcharge pressure shows as constant over the segment's
                    ' depth.
                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D1(i), "########0.00")
                    ' The surcharge stress gets a 12-character field, two wider than the soil
                    ' cells, which leaves a wider gap after the factored soil stress.
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' The surcharge factor is repeated on every line in a 7-wide field, the
                    ' narrowest column of the table.
                    S = Format(Gamma_QValle, "###0.00")
                    If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                    ' The 7-wide field holds a factor up to 9999.99 without pushing later cells to
                    ' the right.
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' The factored surcharge is Gamma_QValle times the surcharge stress. For
                    ' example, 10.00 with a factor of 1.50 prints 15.00. A negative surcharge
                    ' stress gives 0.00 here as well as in its own cell.
                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' Sig_eff is read from SigmaV_Stat_ris1 for this combination and row, not
                    ' summed from the cells printed before it. Changing a factor in this function
                    ' alters only the displayed columns, not this total.
                    If SigmaV_Stat_ris1(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Stat_ris1(NC, i), "########0.00")
                    ' Sig_eff uses the same 12-wide field as Sig_Q and is the last cell of the top
                    ' line.
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' This vbCrLf ends the top line, and everything appended up to the next vbCrLf
                    ' belongs to the bottom line at depth y2.
                    Desc4 = Desc4 & vbCrLf
                    ' The bottom-depth line carries no segment number, so its depth field is 13
                    ' wide. That is the 4-character number field plus the 9-character depth field
                    ' of the top line, which puts y1 and y2 in the same column.
                    S = Format(y2_SegmA(i), "#########0.00")
                    If Len(S) < 13 Then S = StrDup(13 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' The bottom soil stress is clamped the same way as the top one. A segment
                    ' whose stress runs from -2.00 at y1 to 8.00 at y2 prints 0.00 on its top line
                    ' and 8.00 on its bottom line.
                    If Sig_effA_ko2_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko2_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' The factor cells on the bottom line repeat the values already printed on the
                    ' top line, so the two lines of a segment carry the same Gamma_G1 and Gamma_Q.
                    S = Format(A1_1, "####0.00")
                    If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' A bottom-line example: a soil stress of 30.00 with an A1_1 of 1.30 prints
                    ' 39.00 in Sig_Td.
                    If Sig_effA_ko2_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(A1_1 * Sig_effA_ko2_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D1(i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    S = Format(Gamma_QValle, "###0.00")
                    If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' The bottom total is read from SigmaV_Stat_ris2 at the same (NC, i) position
                    ' as the top total in ris1, and it is clamped at zero in the same way.
                    If SigmaV_Stat_ris2(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Stat_ris2(NC, i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    Desc4 = Desc4 & vbCrLf

                    ' Because this rule follows every segment, a table with at least one segment
                    ' ends with dashes and not with the double rule.
                    Desc4 = Desc4 & "---------------------------------------------------------------------------------------" & vbCrLf

                Next


            ' Combination 2 uses the A2 factor set and the D2 stress arrays, and takes its totals
            ' from the same static total arrays as combination 1, at row 2.
            Case 2

                ' This is the same selection as combination 1, taking factors from the A2 set in
                ' the same positions.
                Gamma_QValle = A2_5

                ' For example, a Tipo_Forza(1) surcharge takes A2_2 when QValle is negative and
                ' A2_1 otherwise. A type that matches no entry keeps the A2_5 default and gets no
                ' suffix.
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then
                    Gamma_QValle = A2_2
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then
                    Gamma_QValle = A2_4
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then
                    Gamma_QValle = A2_6
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then
                    Gamma_QValle = A2_8
                    S = " Sfav."
                End If


                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then
                    Gamma_QValle = A2_1
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then
                    Gamma_QValle = A2_3
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then
                    Gamma_QValle = A2_5
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then
                    Gamma_QValle = A2_7
                    S = " Fav."
                End If

                Desc4 = ""
                Desc4 = Desc4 & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                Desc4 = Desc4 & "=======================================================================================" & vbCrLf
                Desc4 = Desc4 & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' The heading shows A2_1 as the soil factor, which is the same value that fills
                ' every Gamma_G1 cell of this table.
                Desc4 = Desc4 & "Spinta del terreno:  Gamma_G1 = " & Format(A2_1, "0.00") & " (" & Tipo_Forza(1) & " Fav. )" & vbCrLf
                Desc4 = Desc4 & "Spinta del sovracc.: Gamma_Q  = " & Format(Gamma_QValle, "0.00") & " (" & Tipo_QValle & S & ")" & vbCrLf
                Desc4 = Desc4 & "---------------------------------------------------------------------------------------" & vbCrLf
                Desc4 = Desc4 & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " & vbCrLf
                If Units = 3 Then Desc4 = Desc4 & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " & vbCrLf
                If Units = 2 Then Desc4 = Desc4 & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" & vbCrLf
                If Units = 1 Then Desc4 = Desc4 & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " & vbCrLf
                Desc4 = Desc4 & "=======================================================================================" & vbCrLf

                ' Combination 2 reads the D2 stress arrays and factors the soil stresses with
                ' A2_1. The layout and widths match combination 1 cell for cell.
                For i = 1 To Nro_SegmA
                    N1 = N_terreno_SegmA(i)

                    S = Format(i, "  ##")
                    If i < 10 Then S = " " & S
                    ' The ** marker test uses y1_SegmA, y2_SegmA and HwA, which are the same in
                    ' every case, so which segments are marked does not depend on the combination.
                    If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(S, 1, 2) = "**"

                    Desc4 = Desc4 & S

                    ' Depth cells are formatted identically in every case, so the depth column
                    ' sits at the same position in all seven tables.
                    S = Format(y1_SegmA(i), "#####0.00")
                    If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' Both lines of each segment, in both the characteristic and the factored soil
                    ' cells, read the D2 soil arrays, so the D1 soil arrays play no part in
                    ' combination 2.
                    If Sig_effA_ko1_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko1_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    S = Format(A2_1, "####0.00")
                    If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' For example, a D2 stress of 18.00 with an A2_1 of 1.00 prints 18.00 in both
                    ' Sig_T and Sig_Td.
                    If Sig_effA_ko1_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(A2_1 * Sig_effA_ko1_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' The surcharge stress and its factored value both test Sig_qV_ko_D2(i) for
                    ' the clamp, so they drop to 0.00 together.
                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D2(i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' Gamma_QValle here holds the A2 factor chosen at the head of this case, and
                    ' it is printed again on every line.
                    S = Format(Gamma_QValle, "###0.00")
                    If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If SigmaV_Stat_ris1(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Stat_ris1(NC, i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    Desc4 = Desc4 & vbCrLf
                    S = Format(y2_SegmA(i), "#########0.00")
                    If Len(S) < 13 Then S = StrDup(13 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_effA_ko2_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko2_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    S = Format(A2_1, "####0.00")
                    If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If Sig_effA_ko2_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(A2_1 * Sig_effA_ko2_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D2(i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    S = Format(Gamma_QValle, "###0.00")
                    If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' For example, a surcharge stress of 12.00 with an A2 factor of 1.30 prints
                    ' 15.60 in Sig_Qd.
                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If SigmaV_Stat_ris2(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Stat_ris2(NC, i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    Desc4 = Desc4 & vbCrLf

                    Desc4 = Desc4 & "---------------------------------------------------------------------------------------" & vbCrLf

                Next


            ' Combination 3 uses the EQU factor set. Which stress arrays it reads depends on
            ' Normativa, as set out before the two loops.
            Case 3

                ' This is the same selection as combination 1, taking factors from the EQU set in
                ' the same positions.
                Gamma_QValle = EQU_5

                ' For example, a Tipo_Forza(3) surcharge takes EQU_6 when QValle is negative and
                ' EQU_5 otherwise, and EQU_5 is also the default.
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then
                    Gamma_QValle = EQU_2
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then
                    Gamma_QValle = EQU_4
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then
                    Gamma_QValle = EQU_6
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then
                    Gamma_QValle = EQU_8
                    S = " Sfav."
                End If


                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then
                    Gamma_QValle = EQU_1
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then
                    Gamma_QValle = EQU_3
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then
                    Gamma_QValle = EQU_5
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then
                    Gamma_QValle = EQU_7
                    S = " Fav."
                End If

                Desc4 = ""
                Desc4 = Desc4 & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                Desc4 = Desc4 & "=======================================================================================" & vbCrLf
                Desc4 = Desc4 & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' The EQU_1 soil factor printed here is the one used in both Normativa branches
                ' below, so the heading matches the Gamma_G1 cells of whichever branch runs.
                Desc4 = Desc4 & "Spinta del terreno:  Gamma_G1 = " & Format(EQU_1, "0.00") & " (" & Tipo_Forza(1) & " Fav. )" & vbCrLf
                ' The whole heading, including this factor summary and the unit row, is written
                ' before the Normativa test, so it appears even when no segment rows follow.
                Desc4 = Desc4 & "Spinta del sovracc.: Gamma_Q  = " & Format(Gamma_QValle, "0.00") & " (" & Tipo_QValle & S & ")" & vbCrLf
                Desc4 = Desc4 & "---------------------------------------------------------------------------------------" & vbCrLf
                Desc4 = Desc4 & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " & vbCrLf
                If Units = 3 Then Desc4 = Desc4 & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " & vbCrLf
                If Units = 2 Then Desc4 = Desc4 & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" & vbCrLf
                If Units = 1 Then Desc4 = Desc4 & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " & vbCrLf
                Desc4 = Desc4 & "=======================================================================================" & vbCrLf

                ' Segment rows are printed only when Normativa is "NTC08" or "NTC18". Any other
                ' value returns the heading and column labels with no rows. The NTC08 branch reads
                ' the D2 arrays and the NTC18 branch the D1 arrays, and both factor the soil
                ' stresses with EQU_1.
                If Normativa = "NTC08" Then
                    ' Normativa cannot equal both strings, so at most one of the two loops runs
                    ' and no segment is ever listed twice.
                    For i = 1 To Nro_SegmA
                        N1 = N_terreno_SegmA(i)

                        S = Format(i, "  ##")
                        If i < 10 Then S = " " & S
                        If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(S, 1, 2) = "**"

                        Desc4 = Desc4 & S

                        S = Format(y1_SegmA(i), "#####0.00")
                        If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S

                        If Sig_effA_ko1_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko1_D2(i), "######0.00")
                        If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        S = Format(EQU_1, "####0.00")
                        If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        ' For example, a D2 stress of 40.00 with an EQU_1 of 1.10 prints 44.00 in
                        ' Sig_Td.
                        If Sig_effA_ko1_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(EQU_1 * Sig_effA_ko1_D2(i), "######0.00")
                        If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D2(i), "########0.00")
                        If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        ' The surcharge factor printed in this branch is the EQU-based
                        ' Gamma_QValle chosen before the Normativa test, so it is the same under
                        ' NTC08 and NTC18.
                        S = Format(Gamma_QValle, "###0.00")
                        If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D2(i), "######0.00")
                        If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S

                        ' Even in the NTC08 branch the total comes from SigmaV_Stat_ris1 at row 3.
                        ' Only the component arrays switch between D1 and D2 with Normativa, and
                        ' both branches read the same total arrays.
                        If SigmaV_Stat_ris1(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Stat_ris1(NC, i), "########0.00")
                        If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S

                        Desc4 = Desc4 & vbCrLf
                        S = Format(y2_SegmA(i), "#########0.00")
                        If Len(S) < 13 Then S = StrDup(13 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S

                        ' The bottom line of the NTC08 branch reads Sig_effA_ko2_D2, which keeps
                        ' both depths of the segment on the D2 arrays.
                        If Sig_effA_ko2_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko2_D2(i), "######0.00")
                        If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        S = Format(EQU_1, "####0.00")
                        If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        If Sig_effA_ko2_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(EQU_1 * Sig_effA_ko2_D2(i), "######0.00")
                        If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D2(i), "########0.00")
                        If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        S = Format(Gamma_QValle, "###0.00")
                        If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D2(i), "######0.00")
                        If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        If SigmaV_Stat_ris2(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Stat_ris2(NC, i), "########0.00")
                        If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        Desc4 = Desc4 & vbCrLf

                        Desc4 = Desc4 & "---------------------------------------------------------------------------------------" & vbCrLf

                    Next
                End If

                ' This has the same layout as the NTC08 branch above, with the D1 stress arrays in
                ' place of D2.
                If Normativa = "NTC18" Then
                    ' The NTC18 loop builds each row from scratch in the same order, including the
                    ' segment number field and the ** marker test.
                    For i = 1 To Nro_SegmA
                        N1 = N_terreno_SegmA(i)

                        S = Format(i, "  ##")
                        If i < 10 Then S = " " & S
                        If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(S, 1, 2) = "**"

                        Desc4 = Desc4 & S

                        S = Format(y1_SegmA(i), "#####0.00")
                        If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S

                        ' Here Sig_T and Sig_Q read the same D1 arrays as combination 1, so those
                        ' two columns match combination 1 cell for cell. Only the factor and
                        ' factored columns differ.
                        If Sig_effA_ko1_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko1_D1(i), "######0.00")
                        If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        S = Format(EQU_1, "####0.00")
                        If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        ' For example, a D1 stress of 15.00 with an EQU_1 of 0.90 prints 13.50 in
                        ' Sig_Td.
                        If Sig_effA_ko1_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(EQU_1 * Sig_effA_ko1_D1(i), "######0.00")
                        If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D1(i), "########0.00")
                        If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        S = Format(Gamma_QValle, "###0.00")
                        If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D1(i), "######0.00")
                        If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S

                        If SigmaV_Stat_ris1(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Stat_ris1(NC, i), "########0.00")
                        If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S

                        Desc4 = Desc4 & vbCrLf
                        S = Format(y2_SegmA(i), "#########0.00")
                        If Len(S) < 13 Then S = StrDup(13 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S

                        If Sig_effA_ko2_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko2_D1(i), "######0.00")
                        If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        S = Format(EQU_1, "####0.00")
                        If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        If Sig_effA_ko2_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(EQU_1 * Sig_effA_ko2_D1(i), "######0.00")
                        If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D1(i), "########0.00")
                        If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        S = Format(Gamma_QValle, "###0.00")
                        If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D1(i), "######0.00")
                        If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        If SigmaV_Stat_ris2(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Stat_ris2(NC, i), "########0.00")
                        If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                        Mid(S, Len(S) - 2, 1) = "."
                        Desc4 = Desc4 & S
                        Desc4 = Desc4 & vbCrLf

                        Desc4 = Desc4 & "---------------------------------------------------------------------------------------" & vbCrLf

                    Next
                End If


            ' The four seismic cases share their factor selection and layout. They differ only in
            ' the stress arrays (D1 for 4 and 5, D2 for 6 and 7), the increment direction (SisUp
            ' for 4 and 6, SisDw for 5 and 7) and the row NC of the SigmaV_Sism total arrays.
            Case 4

                ' In the seismic combinations every branch yields Csi2_QValle except one. A
                ' Tipo_Forza(3) surcharge with QValle zero or positive gets a factor of 0, so its
                ' Sig_Qd and DS_Q cells print 0.00 on every line.
                Gamma_QValle = Csi2_QValle

                ' Every negative-QValle branch assigns Csi2_QValle again, so here the sign of
                ' QValle changes only the Fav./Sfav. suffix and never the factor. A type that
                ' matches no entry keeps Csi2_QValle and leaves S empty.
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If


                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then
                    ' A zero factor removes this surcharge from both the factored and the
                    ' increment columns while Sig_Q is still shown.
                    Gamma_QValle = 0.0#
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Fav."
                End If


                Desc4 = ""
                Desc4 = Desc4 & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                ' The rules and column headings are wider than in combinations 1 to 3 to fit the
                ' two added columns DS_T and DS_Q. If a column width changes, the rule lines and
                ' label rows of the same case must change to match.
                Desc4 = Desc4 & "========================================================================================================" & vbCrLf
                Desc4 = Desc4 & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' In the seismic combinations the soil factor shown in the heading and in every
                ' row is CSI2(1).
                Desc4 = Desc4 & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Fav. )" & vbCrLf
                ' For a Tipo_Forza(3) surcharge with QValle of 0 or more, this line prints Gamma_Q
                ' = 0.00 followed by the type and " Fav.".
                Desc4 = Desc4 & "Spinta del sovracc.: Gamma_Q  = " & Format(Gamma_QValle, "0.00") & " (" & Tipo_QValle & S & ")" & vbCrLf
                Desc4 = Desc4 & "--------------------------------------------------------------------------------------------------------" & vbCrLf
                ' DS_T and DS_Q sit between Sig_Qd and Sig_eff, in the same order as their cells
                ' in the loop. They add 9 and 10 characters, so a full data line is 101 characters
                ' when every value fits.
                Desc4 = Desc4 & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd    DS_T      DS_Q       Sig_eff  " & vbCrLf
                If Units = 3 Then Desc4 = Desc4 & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]    [kPa]     [kPa]       [kPa]   " & vbCrLf
                If Units = 2 Then Desc4 = Desc4 & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]  [kg/m2]   [kg/m2]     [kg/m2]  " & vbCrLf
                If Units = 1 Then Desc4 = Desc4 & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]   [t/m2]    [t/m2]      [t/m2]   " & vbCrLf
                Desc4 = Desc4 & "========================================================================================================" & vbCrLf

                ' Combination 4 reads the D1 stress arrays together with the SisUp increments.
                For i = 1 To Nro_SegmA
                    N1 = N_terreno_SegmA(i)

                    S = Format(i, "  ##")
                    If i < 10 Then S = " " & S
                    If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(S, 1, 2) = "**"

                    Desc4 = Desc4 & S

                    S = Format(y1_SegmA(i), "#####0.00")
                    If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_effA_ko1_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko1_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' CSI2(1) fills every Gamma_G1 cell of the seismic tables, in the same way as
                    ' the A and EQU factors do in combinations 1 to 3.
                    S = Format(CSI2(1), "####0.00")
                    If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S


                    ' With a CSI2(1) of 1.00 the factored soil stress equals the stress itself, so
                    ' 20.00 prints 20.00 in both Sig_T and Sig_Td.
                    If Sig_effA_ko1_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(CSI2(1) * Sig_effA_ko1_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D1(i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' With a Csi2_QValle of 0.30 this cell prints "   0.30" on every line of the
                    ' table.
                    S = Format(Gamma_QValle, "###0.00")
                    If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' The factored surcharge uses the same Gamma_QValle as the heading, so a
                    ' Tipo_Forza(3) surcharge with QValle not negative prints 0.00 here.
                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' The soil increment is multiplied by 1.0, not by a factor, and it is not
                    ' clamped, so a negative DS_T prints with its minus sign.
                    S = Format(1.0# * Delta_Sig_effA_SisUp_ko_D1(i), "#####0.00")
                    If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' The surcharge increment is scaled by Gamma_QValle. Its zero test checks the
                    ' surcharge stress Sig_qV_ko_D1, not the increment, so the cell shows 0.00
                    ' only when that stress is negative and otherwise prints the signed product.
                    ' For example, an increment of 5.00 with a factor of 0.30 prints 1.50.
                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Delta_Sig_qV_ko_SisUp_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' In the seismic combinations Sig_eff comes from SigmaV_Sism_ris1 for this
                    ' combination, read as stored and clamped at zero for display.
                    If SigmaV_Sism_ris1(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Sism_ris1(NC, i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    Desc4 = Desc4 & vbCrLf
                    S = Format(y2_SegmA(i), "#########0.00")
                    If Len(S) < 13 Then S = StrDup(13 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_effA_ko2_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko2_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    S = Format(CSI2(1), "####0.00")
                    If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S


                    If Sig_effA_ko2_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(CSI2(1) * Sig_effA_ko2_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D1(i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    S = Format(Gamma_QValle, "###0.00")
                    If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    S = Format(1.0# * Delta_Sig_effA_SisUp_ko_D1(i), "#####0.00")
                    If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' The bottom DS_Q cell uses the same test on Sig_qV_ko_D1(i) as the top one,
                    ' so both lines either show 0.00 or show the same product.
                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Delta_Sig_qV_ko_SisUp_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' The bottom line's total comes from SigmaV_Sism_ris2. The increment cells on
                    ' this line repeat the same per-segment values as the top line.
                    If SigmaV_Sism_ris2(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Sism_ris2(NC, i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    Desc4 = Desc4 & vbCrLf

                    ' This dashed rule has the same length as the wider seismic heading rules.
                    Desc4 = Desc4 & "--------------------------------------------------------------------------------------------------------" & vbCrLf

                Next


            ' Combination 5 reads the same D1 component arrays as combination 4, swaps the upward
            ' increments for the downward ones, and takes its totals from row 5 of the SigmaV_Sism
            ' arrays.
            Case 5

                ' This is the same factor selection as combination 4.
                Gamma_QValle = Csi2_QValle

                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If


                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then
                    Gamma_QValle = 0.0#
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Fav."
                End If


                Desc4 = ""
                Desc4 = Desc4 & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                Desc4 = Desc4 & "========================================================================================================" & vbCrLf
                Desc4 = Desc4 & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                Desc4 = Desc4 & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Fav. )" & vbCrLf
                ' The printed Gamma_Q is Csi2_QValle, or 0.00 for a Tipo_Forza(3) surcharge with
                ' QValle of 0 or more, which are the same values combination 4 shows for the same
                ' surcharge.
                Desc4 = Desc4 & "Spinta del sovracc.: Gamma_Q  = " & Format(Gamma_QValle, "0.00") & " (" & Tipo_QValle & S & ")" & vbCrLf
                Desc4 = Desc4 & "--------------------------------------------------------------------------------------------------------" & vbCrLf
                Desc4 = Desc4 & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd    DS_T      DS_Q       Sig_eff  " & vbCrLf
                If Units = 3 Then Desc4 = Desc4 & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]    [kPa]     [kPa]       [kPa]   " & vbCrLf
                If Units = 2 Then Desc4 = Desc4 & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]  [kg/m2]   [kg/m2]     [kg/m2]  " & vbCrLf
                If Units = 1 Then Desc4 = Desc4 & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]   [t/m2]    [t/m2]      [t/m2]   " & vbCrLf
                Desc4 = Desc4 & "========================================================================================================" & vbCrLf

                ' Combination 5 reads the D1 stress arrays together with the SisDw increments.
                For i = 1 To Nro_SegmA
                    N1 = N_terreno_SegmA(i)

                    S = Format(i, "  ##")
                    If i < 10 Then S = " " & S
                    If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(S, 1, 2) = "**"

                    Desc4 = Desc4 & S

                    S = Format(y1_SegmA(i), "#####0.00")
                    If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_effA_ko1_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko1_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    S = Format(CSI2(1), "####0.00")
                    If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_effA_ko1_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(CSI2(1) * Sig_effA_ko1_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D1(i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    S = Format(Gamma_QValle, "###0.00")
                    If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' The downward soil increment is printed unfactored and unclamped, like the
                    ' upward one in combination 4.
                    S = Format(1.0# * Delta_Sig_effA_SisDw_ko_D1(i), "#####0.00")
                    If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' DS_Q multiplies the downward surcharge increment by Gamma_QValle, and only a
                    ' negative Sig_qV_ko_D1 forces 0.00. For example, -4.00 with 0.20 prints
                    ' -0.80.
                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Delta_Sig_qV_ko_SisDw_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' The top total is SigmaV_Sism_ris1 at row 5, and the DS_T and DS_Q cells
                    ' printed before it have no effect on it.
                    If SigmaV_Sism_ris1(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Sism_ris1(NC, i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    Desc4 = Desc4 & vbCrLf

                    S = Format(y2_SegmA(i), "#########0.00")
                    If Len(S) < 13 Then S = StrDup(13 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' The bottom line keeps the D1 stress arrays and the downward increments, with
                    ' its cells in the same order as the top line.
                    If Sig_effA_ko2_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko2_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    S = Format(CSI2(1), "####0.00")
                    If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_effA_ko2_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(CSI2(1) * Sig_effA_ko2_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D1(i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    S = Format(Gamma_QValle, "###0.00")
                    If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    S = Format(1.0# * Delta_Sig_effA_SisDw_ko_D1(i), "#####0.00")
                    If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_qV_ko_D1(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Delta_Sig_qV_ko_SisDw_D1(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If SigmaV_Sism_ris2(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Sism_ris2(NC, i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    Desc4 = Desc4 & vbCrLf

                    Desc4 = Desc4 & "--------------------------------------------------------------------------------------------------------" & vbCrLf

                Next


            ' Combination 6 takes its totals from row 6 of SigmaV_Sism_ris1 and SigmaV_Sism_ris2.
            Case 6

                ' This is the same factor selection as combination 4.
                Gamma_QValle = Csi2_QValle

                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If


                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then
                    Gamma_QValle = 0.0#
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Fav."
                End If


                Desc4 = ""
                Desc4 = Desc4 & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                Desc4 = Desc4 & "========================================================================================================" & vbCrLf
                Desc4 = Desc4 & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                Desc4 = Desc4 & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Fav. )" & vbCrLf
                Desc4 = Desc4 & "Spinta del sovracc.: Gamma_Q  = " & Format(Gamma_QValle, "0.00") & " (" & Tipo_QValle & S & ")" & vbCrLf
                Desc4 = Desc4 & "--------------------------------------------------------------------------------------------------------" & vbCrLf
                Desc4 = Desc4 & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd    DS_T      DS_Q       Sig_eff  " & vbCrLf
                If Units = 3 Then Desc4 = Desc4 & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]    [kPa]     [kPa]       [kPa]   " & vbCrLf
                If Units = 2 Then Desc4 = Desc4 & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]  [kg/m2]   [kg/m2]     [kg/m2]  " & vbCrLf
                If Units = 1 Then Desc4 = Desc4 & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]   [t/m2]    [t/m2]      [t/m2]   " & vbCrLf
                Desc4 = Desc4 & "========================================================================================================" & vbCrLf

                ' Combination 6 reads the D2 stress arrays together with the SisUp increments.
                For i = 1 To Nro_SegmA
                    N1 = N_terreno_SegmA(i)

                    S = Format(i, "  ##")
                    If i < 10 Then S = " " & S
                    If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(S, 1, 2) = "**"

                    Desc4 = Desc4 & S

                    S = Format(y1_SegmA(i), "#####0.00")
                    If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' Sig_T and Sig_Q here read the same D2 arrays as combination 2, so those
                    ' columns match combination 2 cell for cell.
                    If Sig_effA_ko1_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko1_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    S = Format(CSI2(1), "####0.00")
                    If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' For example, a D2 stress of 25.00 with a CSI2(1) of 1.00 prints 25.00 in
                    ' Sig_Td.
                    If Sig_effA_ko1_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(CSI2(1) * Sig_effA_ko1_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D2(i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    S = Format(Gamma_QValle, "###0.00")
                    If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    ' For example, a D2 surcharge stress of 10.00 with a Csi2_QValle of 0.30
                    ' prints 3.00 in Sig_Qd.
                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' The D2 upward soil increment is printed unfactored and unclamped.
                    S = Format(1.0# * Delta_Sig_effA_SisUp_ko_D2(i), "#####0.00")
                    If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' DS_Q is guarded by Sig_qV_ko_D2(i), the same array as this row's surcharge
                    ' cells, and not by the D1 array that combinations 4 and 5 test.
                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Delta_Sig_qV_ko_SisUp_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If SigmaV_Sism_ris1(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Sism_ris1(NC, i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    Desc4 = Desc4 & vbCrLf
                    S = Format(y2_SegmA(i), "#########0.00")
                    If Len(S) < 13 Then S = StrDup(13 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_effA_ko2_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko2_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    S = Format(CSI2(1), "####0.00")
                    If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_effA_ko2_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(CSI2(1) * Sig_effA_ko2_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D2(i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    S = Format(Gamma_QValle, "###0.00")
                    If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    S = Format(1.0# * Delta_Sig_effA_SisUp_ko_D2(i), "#####0.00")
                    If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Delta_Sig_qV_ko_SisUp_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If SigmaV_Sism_ris2(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Sism_ris2(NC, i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    Desc4 = Desc4 & vbCrLf

                    Desc4 = Desc4 & "--------------------------------------------------------------------------------------------------------" & vbCrLf

                Next

            ' Combination 7 reads the same arrays as combination 6 except for its downward
            ' increments, and it takes its totals from row 7 of the SigmaV_Sism arrays.
            Case 7

                ' This is the same factor selection as combination 4.
                Gamma_QValle = Csi2_QValle

                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Sfav."
                End If


                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then
                    Gamma_QValle = 0.0#
                    S = " Fav."
                End If
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then
                    Gamma_QValle = Csi2_QValle
                    S = " Fav."
                End If


                Desc4 = ""
                Desc4 = Desc4 & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                Desc4 = Desc4 & "========================================================================================================" & vbCrLf
                Desc4 = Desc4 & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                Desc4 = Desc4 & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Fav. )" & vbCrLf
                Desc4 = Desc4 & "Spinta del sovracc.: Gamma_Q  = " & Format(Gamma_QValle, "0.00") & " (" & Tipo_QValle & S & ")" & vbCrLf
                Desc4 = Desc4 & "--------------------------------------------------------------------------------------------------------" & vbCrLf
                Desc4 = Desc4 & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd    DS_T      DS_Q       Sig_eff  " & vbCrLf
                If Units = 3 Then Desc4 = Desc4 & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]    [kPa]     [kPa]       [kPa]   " & vbCrLf
                If Units = 2 Then Desc4 = Desc4 & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]  [kg/m2]   [kg/m2]     [kg/m2]  " & vbCrLf
                If Units = 1 Then Desc4 = Desc4 & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]   [t/m2]    [t/m2]      [t/m2]   " & vbCrLf
                Desc4 = Desc4 & "========================================================================================================" & vbCrLf

                ' Combination 7 reads the D2 stress arrays together with the SisDw increments.
                For i = 1 To Nro_SegmA
                    N1 = N_terreno_SegmA(i)

                    S = Format(i, "  ##")
                    If i < 10 Then S = " " & S
                    If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(S, 1, 2) = "**"

                    Desc4 = Desc4 & S

                    S = Format(y1_SegmA(i), "#####0.00")
                    If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' The first six cells on both lines repeat what combination 6 prints, since
                    ' both cases read the same D2 arrays with the same factors. Only DS_T, DS_Q
                    ' and Sig_eff differ.
                    If Sig_effA_ko1_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko1_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    S = Format(CSI2(1), "####0.00")
                    If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_effA_ko1_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(CSI2(1) * Sig_effA_ko1_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D2(i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    S = Format(Gamma_QValle, "###0.00")
                    If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' The D2 downward soil increment is printed unfactored and unclamped.
                    S = Format(1.0# * Delta_Sig_effA_SisDw_ko_D2(i), "#####0.00")
                    If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' DS_Q here multiplies the D2 downward surcharge increment by Gamma_QValle and
                    ' is guarded by Sig_qV_ko_D2(i).
                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Delta_Sig_qV_ko_SisDw_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If SigmaV_Sism_ris1(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Sism_ris1(NC, i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    Desc4 = Desc4 & vbCrLf
                    S = Format(y2_SegmA(i), "#########0.00")
                    If Len(S) < 13 Then S = StrDup(13 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_effA_ko2_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Sig_effA_ko2_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    S = Format(CSI2(1), "####0.00")
                    If Len(S) < 8 Then S = StrDup(8 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_effA_ko2_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(CSI2(1) * Sig_effA_ko2_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(Sig_qV_ko_D2(i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    S = Format(Gamma_QValle, "###0.00")
                    If Len(S) < 7 Then S = StrDup(7 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Sig_qV_ko_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    S = Format(1.0# * Delta_Sig_effA_SisDw_ko_D2(i), "#####0.00")
                    If Len(S) < 9 Then S = StrDup(9 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    If Sig_qV_ko_D2(i) < 0 Then S = Format(0.0#, "######0.00") Else S = Format(Gamma_QValle * Delta_Sig_qV_ko_SisDw_D2(i), "######0.00")
                    If Len(S) < 10 Then S = StrDup(10 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S

                    ' The last total of each segment in combination 7 comes from SigmaV_Sism_ris2
                    ' at row 7 and is clamped at zero like every other total.
                    If SigmaV_Sism_ris2(NC, i) < 0 Then S = Format(0.0#, "########0.00") Else S = Format(SigmaV_Sism_ris2(NC, i), "########0.00")
                    If Len(S) < 12 Then S = StrDup(12 - Len(S), " ") & S
                    Mid(S, Len(S) - 2, 1) = "."
                    Desc4 = Desc4 & S
                    Desc4 = Desc4 & vbCrLf

                    ' After the final segment, this dashed rule is the last line of the block that
                    ' the function returns.
                    Desc4 = Desc4 & "--------------------------------------------------------------------------------------------------------" & vbCrLf

                Next

        End Select


        ' Desc4 holds only this combination's block. Every case resets it before writing, and an
        ' unmatched NC leaves it as the empty string it was declared with.
        Return Desc4
    End Function


End Module
