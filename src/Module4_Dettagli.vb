Partial Module Module4_Dettagli
    ''' <summary>
    ''' Builds the whole input-data report as one string with CRLF line ends from module-level
    ''' values, which it only reads. The front-soil, pile, anchor and NTC18 seismic sections appear
    ''' only when their flags or code are set. A zero count prints a section header with no rows.
    ''' </summary>
    Public Function STAMPA_DATI() As String
        ' OUTPUT is the only accumulator. It is cleared once, then every section appends to it in
        ' statement order, so moving a block moves that section in the report. Each append builds
        ' a new string, so the cost of one append grows with the length of the report built so
        ' far.
        Dim OUTPUT As String
        Dim I, J, CONT As Integer
        ' The STR slots are scratch buffers shared by all sections. Each section assigns a slot
        ' before reading it, so no value carries across sections, but reordering lines inside a
        ' section could print a value left by an earlier block.
        Dim STR1, STR2, STR3, STR4, STR5, STR6, STR7, STR8, STR9, STR10 As String
        Dim UNITA_MISURA As String = ""
        ' A Units value outside 1 to 4 leaves the label empty, so unit brackets print as "[/m3]".
        ' "t " carries a trailing space to stay two characters wide like the other labels.
        Select Case Units
            ' Units supplies the force part of every unit label below. The same string goes into
            ' per-volume, per-area and per-metre brackets and into plain force labels, so with
            ' Units 3 the weights read "[kN/m3]" and the capacities "kN".
            Case 1
                UNITA_MISURA = "t "
            Case 2
                UNITA_MISURA = "kg"
            Case 3
                UNITA_MISURA = "kN"
            Case 4
                UNITA_MISURA = "MN"
        End Select

        OUTPUT = ""
        ' The four titles are printed as stored, one per line. An empty title still yields its own
        ' blank line, so the banner always starts on the sixth line, after the empty line that
        ' follows the titles.
        OUTPUT = OUTPUT & Titolo1 & vbCrLf
        OUTPUT = OUTPUT & Titolo2 & vbCrLf
        OUTPUT = OUTPUT & Titolo3 & vbCrLf
        OUTPUT = OUTPUT & Titolo4 & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & "=========================================================================" & vbCrLf
        OUTPUT = OUTPUT & "                        ****  DATI DI INPUT  ****                        " & vbCrLf
        OUTPUT = OUTPUT & "=========================================================================" & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf

        OUTPUT = OUTPUT & "*** MATERIALI COSTITUENTI LA STRUTTURA ***" & vbCrLf
        OUTPUT = OUTPUT & "=========================================================================" & vbCrLf
        OUTPUT = OUTPUT & "* Coordinate Geometriche *" & vbCrLf
        OUTPUT = OUTPUT & "-------------------------------------------------------------------------" & vbCrLf
        ' Materials are printed side by side, one X/Y column pair per material, so the three
        ' header loops and the data loop must all run over the same Nummat.
        For J = 1 To Nummat
            ' Format with "##" adds no padding. "    Mater. N. " is 14 characters, so with one
            ' digit the header is 15 characters, the width of a data cell. From material 10 onward
            ' each header is one character wider than its column.
            OUTPUT = OUTPUT & "    Mater. N. " & Format(J, "##")
        Next
        OUTPUT = OUTPUT & vbCrLf
        For J = 1 To Nummat
            ' Each heading piece here and in the unit row below is 15 characters, matching one
            ' filled coordinate cell, so the X/Y labels sit over their values.
            OUTPUT = OUTPUT & "      X      Y "
        Next
        OUTPUT = OUTPUT & vbCrLf
        For J = 1 To Nummat
            OUTPUT = OUTPUT & "     [m]    [m]"
        Next
        OUTPUT = OUTPUT & vbCrLf
        ' Because CONT starts at 0, a Nummat of 0, or a zero count for every material, means the
        ' row loop below does not run and only the headings and rules print.
        CONT = 0
        For J = 1 To Nummat
            ' Worked example: point counts 4, 7 and 5 give CONT 7. Material 1 then shows filler on
            ' rows 5 to 7, and material 3 on rows 6 and 7.
            If Numnp(J) > CONT Then
                CONT = Numnp(J)
            End If
        Next
        ' CONT is the largest point count over all materials, so every material's outline fits.
        ' Rows beyond a material's own count get blank filler instead of coordinates.
        For I = 1 To CONT
            For J = 1 To Nummat
                ' Points of material J fill rows 1 to Numnp(J) from the top, so a shorter outline
                ' ends early and its remaining rows are blank.
                If I <= Numnp(J) Then
                    ' The "0.00" tail guarantees at least four characters, so Len - 2 is never
                    ' below 2. The Mid overwrite therefore always lands on the separator, also for
                    ' negative values such as "-0,25".
                    STR1 = Format(X(J, I), "######0.00")
                    STR2 = Format(Y(J, I), "######0.00")
                    ' Format writes the current culture's decimal separator, which may be a comma.
                    ' The dot is forced three characters from the end, where a "0.00" tail always
                    ' puts the separator. Example: 3.5 gives "3,50" on a comma culture; Len is 4,
                    ' so position 2 becomes "." and the result is "3.50". On a dot culture this
                    ' overwrite changes nothing.
                    Mid(STR1, Len(STR1) - 2, 1) = "."
                    Mid(STR2, Len(STR2) - 2, 1) = "."
                    ' Padding only adds spaces on the left to right-align the column. A value
                    ' wider than 6 characters is kept whole and pushes the rest of the row to the
                    ' right.
                    If Len(STR1) < 6 Then STR1 = StrDup(6 - Len(STR1), " ") & STR1
                    If Len(STR2) < 6 Then STR2 = StrDup(6 - Len(STR2), " ") & STR2
                    ' A filled cell is two spaces, the X field, one space and the Y field. That is
                    ' 15 characters when both values fit in six.
                    OUTPUT = OUTPUT & "  " & STR1 & " " & STR2
                Else
                    ' Fifteen blanks equal a filled cell, which keeps the later materials on the
                    ' same row in their own columns.
                    OUTPUT = OUTPUT & StrDup(15, " ")
                End If
            Next
            ' The row ends only after the last material, so trailing filler blanks stay in the
            ' line.
            OUTPUT = OUTPUT & vbCrLf
        Next
        OUTPUT = OUTPUT & "-------------------------------------------------------------------------" & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & "Mater.N.        p.s.          Tipo Azione " & vbCrLf
        OUTPUT = OUTPUT & "   -          [" & UNITA_MISURA & "/m3]" & vbCrLf
        OUTPUT = OUTPUT & "---------------------------------------------------------" & vbCrLf
        For J = 1 To Nummat
            ' This format has no digit placeholder before the separator, so values below 1 lose
            ' the leading zero. 0.5 gives ",50" or ".50" (three characters), and Len - 2 is 1,
            ' still the separator. A zero weight gives ".00".
            STR1 = Format(Gamma_Mat(J), "####.00")
            Mid(STR1, Len(STR1) - 2, 1) = "."
            ' Seven characters right-align the weight under the p.s. heading. A weight of 1850.5
            ' gives "1850.50", exactly seven characters, so it gets no padding.
            If Len(STR1) < 7 Then STR1 = StrDup(7 - Len(STR1), " ") & STR1
            ' J is concatenated directly here, without the sign space Str would add, so material
            ' rows are indented differently from layer rows.
            OUTPUT = OUTPUT & "   " & J & "        " & STR1 & "           " & Tipo_Mat(J) & vbCrLf
        Next
        OUTPUT = OUTPUT & "---------------------------------------------------------" & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & "*** STRATI DI TERRENO A TERGO DEL MURO ***" & vbCrLf
        OUTPUT = OUTPUT & "=========================================================================" & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & "  N.     h         p.s.        Coe        Phi        Incl " & vbCrLf
        OUTPUT = OUTPUT & "        [m]      [" & UNITA_MISURA & "/m3]     [" & UNITA_MISURA & "/m2]      [°]        [°] " & vbCrLf
        OUTPUT = OUTPUT & "---------------------------------------------------------" & vbCrLf
        For J = 1 To Numstrati
            ' The widths 9, 11, 12, 11 and 11 follow the heading columns. Example: a height of 2.5
            ' gives "2,50" or "2.50", is fixed to "2.50", and is padded with five spaces to "
            ' 2.50".
            STR1 = Format(H_Strato(J), "#####0.00")
            STR2 = Format(Gamma_Strato(J), "#######0.00")
            STR3 = Format(Coe_Strato(J), "########0.00")
            STR4 = Format(Phi_Strato(J), "#######0.00")
            STR5 = Format(Alpha_Strato(J), "#######0.00")
            Mid(STR1, Len(STR1) - 2, 1) = "."
            Mid(STR2, Len(STR2) - 2, 1) = "."
            Mid(STR3, Len(STR3) - 2, 1) = "."
            Mid(STR4, Len(STR4) - 2, 1) = "."
            Mid(STR5, Len(STR5) - 2, 1) = "."
            ' Padding runs after the separator overwrite. It only prepends spaces, so the
            ' separator stays three characters from the end.
            If Len(STR1) < 9 Then STR1 = StrDup(9 - Len(STR1), " ") & STR1
            If Len(STR2) < 11 Then STR2 = StrDup(11 - Len(STR2), " ") & STR2
            If Len(STR3) < 12 Then STR3 = StrDup(12 - Len(STR3), " ") & STR3
            If Len(STR4) < 11 Then STR4 = StrDup(11 - Len(STR4), " ") & STR4
            If Len(STR5) < 11 Then STR5 = StrDup(11 - Len(STR5), " ") & STR5

            ' Str reserves a leading position for the sign, so a non-negative J gets its own
            ' leading space in addition to the literal one.
            OUTPUT = OUTPUT & " " & Str(J) & STR1 & STR2 & STR3 & STR4 & STR5 & vbCrLf
        Next
        OUTPUT = OUTPUT & "---------------------------------------------------------" & vbCrLf

        ' The whole front-soil block, including the passive fraction, is skipped when front soil
        ' is not considered.
        If Considera_Terreno_Anteriore Then

            OUTPUT = OUTPUT & vbCrLf
            OUTPUT = OUTPUT & vbCrLf
            OUTPUT = OUTPUT & "*** STRATI DI TERRENO DAVANTI AL MURO ***" & vbCrLf
            OUTPUT = OUTPUT & "=========================================================================" & vbCrLf
            OUTPUT = OUTPUT & vbCrLf
            OUTPUT = OUTPUT & "  N.     h         p.s.        Coe        Phi        Incl " & vbCrLf
            OUTPUT = OUTPUT & "        [m]      [" & UNITA_MISURA & "/m3]     [" & UNITA_MISURA & "/m2]      [°]        [°] " & vbCrLf
            OUTPUT = OUTPUT & "---------------------------------------------------------" & vbCrLf
            ' The front table repeats the back-soil layout using the _Ant arrays. The two blocks
            ' are written separately, so a width changed in one is not picked up by the other.
            For J = 1 To Numstrati_Ant
                STR1 = Format(H_Strato_Ant(J), "#####0.00")
                STR2 = Format(Gamma_Strato_Ant(J), "#######0.00")
                STR3 = Format(Coe_Strato_Ant(J), "########0.00")
                STR4 = Format(Phi_Strato_Ant(J), "#######0.00")
                STR5 = Format(Alpha_Strato_Ant(J), "#######0.00")
                Mid(STR1, Len(STR1) - 2, 1) = "."
                Mid(STR2, Len(STR2) - 2, 1) = "."
                Mid(STR3, Len(STR3) - 2, 1) = "."
                Mid(STR4, Len(STR4) - 2, 1) = "."
                Mid(STR5, Len(STR5) - 2, 1) = "."
                If Len(STR1) < 9 Then STR1 = StrDup(9 - Len(STR1), " ") & STR1
                If Len(STR2) < 11 Then STR2 = StrDup(11 - Len(STR2), " ") & STR2
                If Len(STR3) < 12 Then STR3 = StrDup(12 - Len(STR3), " ") & STR3
                If Len(STR4) < 11 Then STR4 = StrDup(11 - Len(STR4), " ") & STR4
                If Len(STR5) < 11 Then STR5 = StrDup(11 - Len(STR5), " ") & STR5

                OUTPUT = OUTPUT & " " & Str(J) & STR1 & STR2 & STR3 & STR4 & STR5 & vbCrLf
            Next
            OUTPUT = OUTPUT & "---------------------------------------------------------" & vbCrLf

            ' The passive-resistance fraction is printed only when front soil is considered,
            ' passive resistance is enabled and the active thrust regime is in use (Spinte_ko =
            ' 0).
            If Considera_Resistenza_Passiva And Spinte_ko = 0 Then
                ' Example: an f_Rp of 0.5 gives "0,50" or "0.50", is fixed to "0.50", and is
                ' padded to the five-character " 0.50" placed right after the "=".
                STR3 = Format(f_Rp, "#0.00")

                Mid(STR3, Len(STR3) - 2, 1) = "."

                If Len(STR3) < 5 Then STR3 = StrDup(5 - Len(STR3), " ") & STR3


                OUTPUT = OUTPUT & "Aliquota Resist. Passiva di valle utilizzata ... (f_Rp)=" & STR3 & vbCrLf

            End If

        End If

        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & "*** CARATTERISTICHE TERRENO SOTTO LA FONDAZIONE ***  " & vbCrLf
        OUTPUT = OUTPUT & "======================================================" & vbCrLf
        ' Each base-soil value is padded to eight characters. Example: a friction angle of 30
        ' gives "30.00", padded to "   30.00". A value wider than eight characters pushes its unit
        ' bracket to the right.
        STR2 = Format(Gamma_Base, "#######0.00")
        STR3 = Format(Coe_Base, "####0.00")
        STR4 = Format(Phi_Base, "####0.00")
        STR5 = Format(Alpha_Monte_Base, "#######0.00")
        STR6 = Format(Alpha_Valle_Base, "#######0.00")
        Mid(STR2, Len(STR2) - 2, 1) = "."
        Mid(STR3, Len(STR3) - 2, 1) = "."
        Mid(STR4, Len(STR4) - 2, 1) = "."
        Mid(STR5, Len(STR5) - 2, 1) = "."
        Mid(STR6, Len(STR6) - 2, 1) = "."
        If Len(STR2) < 8 Then STR2 = StrDup(8 - Len(STR2), " ") & STR2
        If Len(STR3) < 8 Then STR3 = StrDup(8 - Len(STR3), " ") & STR3
        If Len(STR4) < 8 Then STR4 = StrDup(8 - Len(STR4), " ") & STR4
        If Len(STR5) < 8 Then STR5 = StrDup(8 - Len(STR5), " ") & STR5
        If Len(STR6) < 8 Then STR6 = StrDup(8 - Len(STR6), " ") & STR6
        ' Each line is label, padded value, then a unit bracket built from UNITA_MISURA, so the
        ' weight and cohesion units follow the Units choice while the angles always read "[°]".
        OUTPUT = OUTPUT & "P.S. ........................(GammaB)=" & STR2 & " [" & UNITA_MISURA & "/m3]" & vbCrLf
        OUTPUT = OUTPUT & "Coesione ......................(COEB)=" & STR3 & " [" & UNITA_MISURA & "/m2]" & vbCrLf
        OUTPUT = OUTPUT & "Angolo di attrito .............(PHIB)=" & STR4 & " [°]    " & vbCrLf
        OUTPUT = OUTPUT & "Inclinazione di Monte ......(Alpha M)=" & STR5 & " [°]    " & vbCrLf
        OUTPUT = OUTPUT & "Inclinazione di Valle ......(Alpha V)=" & STR6 & " [°]    " & vbCrLf
        OUTPUT = OUTPUT & "------------------------------------------------------" & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        ' Both water-table heights reuse STR3 and the same eight-character field. They are printed
        ' whatever their value, so a height of 0 appears as "    0.00".
        STR3 = Format(Hw, "####0.00")
        Mid(STR3, Len(STR3) - 2, 1) = "."
        If Len(STR3) < 8 Then STR3 = StrDup(8 - Len(STR3), " ") & STR3
        OUTPUT = OUTPUT & "Altezza della falda a Monte ...(Hw M)=" & STR3 & " [m]" & vbCrLf
        STR3 = Format(HwA, "####0.00")
        Mid(STR3, Len(STR3) - 2, 1) = "."
        If Len(STR3) < 8 Then STR3 = StrDup(8 - Len(STR3), " ") & STR3
        OUTPUT = OUTPUT & "Altezza della falda a Valle ...(Hw V)=" & STR3 & " [m]" & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & "*** SOVRACCARICO SUL TERRENO DI MONTE ***" & vbCrLf
        OUTPUT = OUTPUT & "======================================================" & vbCrLf
        OUTPUT = OUTPUT & "      Q        Tipo Azione" & vbCrLf
        OUTPUT = OUTPUT & "    [" & UNITA_MISURA & "/m2]" & vbCrLf
        OUTPUT = OUTPUT & "------------------------------------------------------" & vbCrLf
        ' The three spaces are literal characters of the format and are counted in Len before
        ' padding to 10. Example: 5 gives "   5,00" (7 characters), and three more spaces are
        ' added in front. The separator is still at Len - 2.
        STR4 = Format(Sovra, "   ###0.00")
        Mid(STR4, Len(STR4) - 2, 1) = "."
        If Len(STR4) < 10 Then STR4 = StrDup(10 - Len(STR4), " ") & STR4
        ' The padded load is followed by five spaces and Tipo_Sovra as stored. Copying into STR5
        ' first leaves STR4 holding only the number.
        STR5 = STR4
        STR5 = STR5 & "     " & Tipo_Sovra
        OUTPUT = OUTPUT & STR5 & vbCrLf
        OUTPUT = OUTPUT & "------------------------------------------------------" & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & "*** SOVRACCARICO SUL TERRENO DI VALLE ***" & vbCrLf
        OUTPUT = OUTPUT & "======================================================" & vbCrLf
        OUTPUT = OUTPUT & "      Q        Tipo Azione" & vbCrLf
        OUTPUT = OUTPUT & "    [" & UNITA_MISURA & "/m2]" & vbCrLf
        OUTPUT = OUTPUT & "------------------------------------------------------" & vbCrLf
        ' The downslope surcharge block repeats the upslope one field for field, using QValle and
        ' Tipo_QValle in place of Sovra and Tipo_Sovra.
        STR4 = Format(QValle, "   ###0.00")
        Mid(STR4, Len(STR4) - 2, 1) = "."
        If Len(STR4) < 10 Then STR4 = StrDup(10 - Len(STR4), " ") & STR4
        STR5 = STR4
        STR5 = STR5 & "     " & Tipo_QValle
        OUTPUT = OUTPUT & STR5 & vbCrLf
        OUTPUT = OUTPUT & "------------------------------------------------------" & vbCrLf

        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & "*** FORZE ESTERNE APPLICATE ALLA STRUTTURA *** " & vbCrLf

        OUTPUT = OUTPUT & "============================================================" & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        ' The count line is always printed. The table under it appears only when the count is
        ' positive.
        OUTPUT = OUTPUT & " Forze orizzontali .......(NFX)=" & Str(Num_FX) & vbCrLf
        ' A zero or negative count skips the whole table and leaves only the count line, so an
        ' empty force table with headings is never printed.
        If Num_FX > 0 Then

            OUTPUT = OUTPUT & "----------------------------------------------------------" & vbCrLf
            OUTPUT = OUTPUT & "      x       y       Fx       Tipo Azione" & vbCrLf
            OUTPUT = OUTPUT & "     [m]     [m]    [" & UNITA_MISURA & "/m]" & vbCrLf
            OUTPUT = OUTPUT & "--------------------------------------------" & vbCrLf
            For J = 1 To Num_FX
                ' Positions take seven characters and the force eight. Example: a force of -12.5
                ' gives "-12,50" or "-12.50", is fixed to "-12.50", and gets two leading spaces to
                ' fill eight.
                STR1 = Format(x_FX(J), "###0.00")
                STR2 = Format(y_FX(J), "###0.00")
                STR3 = Format(FX(J), "####0.00")
                Mid(STR1, Len(STR1) - 2, 1) = "."
                Mid(STR2, Len(STR2) - 2, 1) = "."
                Mid(STR3, Len(STR3) - 2, 1) = "."
                If Len(STR1) < 7 Then STR1 = StrDup(7 - Len(STR1), " ") & STR1
                If Len(STR2) < 7 Then STR2 = StrDup(7 - Len(STR2), " ") & STR2
                If Len(STR3) < 8 Then STR3 = StrDup(8 - Len(STR3), " ") & STR3
                ' A row is one space, x, one space, y, three spaces, the force, four spaces, then
                ' the action type. Changing any of these gaps moves the columns away from the
                ' heading above.
                OUTPUT = OUTPUT & " " & STR1 & " " & STR2 & "   " & STR3 & "    " & Tipo_FX(J) & vbCrLf
            Next
            OUTPUT = OUTPUT & "-------------------------------------------" & vbCrLf
            OUTPUT = OUTPUT & vbCrLf
        End If
        ' The vertical-force block mirrors the horizontal one. It reads x_FY, y_FY, FY and Tipo_FY
        ' with the same widths and gaps.
        OUTPUT = OUTPUT & " Forze verticali .........(NFY)=" & Str(Num_FY) & vbCrLf
        If Num_FY > 0 Then

            OUTPUT = OUTPUT & "----------------------------------------------------------" & vbCrLf
            OUTPUT = OUTPUT & "      x       y       Fy       Tipo Azione" & vbCrLf
            OUTPUT = OUTPUT & "     [m]     [m]    [" & UNITA_MISURA & "/m]" & vbCrLf
            OUTPUT = OUTPUT & "--------------------------------------------" & vbCrLf
            For J = 1 To Num_FY
                STR1 = Format(x_FY(J), "###0.00")
                STR2 = Format(y_FY(J), "###0.00")
                STR3 = Format(FY(J), "####0.00")
                Mid(STR1, Len(STR1) - 2, 1) = "."
                Mid(STR2, Len(STR2) - 2, 1) = "."
                Mid(STR3, Len(STR3) - 2, 1) = "."
                If Len(STR1) < 7 Then STR1 = StrDup(7 - Len(STR1), " ") & STR1
                If Len(STR2) < 7 Then STR2 = StrDup(7 - Len(STR2), " ") & STR2
                If Len(STR3) < 8 Then STR3 = StrDup(8 - Len(STR3), " ") & STR3
                OUTPUT = OUTPUT & " " & STR1 & " " & STR2 & "   " & STR3 & "    " & Tipo_FY(J) & vbCrLf
            Next
            OUTPUT = OUTPUT & "--------------------------------------------" & vbCrLf
            OUTPUT = OUTPUT & vbCrLf
        End If

        ' The couple block uses the same layout with x_Ce, y_Ce, Ce and Tipo_Ce. Only its unit
        ' label differs.
        OUTPUT = OUTPUT & " Coppie ..............(NCOPPIE)=" & Str(Num_Ce) & vbCrLf
        If Num_Ce > 0 Then

            OUTPUT = OUTPUT & "----------------------------------------------------------" & vbCrLf
            OUTPUT = OUTPUT & "      x       y       Ce       Tipo Azione" & vbCrLf
            ' The unit here is force times length per metre of wall, for example "kNm/m".
            OUTPUT = OUTPUT & "     [m]     [m]    [" & UNITA_MISURA & "m/m]" & vbCrLf
            OUTPUT = OUTPUT & "--------------------------------------------" & vbCrLf
            For J = 1 To Num_Ce
                STR1 = Format(x_Ce(J), "###0.00")
                STR2 = Format(y_Ce(J), "###0.00")
                STR3 = Format(Ce(J), "####0.00")
                Mid(STR1, Len(STR1) - 2, 1) = "."
                Mid(STR2, Len(STR2) - 2, 1) = "."
                Mid(STR3, Len(STR3) - 2, 1) = "."
                If Len(STR1) < 7 Then STR1 = StrDup(7 - Len(STR1), " ") & STR1
                If Len(STR2) < 7 Then STR2 = StrDup(7 - Len(STR2), " ") & STR2
                If Len(STR3) < 8 Then STR3 = StrDup(8 - Len(STR3), " ") & STR3
                OUTPUT = OUTPUT & " " & STR1 & " " & STR2 & "   " & STR3 & "    " & Tipo_Ce(J) & vbCrLf
            Next
            OUTPUT = OUTPUT & "--------------------------------------------" & vbCrLf
            OUTPUT = OUTPUT & vbCrLf
        End If


        ' One valley and one mountain pile position is printed, read from scalar fields rather
        ' than a list.
        If i_micro Then
            OUTPUT = OUTPUT & vbCrLf
            OUTPUT = OUTPUT & vbCrLf

            OUTPUT = OUTPUT & "*** PALI IN FONDAZIONE *** " & vbCrLf
            OUTPUT = OUTPUT & "============================================================" & vbCrLf
            OUTPUT = OUTPUT & vbCrLf
            ' Downslope and upslope piles share one data row. Each side is an x field and an i
            ' field of six characters.
            OUTPUT = OUTPUT & "   Pali di VALLE            Pali di MONTE     " & vbCrLf
            OUTPUT = OUTPUT & "     x       i                x       i       " & vbCrLf
            OUTPUT = OUTPUT & "    [m]     [m]              [m]     [m]      " & vbCrLf
            OUTPUT = OUTPUT & "----------------------------------------------" & vbCrLf
            ' Example: an x of 0.8 gives "0,80" or "0.80", is fixed to "0.80", and is padded to "
            ' 0.80".
            STR1 = Format(xv_Micro, "##0.00")
            STR2 = Format(iv_Micro, "##0.00")
            Mid(STR1, Len(STR1) - 2, 1) = "."
            Mid(STR2, Len(STR2) - 2, 1) = "."

            If Len(STR1) < 6 Then STR1 = StrDup(6 - Len(STR1), " ") & STR1
            If Len(STR2) < 6 Then STR2 = StrDup(6 - Len(STR2), " ") & STR2

            STR3 = Format(xm_Micro, "##0.00")

            STR4 = Format(im_Micro, "##0.00")

            Mid(STR3, Len(STR3) - 2, 1) = "."
            Mid(STR4, Len(STR4) - 2, 1) = "."


            If Len(STR3) < 6 Then STR3 = StrDup(6 - Len(STR3), " ") & STR3
            If Len(STR4) < 6 Then STR4 = StrDup(6 - Len(STR4), " ") & STR4
            ' The eleven spaces between the two pairs place the upslope values under the "Pali di
            ' MONTE" heading.
            OUTPUT = OUTPUT & " " & STR1 & "  " & STR2 & "           " & STR3 & "  " & STR4 & "  " & vbCrLf

            OUTPUT = OUTPUT & "----------------------------------------------" & vbCrLf
            OUTPUT = OUTPUT & vbCrLf
            OUTPUT = OUTPUT & vbCrLf

            ' TIPOLOGIA_PALI is appended as stored, so an empty value leaves only the label.
            OUTPUT = OUTPUT & "Tipologia:        " & TIPOLOGIA_PALI & vbCrLf

            ' Coeff_X is formatted here even when neither code-specific line below prints it.
            STR1 = Format(Coeff_X, "######0.00")
            Mid(STR1, Len(STR1) - 2, 1) = "."

            If Len(STR1) < 10 Then STR1 = StrDup(10 - Len(STR1), " ") & STR1

            ' Only "NTC08" and "NTC18" produce the correlation line. Any other Normativa value
            ' leaves it out with no placeholder. The same applies to the other code-dependent
            ' lines below.
            If Normativa = "NTC08" Then OUTPUT = OUTPUT & "Coefficiente di Correl. (NTC08-Tab.6.4.IV) X: " & STR1 & vbCrLf
            If Normativa = "NTC18" Then OUTPUT = OUTPUT & "Coefficiente di Correl. (NTC18-Tab.6.4.IV) X: " & STR1 & vbCrLf

            OUTPUT = OUTPUT & vbCrLf

            OUTPUT = OUTPUT & "PALI di VALLE:" & vbCrLf
            OUTPUT = OUTPUT & "----------------------------------------------" & vbCrLf
            ' The analytic lateral, base and transverse capacities of the downslope piles share a
            ' ten-character field. They are followed by the plain force label, with no per-metre
            ' or per-area suffix.
            STR1 = Format(Rcal_Later_Palo_Valle, "######0.00")
            STR2 = Format(Rcal_Base_Palo_Valle, "######0.00")
            STR3 = Format(Rcal_Taglio_Palo_Valle, "######0.00")

            Mid(STR1, Len(STR1) - 2, 1) = "."
            Mid(STR2, Len(STR2) - 2, 1) = "."
            Mid(STR3, Len(STR3) - 2, 1) = "."

            If Len(STR1) < 10 Then STR1 = StrDup(10 - Len(STR1), " ") & STR1
            If Len(STR2) < 10 Then STR2 = StrDup(10 - Len(STR2), " ") & STR2
            If Len(STR3) < 10 Then STR3 = StrDup(10 - Len(STR3), " ") & STR3

            OUTPUT = OUTPUT & "Portata Laterale  (analitica):        Rl_cal: " & STR1 & "  " & UNITA_MISURA & vbCrLf
            OUTPUT = OUTPUT & "Portata alla Base (analitica):        Rb_cal: " & STR2 & "  " & UNITA_MISURA & vbCrLf
            OUTPUT = OUTPUT & "Portata Trasversale (analitica):      Rt_cal: " & STR3 & "  " & UNITA_MISURA & vbCrLf

            OUTPUT = OUTPUT & vbCrLf

            ' The characteristic capacities reuse STR1 to STR3 with the same width and label
            ' column, so they line up under the analytic ones.
            STR1 = Format(Rk_Later_Palo_Valle, "######0.00")
            STR2 = Format(Rk_Base_Palo_Valle, "######0.00")
            STR3 = Format(Rk_Taglio_Palo_Valle, "######0.00")

            Mid(STR1, Len(STR1) - 2, 1) = "."
            Mid(STR2, Len(STR2) - 2, 1) = "."
            Mid(STR3, Len(STR3) - 2, 1) = "."

            If Len(STR1) < 10 Then STR1 = StrDup(10 - Len(STR1), " ") & STR1
            If Len(STR2) < 10 Then STR2 = StrDup(10 - Len(STR2), " ") & STR2
            If Len(STR3) < 10 Then STR3 = StrDup(10 - Len(STR3), " ") & STR3

            OUTPUT = OUTPUT & "Portata Laterale  (caratteristica):     Rl_k: " & STR1 & "  " & UNITA_MISURA & vbCrLf
            OUTPUT = OUTPUT & "Portata alla Base (caratteristica):     Rb_k: " & STR2 & "  " & UNITA_MISURA & vbCrLf
            OUTPUT = OUTPUT & "Portata Trasversale (caratteristica):   Rt_k: " & STR3 & "  " & UNITA_MISURA & vbCrLf


            OUTPUT = OUTPUT & vbCrLf

            OUTPUT = OUTPUT & "PALI di MONTE:" & vbCrLf
            OUTPUT = OUTPUT & "----------------------------------------------" & vbCrLf
            ' The upslope pile block repeats the downslope one with the _Monte values, first
            ' analytic, then characteristic.
            STR1 = Format(Rcal_Later_Palo_Monte, "######0.00")
            STR2 = Format(Rcal_Base_Palo_Monte, "######0.00")
            STR3 = Format(Rcal_Taglio_Palo_Monte, "######0.00")

            Mid(STR1, Len(STR1) - 2, 1) = "."
            Mid(STR2, Len(STR2) - 2, 1) = "."
            Mid(STR3, Len(STR3) - 2, 1) = "."

            If Len(STR1) < 10 Then STR1 = StrDup(10 - Len(STR1), " ") & STR1
            If Len(STR2) < 10 Then STR2 = StrDup(10 - Len(STR2), " ") & STR2
            If Len(STR3) < 10 Then STR3 = StrDup(10 - Len(STR3), " ") & STR3

            OUTPUT = OUTPUT & "Portata Laterale  (analitica):        Rl_cal: " & STR1 & "  " & UNITA_MISURA & vbCrLf
            OUTPUT = OUTPUT & "Portata alla Base (analitica):        Rb_cal: " & STR2 & "  " & UNITA_MISURA & vbCrLf
            OUTPUT = OUTPUT & "Portata Trasversale (analitica):      Rt_cal: " & STR3 & "  " & UNITA_MISURA & vbCrLf

            OUTPUT = OUTPUT & vbCrLf

            STR1 = Format(Rk_Later_Palo_Monte, "######0.00")
            STR2 = Format(Rk_Base_Palo_Monte, "######0.00")
            STR3 = Format(Rk_Taglio_Palo_Monte, "######0.00")

            Mid(STR1, Len(STR1) - 2, 1) = "."
            Mid(STR2, Len(STR2) - 2, 1) = "."
            Mid(STR3, Len(STR3) - 2, 1) = "."

            If Len(STR1) < 10 Then STR1 = StrDup(10 - Len(STR1), " ") & STR1
            If Len(STR2) < 10 Then STR2 = StrDup(10 - Len(STR2), " ") & STR2
            If Len(STR3) < 10 Then STR3 = StrDup(10 - Len(STR3), " ") & STR3

            OUTPUT = OUTPUT & "Portata Laterale  (caratteristica):     Rl_k: " & STR1 & "  " & UNITA_MISURA & vbCrLf
            OUTPUT = OUTPUT & "Portata alla Base (caratteristica):     Rb_k: " & STR2 & "  " & UNITA_MISURA & vbCrLf
            OUTPUT = OUTPUT & "Portata Trasversale (caratteristica):   Rt_k: " & STR3 & "  " & UNITA_MISURA & vbCrLf


            OUTPUT = OUTPUT & vbCrLf
            OUTPUT = OUTPUT & vbCrLf


        End If

        ' One anchor row is printed, read from scalar fields.
        If i_tiranti Then
            OUTPUT = OUTPUT & vbCrLf
            OUTPUT = OUTPUT & vbCrLf

            OUTPUT = OUTPUT & "*** TIRANTI *** " & vbCrLf
            OUTPUT = OUTPUT & "============================================================" & vbCrLf
            OUTPUT = OUTPUT & vbCrLf
            OUTPUT = OUTPUT & "     xt        yt      incl.    inter.    Tiro iniz." & vbCrLf
            OUTPUT = OUTPUT & "    [m]       [m]       [°]       [m]        [" & UNITA_MISURA & "]   " & vbCrLf
            OUTPUT = OUTPUT & "----------------------------------------------------------" & vbCrLf
            ' Four fields are six characters wide and the initial pull is seven. Example: an
            ' inclination of 15 gives "15,00" or "15.00", is fixed to "15.00", and is padded to "
            ' 15.00".
            STR1 = Format(xo_Tir, "##0.00")
            STR2 = Format(yo_Tir, "##0.00")
            STR3 = Format(alpha_Tir, "##0.00")
            STR4 = Format(int_Tir, "##0.00")
            STR5 = Format(To_Tir, "###0.00")
            Mid(STR1, Len(STR1) - 2, 1) = "."
            Mid(STR2, Len(STR2) - 2, 1) = "."
            Mid(STR3, Len(STR3) - 2, 1) = "."
            Mid(STR4, Len(STR4) - 2, 1) = "."
            Mid(STR5, Len(STR5) - 2, 1) = "."
            If Len(STR1) < 6 Then STR1 = StrDup(6 - Len(STR1), " ") & STR1
            If Len(STR2) < 6 Then STR2 = StrDup(6 - Len(STR2), " ") & STR2
            If Len(STR3) < 6 Then STR3 = StrDup(6 - Len(STR3), " ") & STR3
            If Len(STR4) < 6 Then STR4 = StrDup(6 - Len(STR4), " ") & STR4
            If Len(STR5) < 7 Then STR5 = StrDup(7 - Len(STR5), " ") & STR5
            OUTPUT = OUTPUT & "  " & STR1 & "    " & STR2 & "    " & STR3 & "    " & STR4 & "     " & STR5 & vbCrLf
            OUTPUT = OUTPUT & "----------------------------------------------------------" & vbCrLf
            OUTPUT = OUTPUT & vbCrLf
            OUTPUT = OUTPUT & "Tipologia:        " & TIPOLOGIA_TIRANTE & vbCrLf

            ' The anchor lines come in this order: analytic capacity, correlation coefficient
            ' (only under NTC08 or NTC18), then characteristic capacity. Each line reuses STR1.
            STR1 = Format(Rcal_Tirante, "######0.00")
            Mid(STR1, Len(STR1) - 2, 1) = "."
            If Len(STR1) < 10 Then STR1 = StrDup(10 - Len(STR1), " ") & STR1
            OUTPUT = OUTPUT & "Portata della Fondazione (analitica): Ra_cal: " & STR1 & "  " & UNITA_MISURA & vbCrLf

            STR1 = Format(Coeff_XT, "######0.00")
            Mid(STR1, Len(STR1) - 2, 1) = "."
            If Len(STR1) < 10 Then STR1 = StrDup(10 - Len(STR1), " ") & STR1

            ' The label ends at "X:" with no space. The ten-character padded field supplies the
            ' gap unless the value fills all ten characters.
            If Normativa = "NTC08" Then OUTPUT = OUTPUT & "Coefficiente di Correl. (NTC08-Tab.6.6.III) X:" & STR1 & vbCrLf
            If Normativa = "NTC18" Then OUTPUT = OUTPUT & "Coefficiente di Correl. (NTC18-Tab.6.6.III) X:" & STR1 & vbCrLf

            STR1 = Format(Rk_Tirante, "######0.00")
            Mid(STR1, Len(STR1) - 2, 1) = "."
            If Len(STR1) < 10 Then STR1 = StrDup(10 - Len(STR1), " ") & STR1
            OUTPUT = OUTPUT & "Portata della Fondazione (caratter.): Ra_k:   " & STR1 & "  " & UNITA_MISURA & vbCrLf

        End If

        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & "MAGLIA DEI CENTRI PER VERIFICHE DI STABILITA' GLOBALE  " & vbCrLf
        OUTPUT = OUTPUT & "=======================================================" & vbCrLf
        ' Origine_Maglia is read through its X and Y members. Example: an x of -5 gives "-5.00"
        ' (five characters), is padded to "   -5.00", and the dot is then set at position 6 of 8.
        STR1 = Format(Origine_Maglia.X, "####0.00")
        ' Left padding does not move characters counted from the end, so padding before the
        ' separator overwrite gives the same result as the reverse order used elsewhere.
        If Len(STR1) < 8 Then STR1 = StrDup(8 - Len(STR1), " ") & STR1
        Mid(STR1, Len(STR1) - 2, 1) = "."
        ' The label is joined directly to the padded value, and " m" follows it.
        STR1 = "Origine Maglia (x):" & STR1 & " m"
        OUTPUT = OUTPUT & STR1 & vbCrLf
        STR1 = Format(Origine_Maglia.Y, "####0.00")
        If Len(STR1) < 8 Then STR1 = StrDup(8 - Len(STR1), " ") & STR1
        Mid(STR1, Len(STR1) - 2, 1) = "."
        STR1 = "Origine Maglia (y):" & STR1 & " m"
        OUTPUT = OUTPUT & STR1 & vbCrLf

        ' With only "#" placeholders, a zero count formats as an empty string, which the padding
        ' then turns into six blanks.
        STR1 = Format(Nro_Centri_X, "######")
        If Len(STR1) < 6 Then STR1 = StrDup(6 - Len(STR1), " ") & STR1
        STR1 = "N.ro centri in (x):" & STR1
        OUTPUT = OUTPUT & STR1 & vbCrLf
        ' Example: 12 centres in y give "12", padded to "    12".
        STR1 = Format(Nro_Centri_Y, "######")
        If Len(STR1) < 6 Then STR1 = StrDup(6 - Len(STR1), " ") & STR1
        STR1 = "N.ro centri in (y):" & STR1
        OUTPUT = OUTPUT & STR1 & vbCrLf
        ' The grid spacing uses the same pad-then-overwrite order as the origin coordinates.
        STR1 = Format(Passo, "####0.00")
        If Len(STR1) < 8 Then STR1 = StrDup(8 - Len(STR1), " ") & STR1
        Mid(STR1, Len(STR1) - 2, 1) = "."
        STR1 = "Passo tra i centri:" & STR1 & " m"
        OUTPUT = OUTPUT & STR1 & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf

        ' Any nonzero Spinte_ko is reported as at-rest thrust, not only 1.
        If Spinte_ko = 0 Then
            ' STR2 holds the whole line. The choice depends only on whether Spinte_ko is zero, the
            ' same test that gates the passive fraction in the front-soil block.
            STR2 = "Regime di calcolo delle Spinte ..... =   Spinte attive (ka)"
        Else
            STR2 = "Regime di calcolo delle Spinte ..... =   Spinte a riposo (ko)"
        End If
        OUTPUT = OUTPUT & STR2 & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & "*** PARAMETRI SISMICI *** " & vbCrLf
        OUTPUT = OUTPUT & "============================================================" & vbCrLf

        STR4 = Format(Ag_su_G, "######0.0000")
        ' With four decimals the separator sits four places back from the end. Example: 0.15 gives
        ' "0,1500"; Len is 6, so position 2 is overwritten.
        Mid(STR4, Len(STR4) - 4, 1) = "."

        ' The ag/g, Ss and kH labels are all 46 characters. The separator sits at position 8 both
        ' in a twelve-character four-decimal field and in a ten-character two-decimal field, so
        ' these values all have their separator in column 54.
        If Len(STR4) < 12 Then STR4 = StrDup(12 - Len(STR4), " ") & STR4

        OUTPUT = OUTPUT & "Accel. Sismica di riferimento           ag/g :" & STR4 & vbCrLf

        ' Ss and St use the ten-character two-decimal field, so their separators line up with the
        ' four-decimal values.
        STR4 = Format(Ss, "######0.00")
        Mid(STR4, Len(STR4) - 2, 1) = "."

        If Len(STR4) < 10 Then STR4 = StrDup(10 - Len(STR4), " ") & STR4

        OUTPUT = OUTPUT & "Coeff. di amplificazione stratigrafica    Ss :" & STR4 & vbCrLf

        STR4 = Format(St, "######0.00")
        Mid(STR4, Len(STR4) - 2, 1) = "."

        If Len(STR4) < 10 Then STR4 = StrDup(10 - Len(STR4), " ") & STR4

        OUTPUT = OUTPUT & "Coeff. di amplificazione topografica      St :" & STR4 & vbCrLf

        ' Soil category is printed exactly as stored, with no padding or number formatting.
        STR4 = Categoria_Suolo

        ' The category follows a fixed run of six spaces after the colon, so its start column does
        ' not depend on its length.
        OUTPUT = OUTPUT & "Categoria suolo                              :      " & STR4 & vbCrLf


        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & "Accelerazioni sismiche per stabilità LOCALE" & vbCrLf
        OUTPUT = OUTPUT & "---------------------------------------------------------" & vbCrLf
        ' Coeff_Beta is formatted before the code test. Under any other Normativa the value sits
        ' in STR4 unprinted, and the kH line follows the heading directly.
        STR4 = Format(Coeff_Beta, "######0.00")
        Mid(STR4, Len(STR4) - 2, 1) = "."

        If Len(STR4) < 10 Then STR4 = StrDup(10 - Len(STR4), " ") & STR4

        If Normativa = "NTC08" Then OUTPUT = OUTPUT & "Coeff. di riduzione (NTC08-Tab.7.11.II)  Beta:" & STR4 & vbCrLf

        If Normativa = "NTC18" Then OUTPUT = OUTPUT & "Coeff. di riduzione (NTC18- 7.11.6.2.1)  Beta:" & STR4 & vbCrLf

        ' kH and kV take the four-decimal path. Example: 0.0512 gives "0,0512" or "0.0512", is
        ' fixed at position 2, and is padded to twelve characters.
        STR4 = Format(k_sism_H, "######0.0000")
        Mid(STR4, Len(STR4) - 4, 1) = "."

        If Len(STR4) < 12 Then STR4 = StrDup(12 - Len(STR4), " ") & STR4

        OUTPUT = OUTPUT & "Acceler. Sismica orizzontale di calcolo    kH:" & STR4 & vbCrLf

        STR4 = Format(k_sism_V, "######0.0000")
        Mid(STR4, Len(STR4) - 4, 1) = "."

        If Len(STR4) < 12 Then STR4 = StrDup(12 - Len(STR4), " ") & STR4

        OUTPUT = OUTPUT & "Acceler. Sismica verticale di calcolo      kV:" & STR4 & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        ' The global-stability block repeats the local one, using Coeff_Beta_GSTAB, kH_GSTAB and
        ' kV_GSTAB.
        OUTPUT = OUTPUT & "Accelerazioni sismiche per stabilità GLOBALE" & vbCrLf
        OUTPUT = OUTPUT & "---------------------------------------------------------" & vbCrLf
        STR4 = Format(Coeff_Beta_GSTAB, "######0.00")
        Mid(STR4, Len(STR4) - 2, 1) = "."

        If Len(STR4) < 10 Then STR4 = StrDup(10 - Len(STR4), " ") & STR4

        If Normativa = "NTC08" Then OUTPUT = OUTPUT & "Coeff. di riduzione (NTC08-Tab.7.11.I)   Beta:" & STR4 & vbCrLf

        If Normativa = "NTC18" Then OUTPUT = OUTPUT & "Coeff. di riduzione (NTC18-Tab.7.11.I)   Beta:" & STR4 & vbCrLf

        STR4 = Format(kH_GSTAB, "######0.0000")
        Mid(STR4, Len(STR4) - 4, 1) = "."

        If Len(STR4) < 12 Then STR4 = StrDup(12 - Len(STR4), " ") & STR4

        OUTPUT = OUTPUT & "Acceler. Sismica orizzontale di calcolo    kH:" & STR4 & vbCrLf

        STR4 = Format(kV_GSTAB, "######0.0000")
        Mid(STR4, Len(STR4) - 4, 1) = "."

        If Len(STR4) < 12 Then STR4 = StrDup(12 - Len(STR4), " ") & STR4

        OUTPUT = OUTPUT & "Acceler. Sismica verticale di calcolo      kV:" & STR4 & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & "COEFFICIENTI PARZIALI SULLE AZIONI  EQU  A1(STR) A2(GEO)" & vbCrLf
        OUTPUT = OUTPUT & "========================================================" & vbCrLf

        ' The label is 36 characters and the two leading fields are 7 and 8 characters wide, so
        ' the separators land at columns 38, 45 and 53. This holds only while each factor has one
        ' digit before the separator. Example: 1.3 gives "1,30" starting at column 37, so its
        ' separator is at 38.
        STR7 = "Perm. Favorevole                    " & Format(EQU_1, "0.00   ") & Format(A1_1, "0.00    ") & Format(A2_1, "0.00")
        ' A Mid statement replaces exactly one character in place and leaves the string length
        ' unchanged.
        Mid(STR7, 38, 1) = "."
        Mid(STR7, 45, 1) = "."
        Mid(STR7, 53, 1) = "."
        OUTPUT = OUTPUT & STR7 & vbCrLf
        ' Every action-factor row repeats the same three-column pattern with its own label, its
        ' own EQU, A1 and A2 values, and the fixed columns 38, 45 and 53.
        STR7 = "Perm. Sfavorevole                   " & Format(EQU_2, "0.00   ") & Format(A1_2, "0.00    ") & Format(A2_2, "0.00")
        Mid(STR7, 38, 1) = "."
        Mid(STR7, 45, 1) = "."
        Mid(STR7, 53, 1) = "."

        OUTPUT = OUTPUT & STR7 & vbCrLf
        STR7 = "Perm. NON Struttur Favorevole       " & Format(EQU_3, "0.00   ") & Format(A1_3, "0.00    ") & Format(A2_3, "0.00")
        Mid(STR7, 38, 1) = "."
        Mid(STR7, 45, 1) = "."
        Mid(STR7, 53, 1) = "."

        OUTPUT = OUTPUT & STR7 & vbCrLf
        STR7 = "Perm. NON Struttur Sfavorevole      " & Format(EQU_4, "0.00   ") & Format(A1_4, "0.00    ") & Format(A2_4, "0.00")
        Mid(STR7, 38, 1) = "."
        Mid(STR7, 45, 1) = "."
        Mid(STR7, 53, 1) = "."

        OUTPUT = OUTPUT & STR7 & vbCrLf
        STR7 = "Variabile Favorevole                " & Format(EQU_5, "0.00   ") & Format(A1_5, "0.00    ") & Format(A2_5, "0.00")
        Mid(STR7, 38, 1) = "."
        Mid(STR7, 45, 1) = "."
        Mid(STR7, 53, 1) = "."

        OUTPUT = OUTPUT & STR7 & vbCrLf
        STR7 = "Variabile Sfavorevole               " & Format(EQU_6, "0.00   ") & Format(A1_6, "0.00    ") & Format(A2_6, "0.00")
        Mid(STR7, 38, 1) = "."
        Mid(STR7, 45, 1) = "."
        Mid(STR7, 53, 1) = "."

        OUTPUT = OUTPUT & STR7 & vbCrLf
        ' The two Custom rows read the _7 and _8 values of each set.
        STR7 = "Custom Favorevole                   " & Format(EQU_7, "0.00   ") & Format(A1_7, "0.00    ") & Format(A2_7, "0.00")
        Mid(STR7, 38, 1) = "."
        Mid(STR7, 45, 1) = "."
        Mid(STR7, 53, 1) = "."

        OUTPUT = OUTPUT & STR7 & vbCrLf
        STR7 = "Custom Sfavorevole                  " & Format(EQU_8, "0.00   ") & Format(A1_8, "0.00    ") & Format(A2_8, "0.00")
        Mid(STR7, 38, 1) = "."
        Mid(STR7, 45, 1) = "."
        Mid(STR7, 53, 1) = "."

        OUTPUT = OUTPUT & STR7 & vbCrLf

        OUTPUT = OUTPUT & "--------------------------------------------------------" & vbCrLf

        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & "COEFF. PARZIALI PARAMETRI GEOTECN. M1(STR) M2(GEO)" & vbCrLf
        OUTPUT = OUTPUT & "==================================================" & vbCrLf

        ' A 36-character label plus an 8-character first field puts the separators at columns 38
        ' and 46. The same one-integer-digit rule as for the action factors applies.
        STR7 = "tan(ø)                              " & Format(M1_1, "0.00    ") & Format(M2_1, "0.00")
        Mid(STR7, 38, 1) = "."
        Mid(STR7, 46, 1) = "."

        OUTPUT = OUTPUT & STR7 & vbCrLf
        ' The c', cu and Gamma rows follow the same two-column pattern as tan(ø), reading the _2,
        ' _3 and _4 values.
        STR7 = "c':                                 " & Format(M1_2, "0.00    ") & Format(M2_2, "0.00")
        Mid(STR7, 38, 1) = "."
        Mid(STR7, 46, 1) = "."

        OUTPUT = OUTPUT & STR7 & vbCrLf
        STR7 = "cu:                                 " & Format(M1_3, "0.00    ") & Format(M2_3, "0.00")
        Mid(STR7, 38, 1) = "."
        Mid(STR7, 46, 1) = "."

        OUTPUT = OUTPUT & STR7 & vbCrLf
        STR7 = "Gamma:                              " & Format(M1_4, "0.00    ") & Format(M2_4, "0.00")
        Mid(STR7, 38, 1) = "."
        Mid(STR7, 46, 1) = "."

        OUTPUT = OUTPUT & STR7 & vbCrLf
        OUTPUT = OUTPUT & "--------------------------------------------------" & vbCrLf

        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & vbCrLf
        OUTPUT = OUTPUT & "COEFF. DI SICUREZZA GLOBALI    (R1)    (R2)    (R3)" & vbCrLf
        OUTPUT = OUTPUT & "====================================================" & vbCrLf
        ' This label is 31 characters, so with 8-character fields the separators sit at columns
        ' 33, 41 and 49. A factor of 10 or more moves them, and the overwrite then lands on a
        ' digit.
        STR7 = "Capacità Portante              " & Format(R1_CapP, "0.00    ") & Format(R2_CapP, "0.00    ") & Format(R3_CapP, "0.00")
        Mid(STR7, 33, 1) = "."
        Mid(STR7, 41, 1) = "."
        Mid(STR7, 49, 1) = "."
        OUTPUT = OUTPUT & STR7 & vbCrLf
        ' The sliding, overturning and passive rows repeat the bearing-capacity layout with their
        ' own R1, R2 and R3 values and the same overwrite columns.
        STR7 = "Scorrimento                    " & Format(R1_Sciv, "0.00    ") & Format(R2_Sciv, "0.00    ") & Format(R3_Sciv, "0.00")
        Mid(STR7, 33, 1) = "."
        Mid(STR7, 41, 1) = "."
        Mid(STR7, 49, 1) = "."

        OUTPUT = OUTPUT & STR7 & vbCrLf
        STR7 = "Ribaltamento                   " & Format(R1_Rib, "0.00    ") & Format(R2_Rib, "0.00    ") & Format(R3_Rib, "0.00")
        Mid(STR7, 33, 1) = "."
        Mid(STR7, 41, 1) = "."
        Mid(STR7, 49, 1) = "."

        OUTPUT = OUTPUT & STR7 & vbCrLf
        STR7 = "Resist.passiva Valle           " & Format(R1_Rp, "0.00    ") & Format(R2_Rp, "0.00    ") & Format(R3_Rp, "0.00")
        Mid(STR7, 33, 1) = "."
        Mid(STR7, 41, 1) = "."
        Mid(STR7, 49, 1) = "."

        OUTPUT = OUTPUT & STR7 & vbCrLf
        OUTPUT = OUTPUT & "----------------------------------------------------" & vbCrLf
        ' A 39-character label puts the single separator at column 41, again only for a one-digit
        ' integer part.
        STR8 = "Stabilita Globale                      " & Format(Fs_Gstab, "0.00")
        Mid(STR8, 41, 1) = "."
        ' The global stability factor has a single column. It is followed by a blank line
        ' whichever Normativa branch runs next.
        OUTPUT = OUTPUT & STR8 & vbCrLf
        OUTPUT = OUTPUT & vbCrLf

        ' The seismic R3 block exists only under NTC18. Under any other Normativa the report ends
        ' after the global stability factor.
        If Normativa = "NTC18" Then
            OUTPUT = OUTPUT & vbCrLf
            OUTPUT = OUTPUT & vbCrLf
            OUTPUT = OUTPUT & "COEFF. DI SIC. GLOBALI IN CONDIZIONI SISMICHE  (R3)" & vbCrLf
            OUTPUT = OUTPUT & "====================================================" & vbCrLf
            ' A 47-character label puts the separator at column 49.
            STR9 = "Capacità Portante                              " & Format(R4_CapP, "0.00")
            Mid(STR9, 49, 1) = "."
            OUTPUT = OUTPUT & STR9 & vbCrLf
            ' Each seismic row reuses STR9 with the same 47-character label width, so all four
            ' separators fall in column 49.
            STR9 = "Scorrimento                                    " & Format(R4_Sciv, "0.00")
            Mid(STR9, 49, 1) = "."
            OUTPUT = OUTPUT & STR9 & vbCrLf
            STR9 = "Ribaltamento                                   " & Format(R4_Rib, "0.00")
            Mid(STR9, 49, 1) = "."
            OUTPUT = OUTPUT & STR9 & vbCrLf
            STR9 = "Resist.passiva Valle                           " & Format(R4_Rp, "0.00")
            Mid(STR9, 49, 1) = "."
            OUTPUT = OUTPUT & STR9 & vbCrLf
        End If

        ' The returned text ends with a CRLF on both Normativa paths, because the last append on
        ' each path ends with one.
        Return OUTPUT

    End Function
End Module
