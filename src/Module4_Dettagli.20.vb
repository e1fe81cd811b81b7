Partial Module Module4_Dettagli
    '------------------------------------------------------------------------------------
    '   STAMPA "PRESSIONI UNITARIE" DI PROGETTO PER LA COMB. DI CARICO NC
    '------------------------------------------------------------------------------------
    Public Function Scrivi_PRESSIONI_Combinazioni_kp(ByVal NC As Integer) As String
        ' Returns the text for combination NC: a heading, the partial factors, a units row and a
        ' two-line table entry per wall segment. It only reads module-level settings and results
        ' and changes none of them. Those arrays must already be filled for NC and for segments 1
        ' to Nro_SegmA before this is called.
        Dim i As Integer
        ' S collects the whole section and is what the function returns. The Select Case below has
        ' no Case Else, so an NC outside 1 to 7 skips every branch and the caller gets back the
        ' empty string set here, with no heading, factors or table.
        Dim S As String = ""
        ' st has two jobs in turn. It first holds the Fav./Sfav. suffix for the Gamma_Q header
        ' line, then serves as the scratch buffer for every fixed-width field in the loop.
        ' Starting it empty is what leaves the suffix blank when no Tipo_Forza entry matches
        ' Tipo_QValle.
        Dim st As String = ""
        Dim N_terr As Integer
        ' Ag2 holds the surcharge factor Gamma_Q for the chosen combination. It is set once per
        ' call, before the heading. The same value is printed in the Gamma_Q header line and
        ' column and is multiplied into Sig_Qd on every line of the table.
        Dim Ag2 As Single

        ' Every case prints the same layout but takes its factors and arrays from a different set:
        Select Case NC
            ' Case 1 pairs the A1 factor set with the D1 earth-pressure and surcharge arrays and
            ' with the static result arrays. The safety factor it prints depends on
            ' Approccio_Calcolo.
            Case 1
                ' The default A1_5 is also the factor that the non-negative Tipo_Forza(3) test
                ' assigns. For that type the test therefore changes only the suffix, from empty to
                ' " Fav.", and leaves Ag2 as it was.
                Ag2 = A1_5
                ' The eight tests all run and none exits early, so if two Tipo_Forza entries held
                ' the same text, the later test would decide Ag2. If Tipo_QValle matches none of
                ' the four entries, Ag2 keeps A1_5 and st stays empty. The Gamma_Q line then shows
                ' the type with neither "Fav." nor "Sfav.". A QValle of exactly zero falls under
                ' the ">= 0" tests and is labelled " Fav.".
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then Ag2 = A1_2 : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then Ag2 = A1_4 : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then Ag2 = A1_6 : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then Ag2 = A1_8 : st = " Sfav."
                ' Negative surcharges take the even-numbered factors and non-negative ones the
                ' odd-numbered factor of the same type pair. With Tipo_QValle equal to
                ' Tipo_Forza(2), QValle = -5 gives A1_4 and " Sfav.", while QValle = 5 gives A1_3
                ' and " Fav.".
                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then Ag2 = A1_1 : st = " Fav."
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then Ag2 = A1_3 : st = " Fav."
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then Ag2 = A1_5 : st = " Fav."
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then Ag2 = A1_7 : st = " Fav."

                ' S is cleared again here. It is already empty on entry, so each call's section
                ' always starts with the combination heading and never carries text from before
                ' the Select Case.
                S = ""
                ' Format with "#" prints NC with no padding. Comb_Description must have an entry
                ' at index NC.
                S = S & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                ' The "=" and "-" rules are literal strings repeated in all seven cases. A change
                ' to their length in one case must be copied to the others, or sections from
                ' different combinations will not line up when joined.
                S = S & "================================================================================================" & vbCrLf
                S = S & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' The header factors use Format without the dot overwrite used in the table. They
                ' follow the current culture's separator and may show a comma where the table
                ' shows a dot. Gamma_G1 is always labelled with Tipo_Forza(1) and "Fav.", whatever
                ' the sign of QValle.
                S = S & "Spinta del terreno:  Gamma_G1 = " & Format(A1_1, "0.00") & " (" & Tipo_Forza(1) & " Fav.)" & vbCrLf
                ' st must still hold the " Fav." or " Sfav." suffix chosen above. The loop below
                ' reuses st as its field buffer, so this header line has to stay before the loop.
                S = S & "Spinta del sovracc.: Gamma_Q  = " & Format(Ag2, "0.00") & " (" & Tipo_QValle & st & ")" & vbCrLf
                ' f_RP is only printed here; no value in the table below is multiplied by it in
                ' this function.
                S = S & "Aliquota Res. Pass.: f_RP     = " & Format(f_Rp, "0.00") & vbCrLf
                ' The safety factor depends on Approccio_Calcolo: 1 prints R1_Rp and 2 prints
                ' R3_Rp. Any other value leaves the factor line out and changes nothing else in
                ' the section.
                If Approccio_Calcolo = 1 Then S = S & "Coeff. sicurezza:    G_RP     = " & Format(R1_Rp, "0.00") & vbCrLf
                ' The two Approccio_Calcolo tests are separate If statements, not an If/ElseIf
                ' chain. They still cannot both fire, because the value cannot be 1 and 2 at once,
                ' so at most one safety-factor line is written.
                If Approccio_Calcolo = 2 Then S = S & "Coeff. sicurezza:    G_RP     = " & Format(R3_Rp, "0.00") & vbCrLf
                ' This dashed rule closes the factor block and is always written, even when
                ' Approccio_Calcolo printed no safety-factor line above it.
                S = S & "------------------------------------------------------------------------------------------------" & vbCrLf
                ' The fields written below are 4, 9, 10, 8, 10, 12, 7, 10, 12 and 12 characters
                ' wide, 94 in all. Changing any width moves every later column, so this heading
                ' and the three unit rows would need the same change.
                S = S & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    SigP_Used" & vbCrLf
                ' Only Units 1 (t/m2), 2 (kg/m2) and 3 (kPa) print a units row; any other value
                ' leaves the table without one. The row is a label only: nothing is converted
                ' here, so the arrays must already be in the chosen units.
                If Units = 3 Then S = S & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa]       [kPa]  " & vbCrLf
                If Units = 2 Then S = S & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]     [kg/m2] " & vbCrLf
                If Units = 1 Then S = S & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2]      [t/m2]  " & vbCrLf
                ' The closing "=" rule is written whether or not a units row appeared, so the
                ' table body always starts directly after it.
                S = S & "================================================================================================" & vbCrLf
                ' Segments run from 1 to Nro_SegmA, and every per-segment array is read at the
                ' same index. When Nro_SegmA is zero or less, the section ends after the table
                ' header with no rows. Each segment prints a top line at depth y1 (arrays ending
                ' in 1, ris1), a bottom line at y2 (arrays ending in 2, ris2) and a dashed
                ' separator.
                For i = 1 To Nro_SegmA
                    ' N_terreno_SegmA is indexed by i like the other per-segment arrays, so it too
                    ' needs an entry at every index up to Nro_SegmA. A shorter array stops the
                    ' loop at this line with an index error.
                    N_terr = N_terreno_SegmA(i)
                    st = Format(i, "  ##")
                    ' Format with "  ##" gives two spaces plus the digits, so a one-digit index is
                    ' three characters long. The extra space makes it four characters, like a
                    ' two-digit index. From index 100 on the field is five characters and the
                    ' whole line shifts one place right.
                    If i < 10 Then st = " " & st
                    ' Both ends of the segment, y1 and y2, must be no greater than HwA for the
                    ' marker to appear. It overwrites only the two leading blanks of the
                    ' four-character index field: index 5 goes from "   5" to "** 5", and index 12
                    ' from "  12" to "**12".
                    If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(st, 1, 2) = "**"
                    ' The index field, with or without the "**" marker, is appended first, so
                    ' every top line of a segment begins at the left margin with the segment
                    ' number.
                    S = S & st
                    ' The "0" before the decimal point forces an integer digit, so a depth of 0.5
                    ' comes out as "0.50" rather than ".50". That keeps the separator third from
                    ' the end for the overwrite below. A negative depth keeps its minus sign, as
                    ' in "-1.25".
                    st = Format(y1_SegmA(i), "#####0.00")
                    ' The "#" placeholders do not pad, so Format returns only as many characters
                    ' as the value needs. Left-padding to 9 right-aligns the depth in its column,
                    ' so y1 = 3.5 becomes "     3.50". A value wider than 9 characters is kept
                    ' whole and pushes every later field on the line to the right.
                    If Len(st) < 9 Then st = StrDup(9 - Len(st), " ") & st
                    ' Format with a "0.00" pattern writes the current culture's decimal separator,
                    ' so under a comma locale 3.5 comes out as "3,50". With two decimals the
                    ' separator is always the third character from the end. Overwriting that
                    ' character gives "3.50" whatever the locale, so the table always uses a dot.
                    ' Every numeric field below does the same. This only works while each format
                    ' keeps exactly two decimals; with one or three decimals the overwrite would
                    ' land on a digit.
                    Mid(st, Len(st) - 2, 1) = "."
                    ' After the overwrite the depth is exactly 9 characters whenever the value
                    ' fits, which is the width the column heading assumes.
                    S = S & st
                    ' Negative pressures are printed as zero. The factored Sig_Td two fields on is
                    ' clamped from the same raw value, so a negative stress shows 0.00 in both
                    ' columns rather than the factor times a negative number. The arrays
                    ' themselves are left unchanged.
                    If Sig_effA_kp1_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_kp1_D1(i), "######0.00")
                    ' The Sig_T field is 10 wide. A value of 12.5 formats as "12.50", five
                    ' characters, so five spaces are prepended, and a clamped negative prints as "
                    ' 0.00". The Len test also keeps StrDup from getting a negative count, for
                    ' which it raises an ArgumentException.
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    ' Format always yields at least "0.00", four characters, so Len(st) - 2 is at
                    ' least 2 and the overwrite stays inside the string. On a clamped value it
                    ' turns "0,00" into "0.00" under a comma locale.
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' The same Gamma_G1 is repeated on every line, in a field 8 characters wide,
                    ' so each line can be read on its own.
                    st = Format(A1_1, "####0.00")
                    ' A factor of 1.3 formats as "1.30", four characters, so four spaces are added
                    ' to reach the 8-character Gamma_G1 field.
                    If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' Sig_Td exists only in this text, as Gamma_G1 times Sig_T: a factor of 1.30
                    ' and Sig_T of 20.00 print as 26.00. The product is rounded to two decimals by
                    ' Format alone and is not stored anywhere.
                    If Sig_effA_kp1_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(A1_1 * Sig_effA_kp1_D1(i), "######0.00")
                    ' The product is formatted from the raw array value, not from the rounded text
                    ' already printed under Sig_T. A Sig_T of 20.004 prints 20.00, yet 1.30 times
                    ' 20.004 = 26.0052 prints 26.01, so Sig_Td can differ in its last digit from
                    ' the two printed numbers multiplied.
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' The surcharge has one value per segment. The same Sig_Q and Sig_Qd therefore
                    ' appear on both the top and bottom line of a segment, whereas the earth
                    ' pressure has separate top (kp1) and bottom (kp2) arrays.
                    If Sig_qV_kp_D1(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_kp_D1(i), "########0.00")
                    ' Sig_Q gets a 12-character field, the widest numeric one on the line so far.
                    ' A value of 8.25 becomes "8.25" with eight leading spaces, which also opens
                    ' the gap after Sig_Td.
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' Ag2 is fixed for the whole combination before the loop, so every line prints
                    ' the same Gamma_Q, 7 characters wide.
                    st = Format(Ag2, "###0.00")
                    ' Three spaces turn "1.50" into the 7-character "   1.50". A factor of 10 or
                    ' more, such as "10.00", needs only two.
                    If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' Sig_Qd is Ag2 times the surcharge, so Ag2 = 1.50 and Sig_Q = 10.00 print
                    ' 15.00. The clamp tests the raw surcharge, so a negative Sig_Q shows 0.00 in
                    ' both Sig_Q and Sig_Qd. The Sig_Qd field is 10 wide, two less than Sig_Q.
                    If Sig_qV_kp_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_kp_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' Sig_eff and SigP_Used are taken ready-made from arrays indexed by
                    ' combination and segment. They are not derived from the columns to their
                    ' left, and like the other fields they print negatives as 0.00.
                    If SigmaV_Stat_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Stat_ris1(NC, i), "########0.00")
                    ' Sig_eff comes from SigmaV_Stat_ris1 at row NC, so the second dimension of
                    ' that array must reach Nro_SegmA, and its first dimension must include NC.
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' SigP_Used is read from SigmaVR_Stat_ris1 at the same NC and i. Its
                    ' 12-character field is the last one on the line, so the CRLF follows it
                    ' directly.
                    If SigmaVR_Stat_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Stat_ris1(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' CRLF ends the top line. The bottom line of the same segment starts straight
                    ' after it, with no index field.
                    S = S & vbCrLf
                    ' The second line of a segment has no index field. The bottom depth y2 is
                    ' therefore padded to 13 characters, which is the 4-character index plus the
                    ' 9-character depth column, so it sits under y1 of the first line.
                    st = Format(y2_SegmA(i), "#########0.00")
                    ' A bottom depth of 6.0 formats as "6.00" and gets nine spaces, so it ends in
                    ' the same column as y1 on the line above.
                    If Len(st) < 13 Then st = StrDup(13 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' From here the bottom line keeps the top line's column order. The earth
                    ' pressure now comes from the kp2 array and the results from the ris2 arrays,
                    ' all at depth y2.
                    If Sig_effA_kp2_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_kp2_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' Gamma_G1 is formatted again rather than reused, because st has been
                    ' overwritten by every field since the top line's copy.
                    st = Format(A1_1, "####0.00")
                    If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' The bottom Sig_Td is A1_1 times the kp2 value. With A1_1 = 1.30 and Sig_T =
                    ' 35.00 it prints 45.50, and it is again 0.00 when the raw kp2 value is
                    ' negative.
                    If Sig_effA_kp2_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(A1_1 * Sig_effA_kp2_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' The surcharge is read again from the same Sig_qV_kp_D1 entry as on the top
                    ' line, so both lines of a segment show identical Sig_Q and Sig_Qd.
                    If Sig_qV_kp_D1(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_kp_D1(i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    st = Format(Ag2, "###0.00")
                    If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If Sig_qV_kp_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_kp_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st


                    ' The bottom Sig_eff and SigP_Used come from the ris2 arrays at row NC, the
                    ' lower-end counterparts of the ris1 values on the top line.
                    If SigmaV_Stat_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Stat_ris2(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st


                    If SigmaVR_Stat_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Stat_ris2(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' The second CRLF ends the bottom line before the dashed separator is written.
                    S = S & vbCrLf
                    ' The dashed separator closes each segment, including the last. Each segment
                    ' therefore adds three lines: with Nro_SegmA = 4 the table body is twelve
                    ' lines long.
                    S = S & "------------------------------------------------------------------------------------------------" & vbCrLf
                Next i

            ' Case 2 takes the A2 factor set and the D2 earth-pressure and surcharge arrays, and
            ' it prints R2_Rp as the safety factor. NC is 2 here, so every NC-indexed read below
            ' uses row 2.
            Case 2
                ' Same selection as in case 1 but from the A2 factors. If no Tipo_Forza entry
                ' matches, the default is A2_5 and the suffix stays empty.
                Ag2 = A2_5
                ' With Tipo_QValle equal to Tipo_Forza(1), QValle = -3 picks A2_2 with " Sfav.".
                ' QValle = 3 picks A2_1, the same factor printed as Gamma_G1 further down.
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then Ag2 = A2_2 : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then Ag2 = A2_4 : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then Ag2 = A2_6 : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then Ag2 = A2_8 : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then Ag2 = A2_1 : st = " Fav."
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then Ag2 = A2_3 : st = " Fav."
                ' This assignment repeats the default A2_5, so a non-negative Tipo_Forza(3)
                ' surcharge changes only the suffix.
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then Ag2 = A2_5 : st = " Fav."
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then Ag2 = A2_7 : st = " Fav."

                ' Clearing S here makes the case 2 text independent of anything assigned before
                ' the Select Case.
                S = ""
                ' Comb_Description is read at index 2 in this case. The combination number and its
                ' description form the first line of the section.
                S = S & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                S = S & "================================================================================================" & vbCrLf
                S = S & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' The A2_1 printed here is the same factor that multiplies Sig_T into Sig_Td on
                ' every table line, so the header and the columns agree.
                S = S & "Spinta del terreno:  Gamma_G1 = " & Format(A2_1, "0.00") & " (" & Tipo_Forza(1) & " Fav.)" & vbCrLf
                ' Ag2 and st still hold the values left by the eight tests above, since nothing
                ' between those tests and this line assigns either one.
                S = S & "Spinta del sovracc.: Gamma_Q  = " & Format(Ag2, "0.00") & " (" & Tipo_QValle & st & ")" & vbCrLf
                ' f_Rp is printed with the same format in all seven cases. Its value does not
                ' depend on NC.
                S = S & "Aliquota Res. Pass.: f_RP     = " & Format(f_Rp, "0.00") & vbCrLf
                ' Unlike cases 1, 4 and 5, case 2 always prints R2_Rp, regardless of
                ' Approccio_Calcolo.
                S = S & "Coeff. sicurezza:    G_RP     = " & Format(R2_Rp, "0.00") & vbCrLf
                S = S & "------------------------------------------------------------------------------------------------" & vbCrLf
                ' The column heading and the three optional units rows are the same literal text
                ' as in case 1, so a width change there must be copied here too.
                S = S & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    SigP_Used" & vbCrLf
                If Units = 3 Then S = S & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa]       [kPa]  " & vbCrLf
                If Units = 2 Then S = S & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]     [kg/m2] " & vbCrLf
                If Units = 1 Then S = S & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2]      [t/m2]  " & vbCrLf
                S = S & "================================================================================================" & vbCrLf
                ' The loop keeps case 1's field order. The top line holds index, y1, Sig_T,
                ' Gamma_G1, Sig_Td, Sig_Q, Gamma_Q, Sig_Qd, Sig_eff and SigP_Used. The bottom line
                ' holds the same fields from y2 on, without the index.
                For i = 1 To Nro_SegmA
                    N_terr = N_terreno_SegmA(i)
                    st = Format(i, "  ##")
                    If i < 10 Then st = " " & st
                    ' The marker uses the same HwA in every case. A segment 3 from 1.00 to 2.50
                    ' with HwA = 4.00 has both ends within HwA, so its index prints as "** 3".
                    If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(st, 1, 2) = "**"
                    S = S & st
                    st = Format(y1_SegmA(i), "#####0.00")
                    If Len(st) < 9 Then st = StrDup(9 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' Case 2 reads the D2 earth-pressure arrays and multiplies them by A2_1, but
                    ' reads the same static Sig_eff and SigP_Used arrays as case 1, indexed by NC.
                    If Sig_effA_kp1_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_kp1_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' An A2_1 of 1.00 prints as "    1.00" in the 8-character Gamma_G1 field.
                    st = Format(A2_1, "####0.00")
                    If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' With A2_1 = 1.00 and Sig_effA_kp1_D2 = 18.40, Sig_Td equals Sig_T and both
                    ' print 18.40. A negative raw value prints 0.00 in both columns.
                    If Sig_effA_kp1_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(A2_1 * Sig_effA_kp1_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' The surcharge comes from Sig_qV_kp_D2, the D2 counterpart of the array that
                    ' case 1 reads.
                    If Sig_qV_kp_D2(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_kp_D2(i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' Ag2 here is the A2 factor chosen above, or A2_5 when no type matched.
                    st = Format(Ag2, "###0.00")
                    If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' Sig_Qd is Ag2 times Sig_qV_kp_D2, so 1.30 times 10.00 prints 13.00.
                    If Sig_qV_kp_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_kp_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' Row 2 of SigmaV_Stat_ris1 supplies Sig_eff, because NC is 2 in this branch.
                    If SigmaV_Stat_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Stat_ris1(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    If SigmaVR_Stat_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Stat_ris1(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    S = S & vbCrLf

                    ' The bottom line starts with y2 in the 13-character field, which lines it up
                    ' under the index and y1 above.
                    st = Format(y2_SegmA(i), "#########0.00")
                    If Len(st) < 13 Then st = StrDup(13 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' The bottom Sig_T comes from Sig_effA_kp2_D2, the lower-end counterpart of
                    ' kp1_D2.
                    If Sig_effA_kp2_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_kp2_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    st = Format(A2_1, "####0.00")
                    If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' The bottom Sig_Td again multiplies A2_1 by the raw kp2 value. It is clamped
                    ' and rounded on its own, not derived from the Sig_T text printed beside it.
                    If Sig_effA_kp2_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(A2_1 * Sig_effA_kp2_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' Sig_Q on the bottom line repeats the top line's Sig_qV_kp_D2 value.
                    If Sig_qV_kp_D2(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_kp_D2(i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    st = Format(Ag2, "###0.00")
                    If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If Sig_qV_kp_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_kp_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' Row 2 of the ris2 arrays supplies the bottom Sig_eff and SigP_Used.
                    If SigmaV_Stat_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Stat_ris2(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st


                    If SigmaVR_Stat_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Stat_ris2(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    S = S & vbCrLf
                    ' Each case 2 segment also ends with the dashed separator, giving three lines
                    ' per segment.
                    S = S & "------------------------------------------------------------------------------------------------" & vbCrLf

                Next i

            ' Case 3 uses the EQU factor set. Which earth-pressure arrays and which safety factor
            ' it prints depends on Normativa, not on Approccio_Calcolo.
            Case 3
                ' Same selection from the EQU factors. If no Tipo_Forza entry matches, the default
                ' is EQU_5 and the suffix stays empty.
                Ag2 = EQU_5
                ' The EQU tests follow the same pattern as the other static cases. A negative
                ' surcharge takes EQU_2, EQU_4, EQU_6 or EQU_8 by type, and a non-negative one
                ' takes EQU_1, EQU_3, EQU_5 or EQU_7.
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then Ag2 = EQU_2 : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then Ag2 = EQU_4 : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then Ag2 = EQU_6 : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then Ag2 = EQU_8 : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then Ag2 = EQU_1 : st = " Fav."
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then Ag2 = EQU_3 : st = " Fav."
                ' As in cases 1 and 2, this assignment equals the default, here EQU_5, so only the
                ' suffix changes.
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then Ag2 = EQU_5 : st = " Fav."
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then Ag2 = EQU_7 : st = " Fav."
                S = ""
                S = S & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                S = S & "================================================================================================" & vbCrLf
                S = S & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' Gamma_G1 in case 3 is EQU_1 under both NTC08 and NTC18; only the pressure arrays
                ' and the safety factor change with Normativa.
                S = S & "Spinta del terreno:  Gamma_G1 = " & Format(EQU_1, "0.00") & " (" & Tipo_Forza(1) & " Fav.)" & vbCrLf
                ' The Gamma_Q line is written even when Normativa matches neither string. In that
                ' case the header is complete except for the safety-factor line.
                S = S & "Spinta del sovracc.: Gamma_Q  = " & Format(Ag2, "0.00") & " (" & Tipo_QValle & st & ")" & vbCrLf
                S = S & "Aliquota Res. Pass.: f_RP     = " & Format(f_Rp, "0.00") & vbCrLf
                ' In case 3 the safety factor depends on Normativa: "NTC08" prints R2_Rp and
                ' "NTC18" prints R3_Rp. Any other value prints no factor line and, because both
                ' loops below test the same two strings, no table rows either.
                If Normativa = "NTC08" Then S = S & "Coeff. sicurezza:    G_RP     = " & Format(R2_Rp, "0.00") & vbCrLf
                If Normativa = "NTC18" Then S = S & "Coeff. sicurezza:    G_RP     = " & Format(R3_Rp, "0.00") & vbCrLf
                S = S & "------------------------------------------------------------------------------------------------" & vbCrLf
                S = S & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    SigP_Used" & vbCrLf
                If Units = 3 Then S = S & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa]       [kPa]  " & vbCrLf
                If Units = 2 Then S = S & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]     [kg/m2] " & vbCrLf
                If Units = 1 Then S = S & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2]      [t/m2]  " & vbCrLf
                S = S & "================================================================================================" & vbCrLf

                ' The NTC08 loop reads the D2 earth-pressure arrays. The NTC18 loop below is
                ' identical except that it reads the D1 arrays. At most one of the two runs, since
                ' Normativa cannot equal both strings.
                If Normativa = "NTC08" Then
                    ' In this branch the rows read Sig_effA_kp1_D2, Sig_effA_kp2_D2 and
                    ' Sig_qV_kp_D2, the same arrays as case 2. They are multiplied by EQU_1 and by
                    ' the EQU-derived Ag2 instead of the A2 factors.
                    For i = 1 To Nro_SegmA
                        N_terr = N_terreno_SegmA(i)
                        st = Format(i, "  ##")
                        If i < 10 Then st = " " & st
                        If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(st, 1, 2) = "**"
                        S = S & st
                        st = Format(y1_SegmA(i), "#####0.00")
                        If Len(st) < 9 Then st = StrDup(9 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st


                        If Sig_effA_kp1_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_kp1_D2(i), "######0.00")
                        If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        ' EQU_1 is printed as Gamma_G1 on each line and matches the value in the
                        ' header.
                        st = Format(EQU_1, "####0.00")
                        If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        ' With EQU_1 = 1.10 and Sig_T = 20.00, Sig_Td prints 22.00. A negative raw
                        ' kp1 value prints 0.00 instead.
                        If Sig_effA_kp1_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(EQU_1 * Sig_effA_kp1_D2(i), "######0.00")
                        If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        ' The surcharge comes from the D2 array, matching the earth-pressure
                        ' arrays of this branch.
                        If Sig_qV_kp_D2(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_kp_D2(i), "########0.00")
                        If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st
                        st = Format(Ag2, "###0.00")
                        If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st
                        ' Sig_Qd uses the EQU-derived Ag2, so Ag2 = 1.50 and Sig_Q = 4.00 print
                        ' 6.00.
                        If Sig_qV_kp_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_kp_D2(i), "######0.00")
                        If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        ' Row 3 of the static result arrays supplies the last two columns, since
                        ' NC is 3 here.
                        If SigmaV_Stat_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Stat_ris1(NC, i), "########0.00")
                        If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        If SigmaVR_Stat_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Stat_ris1(NC, i), "########0.00")
                        If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st
                        S = S & vbCrLf

                        ' y2 opens the bottom line in 13 characters, under the index and y1 of the
                        ' top line.
                        st = Format(y2_SegmA(i), "#########0.00")
                        If Len(st) < 13 Then st = StrDup(13 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st


                        ' The bottom Sig_T comes from Sig_effA_kp2_D2.
                        If Sig_effA_kp2_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_kp2_D2(i), "######0.00")
                        If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        st = Format(EQU_1, "####0.00")
                        If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st
                        If Sig_effA_kp2_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(EQU_1 * Sig_effA_kp2_D2(i), "######0.00")
                        If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        If Sig_qV_kp_D2(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_kp_D2(i), "########0.00")
                        If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st
                        st = Format(Ag2, "###0.00")
                        If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        If Sig_qV_kp_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_kp_D2(i), "######0.00")
                        If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        ' The bottom results come from row 3 of the ris2 arrays.
                        If SigmaV_Stat_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Stat_ris2(NC, i), "########0.00")
                        If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        If SigmaVR_Stat_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Stat_ris2(NC, i), "########0.00")
                        If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st
                        S = S & vbCrLf
                        ' The dashed separator closes each NTC08 segment.
                        S = S & "------------------------------------------------------------------------------------------------" & vbCrLf
                    Next i
                End If

                ' This test is separate from the NTC08 one and runs after it. It adds rows only
                ' when Normativa equals "NTC18", so the two branches never both write a table.
                If Normativa = "NTC18" Then
                    ' Apart from the D1 arrays, the layout, the EQU factors and the result arrays
                    ' are the same as in the NTC08 loop above.
                    For i = 1 To Nro_SegmA
                        N_terr = N_terreno_SegmA(i)
                        st = Format(i, "  ##")
                        If i < 10 Then st = " " & st
                        If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(st, 1, 2) = "**"
                        S = S & st
                        st = Format(y1_SegmA(i), "#####0.00")
                        If Len(st) < 9 Then st = StrDup(9 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        ' NTC18 reads the D1 arrays, the same ones used in case 1, still factored
                        ' by EQU_1.
                        If Sig_effA_kp1_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_kp1_D1(i), "######0.00")
                        If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        st = Format(EQU_1, "####0.00")
                        If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        If Sig_effA_kp1_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(EQU_1 * Sig_effA_kp1_D1(i), "######0.00")
                        If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        ' The surcharge follows the earth pressure into the D1 set, Sig_qV_kp_D1,
                        ' as in case 1.
                        If Sig_qV_kp_D1(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_kp_D1(i), "########0.00")
                        If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st
                        st = Format(Ag2, "###0.00")
                        If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st
                        ' Sig_Qd here is the EQU-based Ag2 times the D1 surcharge, and the Gamma_Q
                        ' column beside it shows the same Ag2.
                        If Sig_qV_kp_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_kp_D1(i), "######0.00")
                        If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        ' The static results at row NC are the same in both branches of case 3.
                        ' Only the pressure columns differ between NTC08 and NTC18.
                        If SigmaV_Stat_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Stat_ris1(NC, i), "########0.00")
                        If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        If SigmaVR_Stat_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Stat_ris1(NC, i), "########0.00")
                        If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st
                        S = S & vbCrLf

                        st = Format(y2_SegmA(i), "#########0.00")
                        If Len(st) < 13 Then st = StrDup(13 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st


                        ' The bottom Sig_T comes from Sig_effA_kp2_D1.
                        If Sig_effA_kp2_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_kp2_D1(i), "######0.00")
                        If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        st = Format(EQU_1, "####0.00")
                        If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st
                        If Sig_effA_kp2_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(EQU_1 * Sig_effA_kp2_D1(i), "######0.00")
                        If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        If Sig_qV_kp_D1(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_kp_D1(i), "########0.00")
                        If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st
                        st = Format(Ag2, "###0.00")
                        If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        If Sig_qV_kp_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_kp_D1(i), "######0.00")
                        If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st


                        ' The bottom results come from row NC of the ris2 arrays.
                        If SigmaV_Stat_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Stat_ris2(NC, i), "########0.00")
                        If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st

                        If SigmaVR_Stat_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Stat_ris2(NC, i), "########0.00")
                        If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                        Mid(st, Len(st) - 2, 1) = "."
                        S = S & st
                        S = S & vbCrLf
                        ' The dashed separator closes each NTC18 segment.
                        S = S & "------------------------------------------------------------------------------------------------" & vbCrLf

                    Next i
                End If

            ' Case 4 is the first of four seismic cases. The earth-pressure factor is CSI2(1), the
            ' surcharge factor comes from Csi2_QValle, and the last two columns come from the Sism
            ' arrays instead of the Stat arrays.
            Case 4
                ' In cases 4 to 7 every branch sets Ag2 to Csi2_QValle except one: a non-negative
                ' surcharge of type Tipo_Forza(3) gets 0. In that case Sig_Qd prints 0.00 on every
                ' line while Sig_Q still shows the unfactored surcharge. In all other branches the
                ' tests only choose the suffix.
                Ag2 = Csi2_QValle
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then Ag2 = Csi2_QValle : st = " Fav."
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then Ag2 = Csi2_QValle : st = " Fav."
                ' With Tipo_QValle equal to Tipo_Forza(3) and QValle = 0, Ag2 becomes 0. The
                ' header then prints Gamma_Q = 0.00 with " Fav.", and a Sig_Q of 12.00 prints
                ' Sig_Qd 0.00. With QValle = -1 the same type keeps Csi2_QValle and " Sfav.".
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then Ag2 = 0 : st = " Fav."
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then Ag2 = Csi2_QValle : st = " Fav."

                S = ""
                S = S & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                S = S & "================================================================================================" & vbCrLf
                S = S & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' All seismic cases print CSI2(1) as Gamma_G1 and apply it to the earth pressures
                ' on every line.
                S = S & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Fav.)" & vbCrLf
                S = S & "Spinta del sovracc.: Gamma_Q  = " & Format(Ag2, "0.00") & " (" & Tipo_QValle & st & ")" & vbCrLf
                S = S & "Aliquota Res. Pass.: f_RP     = " & Format(f_Rp, "0.00") & vbCrLf
                ' As in case 1, the factor follows Approccio_Calcolo, and values other than 1 or 2
                ' print no factor line.
                If Approccio_Calcolo = 1 Then S = S & "Coeff. sicurezza:    G_RP     = " & Format(R1_Rp, "0.00") & vbCrLf
                If Approccio_Calcolo = 2 Then S = S & "Coeff. sicurezza:    G_RP     = " & Format(R3_Rp, "0.00") & vbCrLf
                S = S & "------------------------------------------------------------------------------------------------" & vbCrLf
                S = S & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    SigP_Used" & vbCrLf
                If Units = 3 Then S = S & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa]       [kPa]  " & vbCrLf
                If Units = 2 Then S = S & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]     [kg/m2] " & vbCrLf
                If Units = 1 Then S = S & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2]      [t/m2]  " & vbCrLf
                S = S & "================================================================================================" & vbCrLf
                ' Each segment is read from the SisUp D1 arrays. The marker, depth fields and line
                ' layout are the same as in the static cases.
                For i = 1 To Nro_SegmA
                    N_terr = N_terreno_SegmA(i)
                    st = Format(i, "  ##")
                    If i < 10 Then st = " " & st
                    If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(st, 1, 2) = "**"
                    S = S & st
                    st = Format(y1_SegmA(i), "#####0.00")
                    If Len(st) < 9 Then st = StrDup(9 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' Case 4 reads the SisUp arrays with suffix D1, and the seismic Sig_eff and
                    ' SigP_Used results for NC.
                    If Sig_effA_SisUp1_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_SisUp1_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' CSI2 is read at index 1 on every line, so the array must have that index.
                    ' The header above prints the same value.
                    st = Format(CSI2(1), "####0.00")
                    If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' Sig_Td is CSI2(1) times the SisUp top value, so CSI2(1) = 1.00 and 25.00
                    ' print 25.00.
                    If Sig_effA_SisUp1_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(CSI2(1) * Sig_effA_SisUp1_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' Sig_qV_SisUp_D1 gives one surcharge per segment, which is shown on both
                    ' lines of that segment.
                    If Sig_qV_SisUp_D1(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_SisUp_D1(i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    st = Format(Ag2, "###0.00")
                    If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' With Ag2 = 0 this field is 0.00 for any non-negative surcharge, and a
                    ' negative surcharge also prints 0.00 through the clamp.
                    If Sig_qV_SisUp_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_SisUp_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' The seismic results are indexed by NC like the static ones, so each of cases
                    ' 4 to 7 prints its own row of those arrays.
                    If SigmaV_Sism_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Sism_ris1(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' SigP_Used comes from SigmaVR_Sism_ris1 at row 4, since NC is 4 here.
                    If SigmaVR_Sism_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Sism_ris1(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    S = S & vbCrLf
                    ' The bottom line begins with y2 in the 13-character field.
                    st = Format(y2_SegmA(i), "#########0.00")
                    If Len(st) < 13 Then st = StrDup(13 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' The bottom earth pressure comes from Sig_effA_SisUp2_D1.
                    If Sig_effA_SisUp2_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_SisUp2_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    st = Format(CSI2(1), "####0.00")
                    If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' The bottom Sig_Td multiplies CSI2(1) by the raw SisUp2 value and is clamped
                    ' on that raw value.
                    If Sig_effA_SisUp2_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(CSI2(1) * Sig_effA_SisUp2_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    If Sig_qV_SisUp_D1(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_SisUp_D1(i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    st = Format(Ag2, "###0.00")
                    If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If Sig_qV_SisUp_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_SisUp_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' The bottom results come from row NC of the seismic ris2 arrays.
                    If SigmaV_Sism_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Sism_ris2(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If SigmaVR_Sism_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Sism_ris2(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    S = S & vbCrLf
                    ' The dashed separator closes each case 4 segment.
                    S = S & "------------------------------------------------------------------------------------------------" & vbCrLf
                Next i

            ' Case 5 repeats case 4's factor choice and header, including the Approccio_Calcolo
            ' test for the safety factor. Only the pressure arrays differ.
            Case 5
                Ag2 = Csi2_QValle
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then Ag2 = Csi2_QValle : st = " Fav."
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then Ag2 = Csi2_QValle : st = " Fav."
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then Ag2 = 0 : st = " Fav."
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then Ag2 = Csi2_QValle : st = " Fav."

                S = ""
                S = S & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                S = S & "================================================================================================" & vbCrLf
                S = S & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' CSI2(1) is printed as Gamma_G1 here and multiplies the SisDw earth pressures in
                ' the rows below.
                S = S & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Fav.)" & vbCrLf
                S = S & "Spinta del sovracc.: Gamma_Q  = " & Format(Ag2, "0.00") & " (" & Tipo_QValle & st & ")" & vbCrLf
                S = S & "Aliquota Res. Pass.: f_RP     = " & Format(f_Rp, "0.00") & vbCrLf
                If Approccio_Calcolo = 1 Then S = S & "Coeff. sicurezza:    G_RP     = " & Format(R1_Rp, "0.00") & vbCrLf
                If Approccio_Calcolo = 2 Then S = S & "Coeff. sicurezza:    G_RP     = " & Format(R3_Rp, "0.00") & vbCrLf
                S = S & "------------------------------------------------------------------------------------------------" & vbCrLf
                S = S & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    SigP_Used" & vbCrLf
                If Units = 3 Then S = S & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa]       [kPa]  " & vbCrLf
                If Units = 2 Then S = S & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]     [kg/m2] " & vbCrLf
                If Units = 1 Then S = S & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2]      [t/m2]  " & vbCrLf
                S = S & "================================================================================================" & vbCrLf
                ' The loop reads Sig_effA_SisDw1_D1, Sig_effA_SisDw2_D1 and Sig_qV_SisDw_D1. The
                ' results come from the same Sism arrays as case 4, at row 5.
                For i = 1 To Nro_SegmA
                    N_terr = N_terreno_SegmA(i)
                    st = Format(i, "  ##")
                    If i < 10 Then st = " " & st
                    If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(st, 1, 2) = "**"
                    S = S & st
                    st = Format(y1_SegmA(i), "#####0.00")
                    If Len(st) < 9 Then st = StrDup(9 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' Case 5 has the same layout as case 4 but reads the SisDw arrays with suffix
                    ' D1.
                    If Sig_effA_SisDw1_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_SisDw1_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    st = Format(CSI2(1), "####0.00")
                    If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' With CSI2(1) = 1.00 and a SisDw top value of 30.00, Sig_Td prints 30.00.
                    If Sig_effA_SisDw1_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(CSI2(1) * Sig_effA_SisDw1_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    If Sig_qV_SisDw_D1(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_SisDw_D1(i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    st = Format(Ag2, "###0.00")
                    If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' Sig_Qd is Ag2 times Sig_qV_SisDw_D1, so Ag2 = 0.30 and 10.00 print 3.00.
                    If Sig_qV_SisDw_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_SisDw_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If SigmaV_Sism_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Sism_ris1(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If SigmaVR_Sism_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Sism_ris1(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st


                    ' CRLF ends the top line of the segment, after SigP_Used.
                    S = S & vbCrLf
                    st = Format(y2_SegmA(i), "#########0.00")
                    If Len(st) < 13 Then st = StrDup(13 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' The bottom Sig_T comes from Sig_effA_SisDw2_D1.
                    If Sig_effA_SisDw2_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_SisDw2_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    st = Format(CSI2(1), "####0.00")
                    If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If Sig_effA_SisDw2_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(CSI2(1) * Sig_effA_SisDw2_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' The bottom line repeats the segment's SisDw surcharge from the top line.
                    If Sig_qV_SisDw_D1(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_SisDw_D1(i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    st = Format(Ag2, "###0.00")
                    If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    If Sig_qV_SisDw_D1(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_SisDw_D1(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If SigmaV_Sism_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Sism_ris2(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If SigmaVR_Sism_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Sism_ris2(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    S = S & vbCrLf
                    ' The dashed separator closes each case 5 segment.
                    S = S & "------------------------------------------------------------------------------------------------" & vbCrLf
                Next i


            ' Case 6 uses the same factor choice and result arrays as cases 4 and 5, but reads the
            ' SisUp arrays with suffix D2. Its safety-factor line does not depend on
            ' Approccio_Calcolo.
            Case 6
                Ag2 = Csi2_QValle
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then Ag2 = Csi2_QValle : st = " Fav."
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then Ag2 = Csi2_QValle : st = " Fav."
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then Ag2 = 0 : st = " Fav."
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then Ag2 = Csi2_QValle : st = " Fav."

                S = ""
                S = S & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                S = S & "================================================================================================" & vbCrLf
                S = S & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                S = S & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Fav.)" & vbCrLf
                S = S & "Spinta del sovracc.: Gamma_Q  = " & Format(Ag2, "0.00") & " (" & Tipo_QValle & st & ")" & vbCrLf
                S = S & "Aliquota Res. Pass.: f_RP     = " & Format(f_Rp, "0.00") & vbCrLf
                ' Case 6 always prints R2_Rp, like cases 2 and 7, whatever Approccio_Calcolo is.
                S = S & "Coeff. sicurezza:    G_RP     = " & Format(R2_Rp, "0.00") & vbCrLf
                S = S & "------------------------------------------------------------------------------------------------" & vbCrLf
                S = S & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    SigP_Used" & vbCrLf
                If Units = 3 Then S = S & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa]       [kPa]  " & vbCrLf
                If Units = 2 Then S = S & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]     [kg/m2] " & vbCrLf
                If Units = 1 Then S = S & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2]      [t/m2]  " & vbCrLf
                S = S & "================================================================================================" & vbCrLf
                ' The same Nro_SegmA bound and HwA marker rule apply here. With Nro_SegmA = 2 the
                ' case 6 table has six lines after its header.
                For i = 1 To Nro_SegmA
                    N_terr = N_terreno_SegmA(i)
                    st = Format(i, "  ##")
                    If i < 10 Then st = " " & st
                    If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(st, 1, 2) = "**"
                    S = S & st
                    st = Format(y1_SegmA(i), "#####0.00")
                    If Len(st) < 9 Then st = StrDup(9 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' Case 6 reads the SisUp arrays with suffix D2.
                    If Sig_effA_SisUp1_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_SisUp1_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    st = Format(CSI2(1), "####0.00")
                    If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' Sig_Td is CSI2(1) times Sig_effA_SisUp1_D2, so 1.00 times 14.20 prints
                    ' 14.20.
                    If Sig_effA_SisUp1_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(CSI2(1) * Sig_effA_SisUp1_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    If Sig_qV_SisUp_D2(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_SisUp_D2(i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    st = Format(Ag2, "###0.00")
                    If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' Sig_Qd uses the Csi2_QValle-based Ag2, or prints 0.00 when Ag2 was set to 0.
                    If Sig_qV_SisUp_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_SisUp_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' The last two columns come from row 6 of the seismic result arrays, since NC
                    ' is 6 here.
                    If SigmaV_Sism_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Sism_ris1(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If SigmaVR_Sism_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Sism_ris1(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    S = S & vbCrLf
                    st = Format(y2_SegmA(i), "#########0.00")
                    If Len(st) < 13 Then st = StrDup(13 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' The bottom earth pressure comes from Sig_effA_SisUp2_D2.
                    If Sig_effA_SisUp2_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_SisUp2_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    st = Format(CSI2(1), "####0.00")
                    If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If Sig_effA_SisUp2_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(CSI2(1) * Sig_effA_SisUp2_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If Sig_qV_SisUp_D2(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_SisUp_D2(i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    st = Format(Ag2, "###0.00")
                    If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If Sig_qV_SisUp_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_SisUp_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If SigmaV_Sism_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Sism_ris2(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If SigmaVR_Sism_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Sism_ris2(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    S = S & vbCrLf
                    ' The dashed separator closes each case 6 segment.
                    S = S & "------------------------------------------------------------------------------------------------" & vbCrLf
                Next i

            ' Case 7 is case 6 with the SisDw D2 arrays in place of the SisUp ones. The factors,
            ' header and result arrays are chosen the same way.
            Case 7
                Ag2 = Csi2_QValle
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then Ag2 = Csi2_QValle : st = " Sfav."
                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then Ag2 = Csi2_QValle : st = " Fav."
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then Ag2 = Csi2_QValle : st = " Fav."
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then Ag2 = 0 : st = " Fav."
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then Ag2 = Csi2_QValle : st = " Fav."

                S = ""
                S = S & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                S = S & "================================================================================================" & vbCrLf
                S = S & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                S = S & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Fav.)" & vbCrLf
                S = S & "Spinta del sovracc.: Gamma_Q  = " & Format(Ag2, "0.00") & " (" & Tipo_QValle & st & ")" & vbCrLf
                S = S & "Aliquota Res. Pass.: f_RP     = " & Format(f_Rp, "0.00") & vbCrLf
                ' R2_Rp is printed without a test, as in case 6, so Approccio_Calcolo has no
                ' effect on this section.
                S = S & "Coeff. sicurezza:    G_RP     = " & Format(R2_Rp, "0.00") & vbCrLf
                S = S & "------------------------------------------------------------------------------------------------" & vbCrLf
                S = S & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    SigP_Used" & vbCrLf
                If Units = 3 Then S = S & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa]       [kPa]  " & vbCrLf
                If Units = 2 Then S = S & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]     [kg/m2] " & vbCrLf
                If Units = 1 Then S = S & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2]      [t/m2]  " & vbCrLf
                S = S & "================================================================================================" & vbCrLf
                ' The results come from row 7 of the Sism arrays, since NC is 7 here. As in every
                ' case, each segment writes three lines.
                For i = 1 To Nro_SegmA
                    N_terr = N_terreno_SegmA(i)
                    st = Format(i, "  ##")
                    If i < 10 Then st = " " & st
                    If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(st, 1, 2) = "**"
                    S = S & st
                    st = Format(y1_SegmA(i), "#####0.00")
                    If Len(st) < 9 Then st = StrDup(9 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' Case 7 reads the SisDw arrays with suffix D2.
                    If Sig_effA_SisDw1_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_SisDw1_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    st = Format(CSI2(1), "####0.00")
                    If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' Sig_Td is CSI2(1) times Sig_effA_SisDw1_D2, so 1.00 times 9.75 prints 9.75.
                    If Sig_effA_SisDw1_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(CSI2(1) * Sig_effA_SisDw1_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    If Sig_qV_SisDw_D2(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_SisDw_D2(i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    st = Format(Ag2, "###0.00")
                    If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' Sig_Qd comes from Ag2 and the D2 SisDw surcharge, and prints 0.00 when Ag2
                    ' is 0.
                    If Sig_qV_SisDw_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_SisDw_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If SigmaV_Sism_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Sism_ris1(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If SigmaVR_Sism_ris1(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Sism_ris1(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    S = S & vbCrLf
                    ' The bottom line opens with y2 in 13 characters.
                    st = Format(y2_SegmA(i), "#########0.00")
                    If Len(st) < 13 Then st = StrDup(13 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    ' The bottom Sig_T comes from Sig_effA_SisDw2_D2.
                    If Sig_effA_SisDw2_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Sig_effA_SisDw2_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    st = Format(CSI2(1), "####0.00")
                    If Len(st) < 8 Then st = StrDup(8 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If Sig_effA_SisDw2_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(CSI2(1) * Sig_effA_SisDw2_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    If Sig_qV_SisDw_D2(i) < 0 Then st = Format(0, "########0.00") Else st = Format(Sig_qV_SisDw_D2(i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    st = Format(Ag2, "###0.00")
                    If Len(st) < 7 Then st = StrDup(7 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st

                    If Sig_qV_SisDw_D2(i) < 0 Then st = Format(0, "######0.00") Else st = Format(Ag2 * Sig_qV_SisDw_D2(i), "######0.00")
                    If Len(st) < 10 Then st = StrDup(10 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' The bottom Sig_eff and SigP_Used come from row 7 of the seismic ris2 arrays.
                    If SigmaV_Sism_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaV_Sism_ris2(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    If SigmaVR_Sism_ris2(NC, i) < 0 Then st = Format(0, "########0.00") Else st = Format(SigmaVR_Sism_ris2(NC, i), "########0.00")
                    If Len(st) < 12 Then st = StrDup(12 - Len(st), " ") & st
                    Mid(st, Len(st) - 2, 1) = "."
                    S = S & st
                    ' This CRLF ends the bottom line after its last field, SigP_Used.
                    S = S & vbCrLf

                    ' The dashed separator closes each case 7 segment. For the last segment it is
                    ' the final line of the returned text.
                    S = S & "------------------------------------------------------------------------------------------------" & vbCrLf

                Next i
        End Select


        ' When at least one segment exists, the text ends with a dashed separator and a CRLF, so a
        ' caller can append the next section directly.
        Return S
    End Function

End Module
