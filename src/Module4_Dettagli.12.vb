Option Strict Off
Option Explicit On

Partial Module Module4_Dettagli

    '*******************************************************************
    Function Scrivi_Tens_ko_Terreno_M1() As String
        'tensioni calcolate con ko (solo terreno)
        '
        '*******************************************************************
        Dim i As Integer
        ' Builds the M1 table as fixed-width text. Each segment gives two rows: y1 with the first
        ' vertical stress, then y2 with the second, followed by a dashed line. If N_Segmenti is
        ' below 1, only the header is returned.
        Dim ss As String
        ' stmp holds one field at a time. Each value is formatted, padded on the left with spaces
        ' to its column width, and has its decimal separator forced to "." before it is appended
        ' to ss.
        Dim stmp As String
        ' n_ter holds the soil number of the current segment. It is used only to look up ko, so
        ' both rows of a segment show the same ko.
        Dim n_ter As Integer
        '
        ss = ""
        ' The rules are 95 characters wide. A data row is 4+9+10+7+9+12+7+9+12+7+9 = 95
        ' characters, so changing any field width means changing the rules and headers too.
        ss = ss + "===============================================================================================" + vbCrLf
        ss = ss + "TENSIONI EFFICACI A RIPOSO - SOLO TERRENO - (Coeff. parziali M1)                               " + vbCrLf
        ss = ss + "===============================================================================================" + vbCrLf
        ' The column groups are the static values, then the seismic Up case, then the seismic Down
        ' case. Each group prints a vertical stress, a coefficient and a horizontal stress.
        ss = ss + "                       Statiche                      Sisma Up                    Sisma Dw      " + vbCrLf
        ss = ss + "Tratto     z      sig_V    ko     sig_H       sig_V    kH    D_sig_H      sig_V    kH    D_sig_H" + vbCrLf
        ' Only Units 1, 2 and 3 give a units row; any other value leaves the header without one.
        ' Only the labels change here; the numbers are printed as stored.
        If Units = 3 Then
            ss = ss + "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" + vbCrLf
        End If
        If Units = 2 Then
            ss = ss + "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" + vbCrLf
        End If
        If Units = 1 Then
            ss = ss + "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" + vbCrLf
        End If
        ' This rule closes the header. With no segments, the returned text ends here with this
        ' rule and a vbCrLf.
        ss = ss + "===============================================================================================" + vbCrLf
        '
        For i = 1 To N_Segmenti
            ' ko is indexed by soil number, not by segment, so it depends on N_terreno_Segm
            ' holding a valid soil index for every segment.
            n_ter = N_terreno_Segm(i)
            '
            stmp = Format(i, "  ##")
            ' Format with "  ##" keeps the two literal spaces in front of the digits. So 7 gives "
            ' 7" (3 characters) and 12 gives "  12" (4 characters). The added space makes a
            ' one-digit number 4 wide too. From 100 on the field is 5 wide and the row shifts
            ' right by one.
            If i < 10 Then
                stmp = " " + stmp
            End If
            ' Both ends of the segment at or below Hw are marked by overwriting the two leading
            ' spaces with "**". This needs stmp to be at least 2 long, which the literal spaces
            ' ensure.
            If (y2_Segm(i) <= Hw And y1_Segm(i) <= Hw) Then
                ' The mark takes the first two of the four characters. For example, "   7" becomes
                ' "** 7" and "  12" becomes "**12".
                Mid(stmp, 1, 2) = "**"
            End If
            ss = ss + stmp
            '
            stmp = Format(y1_Segm(i), "#####0.00")
            ' Padding only adds spaces. For example, "12.34" (5 characters) gets 4 spaces. Text
            ' that is already 9 or more characters long, such as 1234567.00 at 10, is appended
            ' whole and pushes every later column to the right.
            If Len(stmp) < 9 Then
                stmp = StrDup(9 - Len(stmp), " ") + stmp
            End If
            ' Format follows the current culture, so a locale with a comma separator would give
            ' "12,34". This overwrites the character third from the end, turning it into "12.34".
            ' The offset must match the number of decimals: Len-2 for 2 decimals, Len-3 for 3,
            ' Len-4 for 4.
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(SigmaT_v1_D1(i), "######0.00")
            If Len(stmp) < 10 Then
                stmp = StrDup(10 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(ko_D1(n_ter), "##0.000")
            If Len(stmp) < 7 Then
                stmp = StrDup(7 - Len(stmp), " ") + stmp
            End If
            ' The offset counts from the end, so the padding added just above does not move it.
            ' For example, "0,350" padded to "  0,350" has length 7, and position 4 is the
            ' separator. None of these formats contain a grouping comma, so the decimal separator
            ' is the only one in the text.
            Mid(stmp, Len(stmp) - 3, 1) = "."
            ss = ss + stmp
            '
            If Sig_eff_ko1_D1(i) < 0 Then
                ' A negative horizontal stress is printed as 0.00. Only the printed text is
                ' clamped; the array value is not changed.
                stmp = Format(0#, "#####0.00")
            Else
                stmp = Format(Sig_eff_ko1_D1(i), "#####0.00")
            End If
            If Len(stmp) < 9 Then
                stmp = StrDup(9 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(SigmaT_v1_D1(i) * (1 - k_sism_V), "########0.00")
            ' The Up vertical stress is the static value times (1 - k_sism_V). With sig_V 100 and
            ' k_sism_V 0.05 this prints 95.00. The product is not clamped, so a negative result
            ' keeps its minus sign and takes one more character.
            If Len(stmp) < 12 Then
                stmp = StrDup(12 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(k_sism_H, "#0.0000")
            ' Every row prints the same k_sism_H in both seismic groups. For example, "0.1500" has
            ' 6 characters and gets one space to fill 7.
            If Len(stmp) < 7 Then
                stmp = StrDup(7 - Len(stmp), " ") + stmp
            End If
            ' With four decimals the separator is fourth from the end, e.g. "0,1500" becomes
            ' "0.1500".
            Mid(stmp, Len(stmp) - 4, 1) = "."
            ss = ss + stmp
            '
            If Delta_Sig_eff_SisUp_ko_D1(i) < 0 Then
                ' The Up horizontal increment is clamped at zero in the printout, just like the
                ' static value.
                stmp = Format(0#, "#####0.00")
            Else
                stmp = Format(Delta_Sig_eff_SisUp_ko_D1(i), "#####0.00")
            End If
            If Len(stmp) < 9 Then
                stmp = StrDup(9 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(SigmaT_v1_D1(i) * (1 + k_sism_V), "########0.00")
            ' The Down vertical stress uses (1 + k_sism_V), so the same 100 and 0.05 give 105.00.
            If Len(stmp) < 12 Then
                stmp = StrDup(12 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(k_sism_H, "#0.0000")
            If Len(stmp) < 7 Then
                stmp = StrDup(7 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 4, 1) = "."
            ss = ss + stmp
            '
            If Delta_Sig_eff_SisDw_ko_D1(i) < 0 Then
                ' The Down increment follows the same clamp-to-zero rule. It is the last field of
                ' the first row.
                stmp = Format(0#, "#####0.00")
            Else
                stmp = Format(Delta_Sig_eff_SisDw_ko_D1(i), "#####0.00")
            End If
            If Len(stmp) < 9 Then
                stmp = StrDup(9 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            ss = ss + vbCrLf
            '
            stmp = Format(y2_Segm(i), "#########0.00")
            ' The second row has no segment-number field. y2 is padded to 13, which is the
            ' 4-character number width plus the 9-character z width, so it lines up under y1. For
            ' example, 3.5 becomes nine spaces followed by "3.50".
            If Len(stmp) < 13 Then
                stmp = StrDup(13 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(SigmaT_v2_D1(i), "######0.00")
            ' The static vertical stress on this row comes from SigmaT_v2_D1. The Up and Down
            ' columns below are rebuilt from it with the same factors as the first row.
            If Len(stmp) < 10 Then
                stmp = StrDup(10 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(ko_D1(n_ter), "##0.000")
            If Len(stmp) < 7 Then
                stmp = StrDup(7 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 3, 1) = "."
            ss = ss + stmp
            '
            If Sig_eff_ko2_D1(i) < 0 Then
                ' The second-row horizontal stress comes from Sig_eff_ko2_D1 and is clamped at
                ' zero in the same way.
                stmp = Format(0#, "#####0.00")
            Else
                stmp = Format(Sig_eff_ko2_D1(i), "#####0.00")
            End If
            If Len(stmp) < 9 Then
                stmp = StrDup(9 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(SigmaT_v2_D1(i) * (1 - k_sism_V), "########0.00")
            ' Because this is computed from the second-row stress, its Up value differs from the
            ' first row's whenever SigmaT_v1_D1 and SigmaT_v2_D1 differ.
            If Len(stmp) < 12 Then
                stmp = StrDup(12 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(k_sism_H, "#0.0000")
            If Len(stmp) < 7 Then
                stmp = StrDup(7 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 4, 1) = "."
            ss = ss + stmp
            '
            If Delta_Sig_eff_SisUp_ko_D1(i) < 0 Then
                stmp = Format(0#, "#####0.00")
            Else
                stmp = Format(Delta_Sig_eff_SisUp_ko_D1(i), "#####0.00")
            End If
            If Len(stmp) < 9 Then
                stmp = StrDup(9 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(SigmaT_v2_D1(i) * (1 + k_sism_V), "########0.00")
            If Len(stmp) < 12 Then
                stmp = StrDup(12 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(k_sism_H, "#0.0000")
            ' kH is repeated once more here, so each segment prints k_sism_H four times in all.
            If Len(stmp) < 7 Then
                stmp = StrDup(7 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 4, 1) = "."
            ss = ss + stmp
            '
            If Delta_Sig_eff_SisDw_ko_D1(i) < 0 Then
                stmp = Format(0#, "#####0.00")
            Else
                stmp = Format(Delta_Sig_eff_SisDw_ko_D1(i), "#####0.00")
            End If
            If Len(stmp) < 9 Then
                stmp = StrDup(9 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            ss = ss + vbCrLf
            ' One dashed line closes each segment so its two rows read as a pair.
            ss = ss + "-----------------------------------------------------------------------------------------------" + vbCrLf
        Next i
        '
        Scrivi_Tens_ko_Terreno_M1 = ss
        '
    End Function

    '*******************************************************************
    Function Scrivi_Tens_ko_Terreno_M2() As String
        '
        Dim i As Integer
        ' Same layout and rules as the M1 table, but using the _D2 arrays and ko_D2. Any change to
        ' widths, offsets or columns must be made in both functions.
        Dim ss As String
        ' stmp and n_ter play the same roles as in the M1 function.
        Dim stmp As String
        Dim n_ter As Integer
        '
        ss = ""
        ss = ss + "===============================================================================================" + vbCrLf
        ' The title differs from the M1 table only in the M2 label, so both tables line up when
        ' printed one after the other.
        ss = ss + "TENSIONI EFFICACI A RIPOSO - SOLO TERRENO - (Coeff. parziali M2)                               " + vbCrLf
        ss = ss + "===============================================================================================" + vbCrLf
        ss = ss + "                       Statiche                      Sisma Up                    Sisma Dw      " + vbCrLf
        ss = ss + "Tratto     z      sig_V    ko     sig_H       sig_V    kH    D_sig_H      sig_V    kH    D_sig_H" + vbCrLf
        ' The units row is chosen as in M1. A Units value outside 1 to 3 again leaves the rule
        ' directly under the column titles.
        If Units = 3 Then
            ss = ss + "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" + vbCrLf
        End If
        If Units = 2 Then
            ss = ss + "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" + vbCrLf
        End If
        If Units = 1 Then
            ss = ss + "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" + vbCrLf
        End If
        ss = ss + "===============================================================================================" + vbCrLf
        '
        For i = 1 To N_Segmenti
            ' ko_D2 is indexed by soil number, so the same valid-index rule as in M1 applies.
            n_ter = N_terreno_Segm(i)
            '
            stmp = Format(i, "  ##")
            ' The segment number is built the same way: the literal spaces plus the added space
            ' give a 4-character field up to segment 99.
            If i < 10 Then
                stmp = " " + stmp
            End If
            ' Segments with both ends at or below Hw get the "**" mark, as in M1.
            If (y2_Segm(i) <= Hw And y1_Segm(i) <= Hw) Then
                ' The mark overwrites the two leading spaces, so a marked segment keeps its number
                ' visible, as in "**12".
                Mid(stmp, 1, 2) = "**"
            End If
            ss = ss + stmp
            '
            stmp = Format(y1_Segm(i), "#####0.00")
            If Len(stmp) < 9 Then
                stmp = StrDup(9 - Len(stmp), " ") + stmp
            End If
            ' The separator is forced to "." regardless of culture; the offset matches the two
            ' decimals.
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(SigmaT_v1_D2(i), "######0.00")
            If Len(stmp) < 10 Then
                stmp = StrDup(10 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(ko_D2(n_ter), "##0.000")
            ' ko_D2 has three decimals, so the separator is fourth from the end, the same as for
            ' ko_D1.
            If Len(stmp) < 7 Then
                stmp = StrDup(7 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 3, 1) = "."
            ss = ss + stmp
            '
            If Sig_eff_ko1_D2(i) < 0 Then
                ' A negative M2 horizontal stress is printed as 0.00. The array value is not
                ' changed.
                stmp = Format(0#, "#####0.00")
            Else
                stmp = Format(Sig_eff_ko1_D2(i), "#####0.00")
            End If
            If Len(stmp) < 9 Then
                stmp = StrDup(9 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(SigmaT_v1_D2(i) * (1 - k_sism_V), "########0.00")
            ' The Up factor (1 - k_sism_V) is applied to the M2 vertical stress. k_sism_V and
            ' k_sism_H are the same shared values used by the M1 table.
            If Len(stmp) < 12 Then
                stmp = StrDup(12 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(k_sism_H, "#0.0000")
            If Len(stmp) < 7 Then
                stmp = StrDup(7 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 4, 1) = "."
            ss = ss + stmp
            '
            If Delta_Sig_eff_SisUp_ko_D2(i) < 0 Then
                ' The M2 Up increment is clamped at zero in the printout.
                stmp = Format(0#, "#####0.00")
            Else
                stmp = Format(Delta_Sig_eff_SisUp_ko_D2(i), "#####0.00")
            End If
            If Len(stmp) < 9 Then
                stmp = StrDup(9 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(SigmaT_v1_D2(i) * (1 + k_sism_V), "########0.00")
            If Len(stmp) < 12 Then
                stmp = StrDup(12 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(k_sism_H, "#0.0000")
            If Len(stmp) < 7 Then
                stmp = StrDup(7 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 4, 1) = "."
            ss = ss + stmp
            '
            If Delta_Sig_eff_SisDw_ko_D2(i) < 0 Then
                ' The M2 Down increment follows the same clamp rule and ends the first row.
                stmp = Format(0#, "#####0.00")
            Else
                stmp = Format(Delta_Sig_eff_SisDw_ko_D2(i), "#####0.00")
            End If
            If Len(stmp) < 9 Then
                stmp = StrDup(9 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            ss = ss + vbCrLf
            '
            stmp = Format(y2_Segm(i), "#########0.00")
            ' y2 is padded to 13 so it lines up under the number and z fields of the first row.
            If Len(stmp) < 13 Then
                stmp = StrDup(13 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(SigmaT_v2_D2(i), "######0.00")
            If Len(stmp) < 10 Then
                stmp = StrDup(10 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(ko_D2(n_ter), "##0.000")
            ' ko_D2 is looked up with the same n_ter as the first row, so both rows show the same
            ' coefficient.
            If Len(stmp) < 7 Then
                stmp = StrDup(7 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 3, 1) = "."
            ss = ss + stmp
            '
            If Sig_eff_ko2_D2(i) < 0 Then
                ' The second-row M2 horizontal stress comes from Sig_eff_ko2_D2 and is clamped at
                ' zero.
                stmp = Format(0#, "#####0.00")
            Else
                stmp = Format(Sig_eff_ko2_D2(i), "#####0.00")
            End If
            If Len(stmp) < 9 Then
                stmp = StrDup(9 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(SigmaT_v2_D2(i) * (1 - k_sism_V), "########0.00")
            ' The Up value is rebuilt from SigmaT_v2_D2 with (1 - k_sism_V). For example, 200 and
            ' 0.05 give 190.00.
            If Len(stmp) < 12 Then
                stmp = StrDup(12 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(k_sism_H, "#0.0000")
            If Len(stmp) < 7 Then
                stmp = StrDup(7 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 4, 1) = "."
            ss = ss + stmp
            '
            If Delta_Sig_eff_SisUp_ko_D2(i) < 0 Then
                stmp = Format(0#, "#####0.00")
            Else
                stmp = Format(Delta_Sig_eff_SisUp_ko_D2(i), "#####0.00")
            End If
            If Len(stmp) < 9 Then
                stmp = StrDup(9 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(SigmaT_v2_D2(i) * (1 + k_sism_V), "########0.00")
            ' The Down value uses (1 + k_sism_V). The same 200 and 0.05 give 210.00.
            If Len(stmp) < 12 Then
                stmp = StrDup(12 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            stmp = Format(k_sism_H, "#0.0000")
            If Len(stmp) < 7 Then
                stmp = StrDup(7 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 4, 1) = "."
            ss = ss + stmp
            '
            If Delta_Sig_eff_SisDw_ko_D2(i) < 0 Then
                ' The last field of the second row; a negative value prints as 0.00.
                stmp = Format(0#, "#####0.00")
            Else
                stmp = Format(Delta_Sig_eff_SisDw_ko_D2(i), "#####0.00")
            End If
            If Len(stmp) < 9 Then
                stmp = StrDup(9 - Len(stmp), " ") + stmp
            End If
            Mid(stmp, Len(stmp) - 2, 1) = "."
            ss = ss + stmp
            '
            ss = ss + vbCrLf
            ' With at least one segment, the returned string ends with this dashed rule and a
            ' vbCrLf. With none, it ends with the header rule.
            ss = ss + "-----------------------------------------------------------------------------------------------" + vbCrLf
        Next i
        '
        Scrivi_Tens_ko_Terreno_M2 = ss
        '
    End Function

End Module
