Partial Module Module4_Dettagli

    ''' <summary>
    ''' Builds the pressure table for load combination NC as one block of text. NC 1 to 7 each pick
    ''' their own partial factors and pressure arrays. There is no Case Else, so any other NC
    ''' returns the empty string set below. Each segment produces two rows, one at y1 and one at y2,
    ''' followed by a dashed rule. All figures come from module-level arrays filled elsewhere, which
    ''' must already hold the results for NC and for every segment up to N_Segmenti.
    ''' </summary>
    Public Function Scrivi_PRESSIONI_Combinazioni_ka(ByVal NC As Integer) As String
        Dim I As Integer
        ' Starting from "" means an NC outside 1 to 7 returns an empty string rather than Nothing.
        Scrivi_PRESSIONI_Combinazioni_ka = ""
        ' Testo_Tipo first holds the Fav./Sfav. tag for the surcharge header line. Starting it as
        ' "" matters when Tipo_Sovra equals none of the four Tipo_Forza entries: no test then sets
        ' a tag, and the header prints Tipo_Sovra followed directly by the closing bracket.
        Dim Testo_Tipo As String = ""
        Dim NT As Integer
        ' Agg is chosen once, before any text is written, and that one value then serves the whole
        ' table. It is printed as Gamma_Q in the header, repeated in the Gamma_Q cell of both rows
        ' of every segment, and multiplies the surcharge pressure in every Sig_Qd cell.
        Dim Agg As Single
        ' Each Case builds the complete table on its own: factor selection, header, column heading
        ' and segment loop. The row-writing code sits in eight separate loops, one each in
        ' combinations 1, 2, 4, 5, 6 and 7 and two in combination 3. A change to a width, pattern
        ' or clamp must be repeated in all eight, or the tables stop matching one another and the
        ' shared heading text.
        Select Case NC
            ' Combination 1 prints the ka pressures of the D1 set. They are scaled by A1_2 for
            ' soil and by the A1_ surcharge factor chosen next, and Sig_eff is read from
            ' Sigma_Stat_ris1 and Sigma_Stat_ris2.
            Case 1
                ' A1_6 is the fallback when Tipo_Sovra equals none of Tipo_Forza(1) to
                ' Tipo_Forza(4). None of the eight tests then fires, so Agg keeps A1_6, Testo_Tipo
                ' keeps "", and every Gamma_Q cell shows A1_6.
                Agg = A1_6
                ' The eight checks are independent, so the last one that matches wins. Because the
                ' test is Sovra >= 0, a surcharge of exactly zero gets the Sfav. factor. For each
                ' Tipo_Forza entry the even-numbered A1_ factor goes with Sfav. and the
                ' odd-numbered one with Fav. If two Tipo_Forza entries held the same text, the
                ' later line would set both Agg and the tag.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Agg = A1_2 : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Agg = A1_4 : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Agg = A1_6 : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Agg = A1_8 : Testo_Tipo = " Sfav."
                ' The sign of Sovra decides which four tests can hold, and with distinct
                ' Tipo_Forza entries only one of those four matches. Example: Tipo_Sovra equal to
                ' Tipo_Forza(2) with Sovra at -5 passes only the Tipo_Forza(2) Fav. test, so Agg
                ' becomes A1_3 and the tag becomes " Fav.".
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Agg = A1_1 : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Agg = A1_3 : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Agg = A1_5 : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Agg = A1_7 : Testo_Tipo = " Fav."
                ' Clearing the result again here makes the returned table open with the title
                ' line, whatever the function result held before this point.
                Scrivi_PRESSIONI_Combinazioni_ka = ""
                ' Format with "#" prints NC without padding. Comb_Description must have an entry
                ' at index NC.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbNewLine
                ' Rules of "=" frame the title and the column heading. Rules of "-" separate the
                ' factor block from the heading and one segment from the next.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "=======================================================================================" & vbNewLine
                ' The two factor lines are written once per table. The same factors are printed
                ' again in the Gamma_G1 and Gamma_Q cells of every row.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Coefficienti parziali di combinazione delle azioni:" & vbNewLine
                ' The soil thrust factor is always printed as A1_2 with the Tipo_Forza(1) Sfav.
                ' label, whatever the sign of Sovra. Only the surcharge line depends on the
                ' selection above.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Spinta del terreno:  Gamma_G1 = " & Format(A1_2, "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbNewLine
                ' Testo_Tipo still holds the tag chosen above at this point. The loop reuses it as
                ' a cell buffer, so this header line must be appended before the loop starts.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Spinta del sovracc.: Gamma_Q  = " & Format(Agg, "0.00") & " (" & Tipo_Sovra & Testo_Tipo & ")" & vbNewLine
                ' The dashed rule ends the factor block, and the column titles follow directly
                ' beneath it.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                ' The column order in this heading must match the cell order in the loop: number,
                ' z, Sig_T, Gamma_G1, Sig_Td, Sig_Q, Gamma_Q, Sig_Qd, Sig_eff. The cell widths are
                ' 4, 9, 10, 8, 10, 12, 7, 10 and 12, which adds up to 82 characters per row.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " & vbNewLine
                ' Only the unit labels change with Units. The figures are printed as stored, with
                ' no conversion in this function. A Units value other than 1, 2 or 3 leaves the
                ' table without a unit row.
                If Units = 3 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " & vbNewLine
                If Units = 2 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" & vbNewLine
                If Units = 1 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " & vbNewLine
                ' The heading block ends with this double rule whatever Units holds. With Units
                ' outside 1 to 3, the column titles therefore sit directly above it.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "=======================================================================================" & vbNewLine
                ' Segments are numbered from 1. If N_Segmenti is below 1 the loop does not run,
                ' and only the headings are returned.
                For I = 1 To N_Segmenti
                    NT = N_terreno_Segm(I)
                    ' Format treats the two leading spaces of "  ##" as literal text and prints
                    ' only the digits that exist. Example: I = 7 gives "  7" and I = 12 gives "
                    ' 12".
                    Testo_Tipo = Format(I, "  ##")
                    ' The extra space brings one-digit numbers to the same 4 characters as
                    ' two-digit ones, so "  7" becomes "   7". From 100 upwards the cell is 5
                    ' characters, and that row shifts one column to the right.
                    If I < 10 Then Testo_Tipo = " " & Testo_Tipo
                    ' The Mid statement overwrites the first two characters in place without
                    ' changing the length, so the column stays aligned. Example: "   7" becomes
                    ' "** 7" and "  12" becomes "**12". Both ends must be at or below Hw, so a
                    ' segment with only one end above Hw gets no mark.
                    If y2_Segm(I) <= Hw And y1_Segm(I) <= Hw Then Mid(Testo_Tipo, 1, 2) = "**"
                    ' The number cell is appended before z, under the "Tratto" title of the first
                    ' column.
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' y1 is not clamped, so a negative value prints with its sign. Example: -1.25
                    ' gives "-1.25", which the padding below brings to 9 characters.
                    Testo_Tipo = Format(y1_Segm(I), "#####0.00")
                    ' The # placeholders print nothing for absent digits, so Format alone does not
                    ' give a fixed width, and the StrDup padding right-aligns the cell. Example:
                    ' 3.5 formats as "3.50" and gets five leading spaces to fill 9 characters. A
                    ' value longer than the width is not cut, so its row extends past the column
                    ' grid.
                    If Len(Testo_Tipo) < 9 Then Testo_Tipo = StrDup(9 - Len(Testo_Tipo), " ") & Testo_Tipo
                    ' Format with a "0.00" pattern writes the decimal separator of the current
                    ' culture, so on an Italian system 12.5 comes out as "12,50". Overwriting the
                    ' third character from the right turns that into "12.50", so the report shows
                    ' a dot whatever the machine's regional settings are. This only works because
                    ' every cell pattern ends in ".00", which puts exactly two digits after the
                    ' separator. The same fix follows every numeric cell below.
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Negative pressures are displayed as 0.00. Only the printed text is clamped;
                    ' the Sig_eff_ka1_D1 array itself is left unchanged.
                    If Sig_eff_ka1_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_ka1_D1(I), "######0.00")
                    ' Example: 123.456 formats as "123.46", six characters, and gets four leading
                    ' spaces to fill the 10-character Sig_T cell.
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    ' Overwriting after the padding still finds the separator, because padding
                    ' adds spaces only on the left and the two decimals stay the last characters.
                    ' The clamped "0.00" goes through the same step, so zero cells also show a
                    ' dot.
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The Gamma_G1 cell repeats A1_2 on every row. Example: 1.3 formats as "1.30"
                    ' and gets four leading spaces to fill 8 characters.
                    Testo_Tipo = Format(A1_2, "####0.00")
                    If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' When the unfactored pressure is negative, this cell prints 0.00 rather than
                    ' the factor times a negative value, which keeps Sig_Td consistent with the
                    ' clamped Sig_T beside it. Example: Sig_T 20.00 with A1_2 at 1.30 gives 26.00.
                    If Sig_eff_ka1_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(A1_2 * Sig_eff_ka1_D1(I), "######0.00")
                    ' Example: a Sig_Td of 26.00 is five characters long and gets five leading
                    ' spaces to fill the 10-character cell.
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The surcharge pressure has one value per segment. The y2 row prints this
                    ' same element again instead of reading a second-end array.
                    If Sig_q_ka_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_ka_D1(I), "########0.00")
                    ' The 12-character Sig_Q cell is wider than its neighbours, which gives the
                    ' wider gap between Sig_Td and Sig_Q in the heading. Example: 10.00 gets seven
                    ' leading spaces.
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Gamma_Q is the narrowest cell, at 7 characters. Example: 1.5 becomes "
                    ' 1.50".
                    Testo_Tipo = Format(Agg, "###0.00")
                    If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Example: Sig_Q 10.00 with Agg at 1.50 gives Sig_Qd 15.00. A negative Sig_Q
                    ' prints 0.00 in both surcharge cells.
                    If Sig_q_ka_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_ka_D1(I), "######0.00")
                    ' Example: a Sig_Qd of 15.00 gets five leading spaces to fill 10 characters.
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The effective pressure is read as stored in Sigma_Stat_ris1 for this NC and
                    ' segment. It is not recomputed from the factored columns printed beside it,
                    ' so this function does not ensure it equals Sig_Td plus Sig_Qd. Negative
                    ' values are shown as 0.00 here too.
                    If Sigma_Stat_ris1(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Stat_ris1(NC, I), "########0.00")
                    ' Example: a Sig_eff of 41.00 gets seven leading spaces to fill the last,
                    ' 12-character cell.
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y1 row ends after its ninth cell, so the y2 row starts at the left
                    ' margin.
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                    ' The second row carries no segment number. y2 is padded to 13 characters, the
                    ' combined width of the number (4) and z (9) cells of the first row, so the
                    ' remaining columns line up under the same headings. The remaining cells keep
                    ' the first row's widths: 10, 8, 10, 12, 7, 10 and 12.
                    Testo_Tipo = Format(y2_Segm(I), "#########0.00")
                    ' Example: a y2 of 7.25 formats as "7.25" and gets nine leading spaces,
                    ' filling the 13 characters that stand under the number and z columns.
                    If Len(Testo_Tipo) < 13 Then Testo_Tipo = StrDup(13 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    ' This row has no number cell, so the "**" on the y1 row is the only mark the
                    ' segment carries.
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y2 row reads the second-end arrays Sig_eff_ka2_D1 and Sigma_Stat_ris2,
                    ' while the surcharge and both factors are the same as on the y1 row.
                    If Sig_eff_ka2_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_ka2_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Gamma_G1 is printed again on the y2 row, with the same 8-character width and
                    ' the same A1_2 value as on the y1 row.
                    Testo_Tipo = Format(A1_2, "####0.00")
                    If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Example: Sig_eff_ka2_D1 of 30.00 with A1_2 at 1.30 gives 39.00. A negative
                    ' value prints 0.00 both here and in the Sig_T cell before it, because both
                    ' cells test the same element.
                    If Sig_eff_ka2_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(A1_2 * Sig_eff_ka2_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    If Sig_q_ka_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_ka_D1(I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The Gamma_Q cell repeats Agg, so both rows of every segment show the factor
                    ' printed in the header.
                    Testo_Tipo = Format(Agg, "###0.00")
                    If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sig_Qd on the y2 row uses the same Agg and the same Sig_q_ka_D1 element as
                    ' the y1 row, so both rows show the same figure.
                    If Sig_q_ka_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_ka_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The first index of Sigma_Stat_ris2 is NC, so the y2 effective pressure
                    ' printed here is the one stored for this combination. Combination 1 reads its
                    ' entries at first index 1.
                    If Sigma_Stat_ris2(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Stat_ris2(NC, I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The second row ends here, and the dashed rule written next completes the
                    ' segment block.
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                    ' The dashed rule closes each segment's pair of rows.
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                Next I
            ' Combination 2 prints the ka pressures of the D2 set, with A2_2 as the soil factor.
            Case 2
                ' Combination 2 follows the same selection rules as combination 1, using the A2_
                ' factors. A2_6 is the default, equal to the Tipo_Forza(3) Sfav. choice, and a
                ' zero surcharge again counts as Sfav.
                Agg = A2_6
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Agg = A2_2 : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Agg = A2_4 : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Agg = A2_6 : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Agg = A2_8 : Testo_Tipo = " Sfav."
                ' As in combination 1, for each Tipo_Forza entry the odd-numbered A2_ factor goes
                ' with a negative surcharge and the even-numbered one with a zero or positive
                ' surcharge. Example: Tipo_Forza(1) with Sovra at -2 gives Agg = A2_1 and the tag
                ' " Fav.".
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Agg = A2_1 : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Agg = A2_3 : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Agg = A2_5 : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Agg = A2_7 : Testo_Tipo = " Fav."
                ' The result is cleared again so that the combination 2 table opens with its own
                ' title line.
                Scrivi_PRESSIONI_Combinazioni_ka = ""
                ' The title prints NC as a bare number, "2" here, followed by Comb_Description(2).
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "=======================================================================================" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Coefficienti parziali di combinazione delle azioni:" & vbNewLine
                ' The soil factor for combination 2 is A2_2, again labelled Tipo_Forza(1) Sfav.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Spinta del terreno:  Gamma_G1 = " & Format(A2_2, "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbNewLine
                ' The surcharge line shows the A2_ factor and tag picked by the tests above, or
                ' A2_6 with no tag when no Tipo_Forza entry matches.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Spinta del sovracc.: Gamma_Q  = " & Format(Agg, "0.00") & " (" & Tipo_Sovra & Testo_Tipo & ")" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                ' The column heading text is identical in all seven combinations; only the numbers
                ' beneath it change.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " & vbNewLine
                If Units = 3 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " & vbNewLine
                If Units = 2 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" & vbNewLine
                If Units = 1 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " & vbNewLine
                ' As in combination 1, the double rule closes the heading before the first segment
                ' row.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "=======================================================================================" & vbNewLine
                ' The row layout is the same as in combination 1. The differences are the D2
                ' pressure arrays and the factors A2_2 and Agg.
                For I = 1 To N_Segmenti
                    NT = N_terreno_Segm(I)
                    Testo_Tipo = Format(I, "  ##")
                    If I < 10 Then Testo_Tipo = " " & Testo_Tipo
                    ' The "**" test looks only at y1_Segm, y2_Segm and Hw, so a segment gets the
                    ' same mark in every combination.
                    If y2_Segm(I) <= Hw And y1_Segm(I) <= Hw Then Mid(Testo_Tipo, 1, 2) = "**"
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Testo_Tipo = Format(y1_Segm(I), "#####0.00")
                    If Len(Testo_Tipo) < 9 Then Testo_Tipo = StrDup(9 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sig_T here reads Sig_eff_ka1_D2, the first-end soil pressure of the D2 set,
                    ' clamped at zero for display.
                    If Sig_eff_ka1_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_ka1_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The Gamma_G1 cell shows A2_2, the same soil factor written in the
                    ' combination 2 header.
                    Testo_Tipo = Format(A2_2, "####0.00")
                    If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Example: Sig_eff_ka1_D2 of 18.40 with A2_2 at 1.00 gives a Sig_Td of 18.40.
                    If Sig_eff_ka1_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(A2_2 * Sig_eff_ka1_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The surcharge pressure comes from Sig_q_ka_D2, one value per segment that
                    ' serves both rows.
                    If Sig_q_ka_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_ka_D2(I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Testo_Tipo = Format(Agg, "###0.00")
                    If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Agg here is the A2_ factor selected at the top of combination 2. Example:
                    ' Sig_Q 8.00 with Agg 1.30 gives 10.40.
                    If Sig_q_ka_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_ka_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Combination 2 still reads Sigma_Stat_ris1, at first index 2, so the value
                    ' shown is the one stored for this NC.
                    If Sigma_Stat_ris1(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Stat_ris1(NC, I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                    ' The y2 cell again spans the 13 characters of the number and z columns.
                    Testo_Tipo = Format(y2_Segm(I), "#########0.00")
                    If Len(Testo_Tipo) < 13 Then Testo_Tipo = StrDup(13 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y2 row switches to Sig_eff_ka2_D2 and Sigma_Stat_ris2 but repeats
                    ' Sig_q_ka_D2 from the y1 row.
                    If Sig_eff_ka2_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_ka2_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' A2_2 is printed again so that the y2 row carries its own soil factor cell.
                    Testo_Tipo = Format(A2_2, "####0.00")
                    If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Example: Sig_eff_ka2_D2 of 25.00 with A2_2 at 1.00 gives a Sig_Td of 25.00.
                    If Sig_eff_ka2_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(A2_2 * Sig_eff_ka2_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The same Sig_q_ka_D2 element as on the y1 row is printed again.
                    If Sig_q_ka_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_ka_D2(I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Agg is repeated unchanged on the y2 row.
                    Testo_Tipo = Format(Agg, "###0.00")
                    If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sig_Qd at y2 equals Sig_Qd at y1, since both come from Agg and the same
                    ' Sig_q_ka_D2 element.
                    If Sig_q_ka_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_ka_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sigma_Stat_ris2 at first index 2 supplies the y2 effective pressure for
                    ' combination 2.
                    If Sigma_Stat_ris2(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Stat_ris2(NC, I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                    ' The dashed rule closes the segment block, as it does in every combination.
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                Next I
            ' Combination 3 uses the EQU_ factors, and which set of pressure arrays it prints
            ' depends on Normativa.
            Case 3
                ' Combination 3 takes its factors from the EQU_ set, with EQU_6 as the no-match
                ' default. Which pressure arrays it lists depends on Normativa further down.
                Agg = EQU_6
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Agg = EQU_2 : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Agg = EQU_4 : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Agg = EQU_6 : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Agg = EQU_8 : Testo_Tipo = " Sfav."
                ' The EQU_ factors follow the same pattern as A1_ and A2_: odd-numbered ones for a
                ' negative surcharge, even-numbered ones for zero or positive. Example:
                ' Tipo_Forza(4) with Sovra at -1 gives Agg = EQU_7.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Agg = EQU_1 : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Agg = EQU_3 : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Agg = EQU_5 : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Agg = EQU_7 : Testo_Tipo = " Fav."
                ' The result is cleared again before the combination 3 title line.
                Scrivi_PRESSIONI_Combinazioni_ka = ""
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "=======================================================================================" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Coefficienti parziali di combinazione delle azioni:" & vbNewLine
                ' The soil factor printed for combination 3 is EQU_2 under either Normativa value.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Spinta del terreno:  Gamma_G1 = " & Format(EQU_2, "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbNewLine
                ' Agg and Testo_Tipo here come from the EQU_ tests. The header is written before
                ' Normativa is checked, so it appears under any Normativa value.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Spinta del sovracc.: Gamma_Q  = " & Format(Agg, "0.00") & " (" & Tipo_Sovra & Testo_Tipo & ")" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " & vbNewLine
                If Units = 3 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " & vbNewLine
                If Units = 2 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" & vbNewLine
                If Units = 1 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " & vbNewLine
                ' The heading is complete at this point. If Normativa is neither "NTC08" nor
                ' "NTC18", this rule is the last line returned.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "=======================================================================================" & vbNewLine

                ' Under NTC08 the rows list the D2 pressure arrays, each multiplied by EQU_2 for
                ' the soil and by Agg for the surcharge.
                If Normativa = "NTC08" Then
                    ' The NTC08 and NTC18 tests are separate If blocks, not ElseIf. Only one of
                    ' them runs, because Normativa cannot equal both strings.
                    For I = 1 To N_Segmenti
                        NT = N_terreno_Segm(I)
                        Testo_Tipo = Format(I, "  ##")
                        If I < 10 Then Testo_Tipo = " " & Testo_Tipo
                        ' The segment number and the "**" mark follow the same rules as in the
                        ' other combinations.
                        If y2_Segm(I) <= Hw And y1_Segm(I) <= Hw Then Mid(Testo_Tipo, 1, 2) = "**"
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        Testo_Tipo = Format(y1_Segm(I), "#####0.00")
                        If Len(Testo_Tipo) < 9 Then Testo_Tipo = StrDup(9 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Under NTC08, Sig_T reads the same Sig_eff_ka1_D2 array as combination 2.
                        ' Only the soil factor differs: EQU_2 instead of A2_2.
                        If Sig_eff_ka1_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_ka1_D2(I), "######0.00")
                        If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' EQU_2 appears in the Gamma_G1 cell of every row, matching the value in
                        ' the header.
                        Testo_Tipo = Format(EQU_2, "####0.00")
                        If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Example: Sig_eff_ka1_D2 of 18.40 with EQU_2 at 1.10 gives a Sig_Td of
                        ' 20.24.
                        If Sig_eff_ka1_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(EQU_2 * Sig_eff_ka1_D2(I), "######0.00")
                        If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' The surcharge pressure comes from Sig_q_ka_D2, the same array
                        ' combination 2 reads.
                        If Sig_q_ka_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_ka_D2(I), "########0.00")
                        If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        Testo_Tipo = Format(Agg, "###0.00")
                        If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Agg here is the EQU_ factor. Example: Sig_Q 8.00 with Agg at 1.50 gives
                        ' a Sig_Qd of 12.00.
                        If Sig_q_ka_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_ka_D2(I), "######0.00")
                        If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Sigma_Stat_ris1 at first index 3 supplies Sig_eff. The NTC18 block reads
                        ' the same entry, so this column does not change with Normativa.
                        If Sigma_Stat_ris1(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Stat_ris1(NC, I), "########0.00")
                        If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                        ' The y2 row starts with the 13-character y2 cell, as in the other
                        ' combinations.
                        Testo_Tipo = Format(y2_Segm(I), "#########0.00")
                        If Len(Testo_Tipo) < 13 Then Testo_Tipo = StrDup(13 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Under NTC08, the y2 soil pressure comes from Sig_eff_ka2_D2.
                        If Sig_eff_ka2_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_ka2_D2(I), "######0.00")
                        If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        Testo_Tipo = Format(EQU_2, "####0.00")
                        If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Example: Sig_eff_ka2_D2 of -0.50 prints 0.00 in both Sig_T and Sig_Td,
                        ' because both cells test the same element.
                        If Sig_eff_ka2_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(EQU_2 * Sig_eff_ka2_D2(I), "######0.00")
                        If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' The y2 row repeats the Sig_q_ka_D2 element from the y1 row.
                        If Sig_q_ka_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_ka_D2(I), "########0.00")
                        If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        Testo_Tipo = Format(Agg, "###0.00")
                        If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Sig_Qd at y2 equals the y1 value, since both come from Agg and the same
                        ' element.
                        If Sig_q_ka_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_ka_D2(I), "######0.00")
                        If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Sigma_Stat_ris2 at first index 3 supplies the y2 effective pressure.
                        If Sigma_Stat_ris2(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Stat_ris2(NC, I), "########0.00")
                        If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                        ' The dashed rule closes each NTC08 segment block.
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                    Next I
                End If
                ' Under NTC18 the EQU_ factors are applied to the D1 arrays, while under NTC08
                ' above they are applied to D2. Normativa is compared as exact text. Any other
                ' value matches neither block, and combination 3 then returns its headings with no
                ' segment rows.
                If Normativa = "NTC18" Then
                    ' The cells follow the layout of combination 1, with EQU_2 as the soil factor.
                    For I = 1 To N_Segmenti
                        NT = N_terreno_Segm(I)
                        ' Under NTC18, the number cell uses the same "  ##" pattern and
                        ' single-digit padding.
                        Testo_Tipo = Format(I, "  ##")
                        If I < 10 Then Testo_Tipo = " " & Testo_Tipo
                        ' The "**" mark follows the same Hw test as everywhere else.
                        If y2_Segm(I) <= Hw And y1_Segm(I) <= Hw Then Mid(Testo_Tipo, 1, 2) = "**"
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        Testo_Tipo = Format(y1_Segm(I), "#####0.00")
                        If Len(Testo_Tipo) < 9 Then Testo_Tipo = StrDup(9 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Under NTC18, Sig_T reads Sig_eff_ka1_D1, the same D1 array that
                        ' combination 1 uses.
                        If Sig_eff_ka1_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_ka1_D1(I), "######0.00")
                        If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' The Gamma_G1 cell still shows EQU_2. This NTC18 table therefore differs
                        ' from combination 1 in its factors, not in its soil and surcharge arrays.
                        Testo_Tipo = Format(EQU_2, "####0.00")
                        If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Example: Sig_eff_ka1_D1 of 20.00 with EQU_2 at 1.10 gives a Sig_Td of
                        ' 22.00.
                        If Sig_eff_ka1_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(EQU_2 * Sig_eff_ka1_D1(I), "######0.00")
                        If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Under NTC18, the surcharge pressure comes from Sig_q_ka_D1.
                        If Sig_q_ka_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_ka_D1(I), "########0.00")
                        If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        Testo_Tipo = Format(Agg, "###0.00")
                        If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Example: Sig_Q 6.00 with Agg at 1.50 gives a Sig_Qd of 9.00.
                        If Sig_q_ka_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_ka_D1(I), "######0.00")
                        If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Sig_eff still comes from Sigma_Stat_ris1 at first index 3, the same
                        ' source as under NTC08.
                        If Sigma_Stat_ris1(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Stat_ris1(NC, I), "########0.00")
                        If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                        ' The y2 value fills 13 characters, lining up the remaining cells under
                        ' their headings.
                        Testo_Tipo = Format(y2_Segm(I), "#########0.00")
                        If Len(Testo_Tipo) < 13 Then Testo_Tipo = StrDup(13 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Under NTC18, the y2 soil pressure comes from Sig_eff_ka2_D1.
                        If Sig_eff_ka2_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_ka2_D1(I), "######0.00")
                        If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        Testo_Tipo = Format(EQU_2, "####0.00")
                        If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Example: Sig_eff_ka2_D1 of 30.00 with EQU_2 at 1.10 gives a Sig_Td of
                        ' 33.00.
                        If Sig_eff_ka2_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(EQU_2 * Sig_eff_ka2_D1(I), "######0.00")
                        If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' The y2 row repeats the Sig_q_ka_D1 element from the y1 row.
                        If Sig_q_ka_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_ka_D1(I), "########0.00")
                        If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        Testo_Tipo = Format(Agg, "###0.00")
                        If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' The y2 Sig_Qd uses the same Agg and the same element as the y1 row, so
                        ' the two match.
                        If Sig_q_ka_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_ka_D1(I), "######0.00")
                        If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        ' Sigma_Stat_ris2 at first index 3 supplies the y2 effective pressure
                        ' under NTC18 as well.
                        If Sigma_Stat_ris2(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Stat_ris2(NC, I), "########0.00")
                        If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                        Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                        ' The dashed rule closes each NTC18 segment block.
                        Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                    Next I
                End If

            ' Combinations 4 to 7 print CSI2(1) as the soil factor and Csi2_Sovra, or 0, as the
            ' surcharge factor. They read the effective pressure from Sigma_Sism_ris1 and
            ' Sigma_Sism_ris2.
            Case 4
                ' In combinations 4 to 7 the surcharge factor is Csi2_Sovra for every type and
                ' sign but one. A negative surcharge of type Tipo_Forza(3) gets 0, so its Sig_Qd
                ' cells print 0.00 whatever Sig_Q holds: Sig_Q 10.00 gives Sig_Qd 0.00. The other
                ' branches give the same factor and differ only in the Fav./Sfav. tag they leave
                ' for the header.
                Agg = Csi2_Sovra
                ' When no Tipo_Forza entry matches Tipo_Sovra, Agg keeps Csi2_Sovra and the tag
                ' stays empty, as in the static combinations.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Fav."
                ' Only this type and sign pair changes the factor. A surcharge of exactly zero of
                ' this type still takes Csi2_Sovra, because zero falls under the Sovra >= 0
                ' branches.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Agg = 0 : Testo_Tipo = " Fav."
                ' With distinct Tipo_Forza entries, this test and the Tipo_Forza(3) Fav. test
                ' cannot both match. An Agg of 0 set by that test therefore reaches the header and
                ' every row.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Fav."

                ' The result is cleared before the combination 4 title line.
                Scrivi_PRESSIONI_Combinazioni_ka = ""
                ' The title uses Comb_Description at index 4.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "=======================================================================================" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Coefficienti parziali di combinazione delle azioni:" & vbNewLine
                ' In the seismic combinations the soil factor is CSI2(1), still labelled
                ' Tipo_Forza(1) Sfav.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbNewLine
                ' With Agg at 0, this line reads "Gamma_Q  = 0.00" followed by Tipo_Sovra and "
                ' Fav.".
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Spinta del sovracc.: Gamma_Q  = " & Format(Agg, "0.00") & " (" & Tipo_Sovra & Testo_Tipo & ")" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " & vbNewLine
                If Units = 3 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " & vbNewLine
                If Units = 2 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" & vbNewLine
                If Units = 1 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " & vbNewLine
                ' The double rule ends the heading, as in the static combinations.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "=======================================================================================" & vbNewLine
                ' Combination 4 lists the SisUp pressures of the D1 set. Both the soil and
                ' surcharge columns use SisUp arrays.
                For I = 1 To N_Segmenti
                    NT = N_terreno_Segm(I)
                    Testo_Tipo = Format(I, "  ##")
                    If I < 10 Then Testo_Tipo = " " & Testo_Tipo
                    ' The "**" mark uses the same Hw test, independent of the seismic arrays.
                    If y2_Segm(I) <= Hw And y1_Segm(I) <= Hw Then Mid(Testo_Tipo, 1, 2) = "**"
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Testo_Tipo = Format(y1_Segm(I), "#####0.00")
                    If Len(Testo_Tipo) < 9 Then Testo_Tipo = StrDup(9 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sig_T reads Sig_eff_SisUp1_D1, clamped at zero for display.
                    If Sig_eff_SisUp1_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_SisUp1_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The Gamma_G1 cell prints CSI2(1), so CSI2 must have an element at index 1.
                    ' Example: 1.00 becomes "    1.00".
                    Testo_Tipo = Format(CSI2(1), "####0.00")
                    If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Example: Sig_eff_SisUp1_D1 of 22.00 with CSI2(1) at 1.00 gives a Sig_Td of
                    ' 22.00.
                    If Sig_eff_SisUp1_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(CSI2(1) * Sig_eff_SisUp1_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The surcharge pressure comes from Sig_q_SisUp_D1.
                    If Sig_q_SisUp_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_SisUp_D1(I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' With Agg at 0, this cell prints "   0.00".
                    Testo_Tipo = Format(Agg, "###0.00")
                    If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Example: Agg at 0.30 with Sig_Q 10.00 gives 3.00. With Agg at 0, this cell
                    ' is 0.00 whatever Sig_Q holds.
                    If Sig_q_SisUp_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_SisUp_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' For combinations 4 to 7 the effective pressure comes from Sigma_Sism_ris1
                    ' rather than Sigma_Stat_ris1, again indexed by NC and segment.
                    If Sigma_Sism_ris1(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Sism_ris1(NC, I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                    ' The y2 row starts with the 13-character y2 cell.
                    Testo_Tipo = Format(y2_Segm(I), "#########0.00")
                    If Len(Testo_Tipo) < 13 Then Testo_Tipo = StrDup(13 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y2 row switches the soil pressure to Sig_eff_SisUp2_D1. The surcharge
                    ' stays Sig_q_SisUp_D1, one value per segment as in the static combinations.
                    If Sig_eff_SisUp2_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_SisUp2_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' CSI2(1) is printed again on the y2 row.
                    Testo_Tipo = Format(CSI2(1), "####0.00")
                    If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Example: Sig_eff_SisUp2_D1 of 27.50 with CSI2(1) at 1.00 gives a Sig_Td of
                    ' 27.50.
                    If Sig_eff_SisUp2_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(CSI2(1) * Sig_eff_SisUp2_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    If Sig_q_SisUp_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_SisUp_D1(I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y2 Gamma_Q cell repeats Agg, including a 0 chosen for a negative
                    ' Tipo_Forza(3) surcharge.
                    Testo_Tipo = Format(Agg, "###0.00")
                    If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y2 Sig_Qd matches the y1 value, since both use Agg and the same
                    ' Sig_q_SisUp_D1 element.
                    If Sig_q_SisUp_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_SisUp_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sigma_Sism_ris2 holds the effective pressure at y2 for this NC.
                    If Sigma_Sism_ris2(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Sism_ris2(NC, I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                    ' The dashed rule closes each combination 4 segment block.
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                Next I
            ' Combination 5 differs from combination 4 only in the pressure arrays it reads. Its
            ' effective pressures come from Sigma_Sism_ris1 and Sigma_Sism_ris2 at first index 5.
            Case 5
                ' Combination 5 uses the same factor rules as combination 4, including 0 for a
                ' negative Tipo_Forza(3) surcharge.
                Agg = Csi2_Sovra
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Fav."
                ' Assigning 0.0 has the same effect as the 0 in combination 4: Gamma_Q prints
                ' 0.00, and so does every Sig_Qd cell.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Agg = 0.0 : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Fav."

                ' The result is cleared before the combination 5 title line.
                Scrivi_PRESSIONI_Combinazioni_ka = ""
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "=======================================================================================" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Coefficienti parziali di combinazione delle azioni:" & vbNewLine
                ' The soil factor in the header is CSI2(1), the same as in combination 4.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbNewLine
                ' The surcharge line shows Csi2_Sovra or 0 with the tag set by the tests above.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Spinta del sovracc.: Gamma_Q  = " & Format(Agg, "0.00") & " (" & Tipo_Sovra & Testo_Tipo & ")" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " & vbNewLine
                If Units = 3 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " & vbNewLine
                If Units = 2 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" & vbNewLine
                If Units = 1 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "=======================================================================================" & vbNewLine
                ' Combination 5 lists the SisDw pressures of the D1 set.
                For I = 1 To N_Segmenti
                    NT = N_terreno_Segm(I)
                    Testo_Tipo = Format(I, "  ##")
                    If I < 10 Then Testo_Tipo = " " & Testo_Tipo
                    ' The "**" test is the same as in every combination.
                    If y2_Segm(I) <= Hw And y1_Segm(I) <= Hw Then Mid(Testo_Tipo, 1, 2) = "**"
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Testo_Tipo = Format(y1_Segm(I), "#####0.00")
                    If Len(Testo_Tipo) < 9 Then Testo_Tipo = StrDup(9 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sig_T reads Sig_eff_SisDw1_D1 here, in place of the SisUp array of
                    ' combination 4.
                    If Sig_eff_SisDw1_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_SisDw1_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' CSI2(1) fills the 8-character Gamma_G1 cell.
                    Testo_Tipo = Format(CSI2(1), "####0.00")
                    If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Example: Sig_eff_SisDw1_D1 of 19.00 with CSI2(1) at 1.00 gives a Sig_Td of
                    ' 19.00.
                    If Sig_eff_SisDw1_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(CSI2(1) * Sig_eff_SisDw1_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The surcharge pressure comes from Sig_q_SisDw_D1.
                    If Sig_q_SisDw_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_SisDw_D1(I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Agg is printed in the 7-character Gamma_Q cell.
                    Testo_Tipo = Format(Agg, "###0.00")
                    If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Example: Sig_Q 5.00 with Agg at 0.20 gives 1.00. A negative Sig_Q prints
                    ' 0.00.
                    If Sig_q_SisDw_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_SisDw_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sigma_Sism_ris1 at first index 5 supplies the effective pressure at y1.
                    If Sigma_Sism_ris1(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Sism_ris1(NC, I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                    ' The y2 value is right-aligned in 13 characters.
                    Testo_Tipo = Format(y2_Segm(I), "#########0.00")
                    If Len(Testo_Tipo) < 13 Then Testo_Tipo = StrDup(13 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y2 soil pressure comes from Sig_eff_SisDw2_D1.
                    If Sig_eff_SisDw2_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_SisDw2_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' CSI2(1) is repeated on the y2 row.
                    Testo_Tipo = Format(CSI2(1), "####0.00")
                    If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' A negative Sig_eff_SisDw2_D1 prints 0.00 here and in the Sig_T cell before
                    ' it.
                    If Sig_eff_SisDw2_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(CSI2(1) * Sig_eff_SisDw2_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y2 row repeats the Sig_q_SisDw_D1 element from the y1 row.
                    If Sig_q_SisDw_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_SisDw_D1(I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Testo_Tipo = Format(Agg, "###0.00")
                    If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y2 Sig_Qd equals the y1 value, from the same Agg and element.
                    If Sig_q_SisDw_D1(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_SisDw_D1(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sigma_Sism_ris2 at first index 5 supplies the y2 effective pressure.
                    If Sigma_Sism_ris2(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Sism_ris2(NC, I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                    ' The dashed rule closes each combination 5 segment block.
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                Next I
            ' Combination 6 reads the SisUp arrays of the D2 set, and its effective pressures at
            ' first index 6.
            Case 6
                ' Combination 6 uses the same factor rules as combination 4.
                Agg = Csi2_Sovra
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Fav."
                ' A negative Tipo_Forza(3) surcharge again sets Agg to 0 in combination 6.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Agg = 0 : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Fav."

                ' The result is cleared before the combination 6 title line.
                Scrivi_PRESSIONI_Combinazioni_ka = ""
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "=======================================================================================" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Coefficienti parziali di combinazione delle azioni:" & vbNewLine
                ' CSI2(1) is the soil factor in the header here too.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbNewLine
                ' The surcharge line prints Agg and the tag chosen by the tests above.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Spinta del sovracc.: Gamma_Q  = " & Format(Agg, "0.00") & " (" & Tipo_Sovra & Testo_Tipo & ")" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " & vbNewLine
                If Units = 3 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " & vbNewLine
                If Units = 2 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" & vbNewLine
                If Units = 1 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "=======================================================================================" & vbNewLine
                ' Combination 6 lists the SisUp pressures of the D2 set.
                For I = 1 To N_Segmenti
                    NT = N_terreno_Segm(I)
                    Testo_Tipo = Format(I, "  ##")
                    If I < 10 Then Testo_Tipo = " " & Testo_Tipo
                    ' Segments with both ends at or below Hw are marked "**", as in the other
                    ' tables.
                    If y2_Segm(I) <= Hw And y1_Segm(I) <= Hw Then Mid(Testo_Tipo, 1, 2) = "**"
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Testo_Tipo = Format(y1_Segm(I), "#####0.00")
                    If Len(Testo_Tipo) < 9 Then Testo_Tipo = StrDup(9 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sig_T reads Sig_eff_SisUp1_D2, the D2 counterpart of the array used in
                    ' combination 4.
                    If Sig_eff_SisUp1_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_SisUp1_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' CSI2(1) fills the Gamma_G1 cell on the y1 row.
                    Testo_Tipo = Format(CSI2(1), "####0.00")
                    If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Example: Sig_eff_SisUp1_D2 of 21.00 with CSI2(1) at 1.00 gives a Sig_Td of
                    ' 21.00.
                    If Sig_eff_SisUp1_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(CSI2(1) * Sig_eff_SisUp1_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The surcharge pressure comes from Sig_q_SisUp_D2.
                    If Sig_q_SisUp_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_SisUp_D2(I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Agg fills the Gamma_Q cell; 0 prints as "   0.00".
                    Testo_Tipo = Format(Agg, "###0.00")
                    If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Example: Sig_Q 12.00 with Agg at 0.50 gives 6.00.
                    If Sig_q_SisUp_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_SisUp_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sigma_Sism_ris1 at first index 6 supplies Sig_eff at y1.
                    If Sigma_Sism_ris1(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Sism_ris1(NC, I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                    ' The y2 cell spans the number and z columns, 13 characters in all.
                    Testo_Tipo = Format(y2_Segm(I), "#########0.00")
                    If Len(Testo_Tipo) < 13 Then Testo_Tipo = StrDup(13 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y2 soil pressure comes from Sig_eff_SisUp2_D2.
                    If Sig_eff_SisUp2_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_SisUp2_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' CSI2(1) is printed again for the y2 row.
                    Testo_Tipo = Format(CSI2(1), "####0.00")
                    If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Example: Sig_eff_SisUp2_D2 of 24.00 with CSI2(1) at 1.00 gives a Sig_Td of
                    ' 24.00.
                    If Sig_eff_SisUp2_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(CSI2(1) * Sig_eff_SisUp2_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y2 row repeats the Sig_q_SisUp_D2 element from the y1 row.
                    If Sig_q_SisUp_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_SisUp_D2(I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Testo_Tipo = Format(Agg, "###0.00")
                    If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y2 Sig_Qd matches the y1 value, since both use Agg and the same element.
                    If Sig_q_SisUp_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_SisUp_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sigma_Sism_ris2 at first index 6 supplies the y2 effective pressure.
                    If Sigma_Sism_ris2(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Sism_ris2(NC, I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                    ' The dashed rule closes each combination 6 segment block.
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                Next I
            ' Combination 7 reads the SisDw arrays of the D2 set, and its effective pressures at
            ' first index 7.
            Case 7
                ' Combination 7 uses the same factor rules as combination 4.
                Agg = Csi2_Sovra
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Sfav."
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Fav."
                ' As in combinations 4 to 6, only a negative surcharge of type Tipo_Forza(3) sets
                ' Agg to 0.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Agg = 0.0 : Testo_Tipo = " Fav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Agg = Csi2_Sovra : Testo_Tipo = " Fav."

                ' The result is cleared before the combination 7 title line.
                Scrivi_PRESSIONI_Combinazioni_ka = ""
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "=======================================================================================" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Coefficienti parziali di combinazione delle azioni:" & vbNewLine
                ' CSI2(1) is again the soil factor in the header.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbNewLine
                ' The surcharge line shows Csi2_Sovra or 0 with the chosen tag.
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Spinta del sovracc.: Gamma_Q  = " & Format(Agg, "0.00") & " (" & Tipo_Sovra & Testo_Tipo & ")" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " & vbNewLine
                If Units = 3 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " & vbNewLine
                If Units = 2 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" & vbNewLine
                If Units = 1 Then Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " & vbNewLine
                Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "=======================================================================================" & vbNewLine
                ' Combination 7 lists the SisDw pressures of the D2 set, with the effective
                ' pressure from Sigma_Sism_ris1 and Sigma_Sism_ris2.
                For I = 1 To N_Segmenti
                    NT = N_terreno_Segm(I)
                    Testo_Tipo = Format(I, "  ##")
                    If I < 10 Then Testo_Tipo = " " & Testo_Tipo
                    ' The "**" mark depends only on y1_Segm, y2_Segm and Hw.
                    If y2_Segm(I) <= Hw And y1_Segm(I) <= Hw Then Mid(Testo_Tipo, 1, 2) = "**"
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Testo_Tipo = Format(y1_Segm(I), "#####0.00")
                    If Len(Testo_Tipo) < 9 Then Testo_Tipo = StrDup(9 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sig_T reads Sig_eff_SisDw1_D2, clamped at zero for display.
                    If Sig_eff_SisDw1_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_SisDw1_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' CSI2(1) fills the Gamma_G1 cell.
                    Testo_Tipo = Format(CSI2(1), "####0.00")
                    If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Example: Sig_eff_SisDw1_D2 of 16.00 with CSI2(1) at 1.00 gives a Sig_Td of
                    ' 16.00.
                    If Sig_eff_SisDw1_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(CSI2(1) * Sig_eff_SisDw1_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The surcharge pressure comes from Sig_q_SisDw_D2.
                    If Sig_q_SisDw_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_SisDw_D2(I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Agg fills the 7-character Gamma_Q cell.
                    Testo_Tipo = Format(Agg, "###0.00")
                    If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Example: Sig_Q 4.00 with Agg at 0.50 gives 2.00. With Agg at 0 the cell
                    ' shows 0.00.
                    If Sig_q_SisDw_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_SisDw_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sigma_Sism_ris1 at first index 7 supplies Sig_eff at y1.
                    If Sigma_Sism_ris1(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Sism_ris1(NC, I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                    ' The y2 row opens with the 13-character y2 cell.
                    Testo_Tipo = Format(y2_Segm(I), "#########0.00")
                    If Len(Testo_Tipo) < 13 Then Testo_Tipo = StrDup(13 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y2 soil pressure comes from Sig_eff_SisDw2_D2.
                    If Sig_eff_SisDw2_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Sig_eff_SisDw2_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' CSI2(1) is repeated on the y2 row.
                    Testo_Tipo = Format(CSI2(1), "####0.00")
                    If Len(Testo_Tipo) < 8 Then Testo_Tipo = StrDup(8 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' A negative Sig_eff_SisDw2_D2 prints 0.00 in both Sig_T and Sig_Td, because
                    ' both cells test the same element.
                    If Sig_eff_SisDw2_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(CSI2(1) * Sig_eff_SisDw2_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y2 row repeats the Sig_q_SisDw_D2 element from the y1 row.
                    If Sig_q_SisDw_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sig_q_SisDw_D2(I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Agg is repeated unchanged on the y2 row.
                    Testo_Tipo = Format(Agg, "###0.00")
                    If Len(Testo_Tipo) < 7 Then Testo_Tipo = StrDup(7 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' The y2 Sig_Qd equals the y1 value, from the same Agg and element.
                    If Sig_q_SisDw_D2(I) < 0 Then Testo_Tipo = Format(0.0#, "######0.00") Else Testo_Tipo = Format(Agg * Sig_q_SisDw_D2(I), "######0.00")
                    If Len(Testo_Tipo) < 10 Then Testo_Tipo = StrDup(10 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    ' Sigma_Sism_ris2 at first index 7 supplies the y2 effective pressure.
                    If Sigma_Sism_ris2(NC, I) < 0 Then Testo_Tipo = Format(0.0#, "########0.00") Else Testo_Tipo = Format(Sigma_Sism_ris2(NC, I), "########0.00")
                    If Len(Testo_Tipo) < 12 Then Testo_Tipo = StrDup(12 - Len(Testo_Tipo), " ") & Testo_Tipo
                    Mid(Testo_Tipo, Len(Testo_Tipo) - 2, 1) = "."
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & Testo_Tipo
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & vbNewLine
                    ' The dashed rule closes each combination 7 segment block, so the table ends
                    ' on a dashed line whenever N_Segmenti is at least 1.
                    Scrivi_PRESSIONI_Combinazioni_ka = Scrivi_PRESSIONI_Combinazioni_ka & "---------------------------------------------------------------------------------------" & vbNewLine
                Next I
        End Select
    End Function

End Module
