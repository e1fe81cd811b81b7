' Builds two fixed-width text tables of at-rest effective stresses in the soil alone, one for each
' set of partial coefficients, and returns each as a single string for the caller to place in a
' report. Both functions read module-level arrays indexed by segment number from 1 to Nro_SegmA,
' and only read them. The M1 function reads the _D1 arrays and the M2 function reads the _D2
' arrays. Each segment gives two text rows: the first for its top depth y1 and the second for its
' bottom depth y2. The seismic factors k_sism_V and k_sism_H are shared by both tables.
Option Strict Off
Option Explicit On
Partial Module Module4_Dettagli
    '
    '------------------------------------------------------------------------------
    Function Scrivi_Tens_koV_Terreno_M1() As String
        ' Returns the M1 table: a header, then two rows and a dashed separator for each segment.
        ' The soil's ko is looked up through the segment's soil index, while stresses are read per
        ' segment.
        Dim n As Integer
        Dim linea As String
        Dim A As String
        Dim NT As Integer
        '
        linea = ""
        ' The header is built first, so the result always holds the title and column captions.
        ' When Nro_SegmA is below 1 the loop never runs and only the header is returned.
        linea = linea & "===============================================================================================" & vbCrLf
        linea = linea & "TENSIONI EFFICACI A RIPOSO - SOLO TERRENO - (Coeff. parziali M1)                                                  " & vbCrLf
        linea = linea & "===============================================================================================" & vbCrLf
        linea = linea & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        linea = linea & "Tratto     z      sig_V    ko     sig_H       sig_V    kH    D_sig_H      sig_V    kH    D_sig_H" & vbCrLf
        ' Units picks the single unit caption row. Any value other than 1, 2 or 3 adds no unit
        ' row, and the table then goes straight to the closing rule.
        If Units = 3 Then linea = linea & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        If Units = 2 Then linea = linea & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        If Units = 1 Then linea = linea & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        linea = linea & "===============================================================================================" & vbCrLf
        '
        For n = 1 To Nro_SegmA
            ' NT indexes koA_D1, so N_terreno_SegmA(n) must hold a valid soil index for every
            ' segment.
            NT = N_terreno_SegmA(n)
            '
            A = Format(n, "  ##")
            ' Format(n, "  ##") keeps the two literal spaces, so n = 5 gives "  5" and the extra
            ' space widens it to "   5". n = 12 gives "  12". Either way the column is four
            ' characters wide.
            If n < 10 Then A = " " & A
            ' A segment whose two depths both lie at or below HwA gets its two leading blanks
            ' overwritten with "**". A segment that straddles HwA stays unmarked.
            If y2_SegmA(n) <= HwA And y1_SegmA(n) <= HwA Then Mid(A, 1, 2) = "**"
            linea = linea & A
            '
            A = Format(y1_SegmA(n), "#####0.00")
            ' Values are left-padded to a fixed width so columns line up. A value longer than the
            ' width is not cut, so it pushes the rest of the row to the right.
            If Len(A) < 9 Then A = StrDup(9 - Len(A), " ") & A
            ' Format uses the current culture's decimal separator, so the character three places
            ' from the end is overwritten with a dot. For example, "12,50" becomes "12.50". The
            ' position depends on the number of decimals in the pattern: Len-2 for two decimals,
            ' Len-3 for three, Len-4 for four.
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(SigmaTA_v1_D1(n), "######0.00")
            If Len(A) < 10 Then A = StrDup(10 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(koA_D1(NT), "##0.000")
            ' ko has three decimals, so the separator sits four characters from the end. For
            ' example, "0,500" (length 5) is patched at position 2.
            If Len(A) < 7 Then A = StrDup(7 - Len(A), " ") & A
            Mid(A, Len(A) - 3, 1) = "."
            linea = linea & A
            '
            If Sig_effA_ko1_D1(n) < 0 Then
                A = Format(0.0, "#####0.00")
            Else
                A = Format(Sig_effA_ko1_D1(n), "#####0.00")
            End If
            If Len(A) < 9 Then A = StrDup(9 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(SigmaTA_v1_D1(n) * (1 - k_sism_V), "########0.00")
            If Len(A) < 12 Then A = StrDup(12 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(k_sism_H, "#0.0000")
            If Len(A) < 7 Then A = StrDup(7 - Len(A), " ") & A
            Mid(A, Len(A) - 4, 1) = "."
            linea = linea & A
            '
            If Delta_Sig_effA_SisUp_ko_D1(n) < 0 Then
            Else
            End If
            ' Unlike the static sig_H column, the seismic increment is printed with its sign, so
            ' negative values appear as they are.
            A = Format(Delta_Sig_effA_SisUp_ko_D1(n), "#####0.00")
            If Len(A) < 9 Then A = StrDup(9 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(SigmaTA_v1_D1(n) * (1 + k_sism_V), "########0.00")
            If Len(A) < 12 Then A = StrDup(12 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(k_sism_H, "#0.0000")
            If Len(A) < 7 Then A = StrDup(7 - Len(A), " ") & A
            Mid(A, Len(A) - 4, 1) = "."
            linea = linea & A
            '
            If Delta_Sig_effA_SisDw_ko_D1(n) < 0 Then
            Else
            End If
            A = Format(Delta_Sig_effA_SisDw_ko_D1(n), "#####0.00")
            If Len(A) < 9 Then A = StrDup(9 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            linea = linea & vbCrLf
            '
            A = Format(y2_SegmA(n), "#########0.00")
            ' Width 13 is the 4-character segment column plus the 9-character z column. This puts
            ' y2 on the second row under the y1 of the first row, with the segment number column
            ' left blank.
            If Len(A) < 13 Then A = StrDup(13 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(SigmaTA_v2_D1(n), "######0.00")
            ' The second row repeats the column sequence of the first but uses the
            ' bottom-of-segment stresses (v2, ko2). The seismic increments are the same
            ' per-segment values as on the first row.
            If Len(A) < 10 Then A = StrDup(10 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(koA_D1(NT), "##0.000")
            If Len(A) < 7 Then A = StrDup(7 - Len(A), " ") & A
            Mid(A, Len(A) - 3, 1) = "."
            linea = linea & A
            '
            If Sig_effA_ko2_D1(n) < 0 Then
                A = Format(0.0, "#####0.00")
            Else
                A = Format(Sig_effA_ko2_D1(n), "#####0.00")
            End If
            If Len(A) < 9 Then A = StrDup(9 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(SigmaTA_v2_D1(n) * (1 - k_sism_V), "########0.00")
            If Len(A) < 12 Then A = StrDup(12 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(k_sism_H, "#0.0000")
            If Len(A) < 7 Then A = StrDup(7 - Len(A), " ") & A
            Mid(A, Len(A) - 4, 1) = "."
            linea = linea & A
            '
            If Delta_Sig_effA_SisUp_ko_D1(n) < 0 Then
            Else
            End If
            A = Format(Delta_Sig_effA_SisUp_ko_D1(n), "#####0.00")
            If Len(A) < 9 Then A = StrDup(9 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(SigmaTA_v2_D1(n) * (1 + k_sism_V), "########0.00")
            If Len(A) < 12 Then A = StrDup(12 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(k_sism_H, "#0.0000")
            If Len(A) < 7 Then A = StrDup(7 - Len(A), " ") & A
            Mid(A, Len(A) - 4, 1) = "."
            linea = linea & A
            '
            If Delta_Sig_effA_SisDw_ko_D1(n) < 0 Then
            Else
            End If
            A = Format(Delta_Sig_effA_SisDw_ko_D1(n), "#####0.00")
            If Len(A) < 9 Then A = StrDup(9 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            linea = linea & vbCrLf
            ' A dashed rule closes each segment's pair of rows so the pairs are easy to tell
            ' apart.
            linea = linea & "-----------------------------------------------------------------------------------------------" & vbCrLf

        Next
        ' The string is returned without a trailing blank line. Its last line is the separator of
        ' the final segment, or the header's closing rule when there are no segments.
        Return linea

    End Function
    '
    '-----------------------------------------------------
    Function Scrivi_Tens_koV_Terreno_M2() As String
        ' Same layout and rules as the M1 table, but reads the _D2 arrays and koA_D2. Any change
        ' to column widths or formats must be made in both functions, or the two tables will no
        ' longer match.
        Dim n As Integer
        Dim linea As String
        Dim A As String
        Dim NT As Integer
        '
        linea = ""
        ' The title differs only in naming the M2 coefficients. The unit row again depends on
        ' Units being 1, 2 or 3.
        linea = linea & "===============================================================================================" & vbCrLf
        linea = linea & "TENSIONI EFFICACI A RIPOSO - SOLO TERRENO - (Coeff. parziali M2)                                                  " & vbCrLf
        linea = linea & "===============================================================================================" & vbCrLf
        linea = linea & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        linea = linea & "Tratto     z      sig_V    ko     sig_H       sig_V    kH    D_sig_H      sig_V    kH    D_sig_H" & vbCrLf
        If Units = 3 Then linea = linea & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        If Units = 2 Then linea = linea & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        If Units = 1 Then linea = linea & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        linea = linea & "===============================================================================================" & vbCrLf
        '
        For n = 1 To Nro_SegmA
            ' NT selects the soil's ko from koA_D2, so it must be a valid index into that array as
            ' well.
            NT = N_terreno_SegmA(n)
            '
            A = Format(n, "  ##")
            If n < 10 Then A = " " & A
            ' The "**" mark uses the same HwA test as the M1 table, so the same segments are
            ' flagged in both tables.
            If y2_SegmA(n) <= HwA And y1_SegmA(n) <= HwA Then Mid(A, 1, 2) = "**"
            linea = linea & A
            '
            A = Format(y1_SegmA(n), "#####0.00")
            If Len(A) < 9 Then A = StrDup(9 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(SigmaTA_v1_D2(n), "######0.00")
            If Len(A) < 10 Then A = StrDup(10 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(koA_D2(NT), "##0.000")
            If Len(A) < 7 Then A = StrDup(7 - Len(A), " ") & A
            Mid(A, Len(A) - 3, 1) = "."
            linea = linea & A
            '
            If Sig_effA_ko1_D2(n) < 0 Then
                A = Format(0.0, "#####0.00")
            Else
                A = Format(Sig_effA_ko1_D2(n), "#####0.00")
            End If
            If Len(A) < 9 Then A = StrDup(9 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(SigmaTA_v1_D2(n) * (1 - k_sism_V), "########0.00")
            If Len(A) < 12 Then A = StrDup(12 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(k_sism_H, "#0.0000")
            If Len(A) < 7 Then A = StrDup(7 - Len(A), " ") & A
            Mid(A, Len(A) - 4, 1) = "."
            linea = linea & A
            '
            If Delta_Sig_effA_SisUp_ko_D2(n) < 0 Then
            Else
            End If
            A = Format(Delta_Sig_effA_SisUp_ko_D2(n), "#####0.00")
            If Len(A) < 9 Then A = StrDup(9 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(SigmaTA_v1_D2(n) * (1 + k_sism_V), "########0.00")
            If Len(A) < 12 Then A = StrDup(12 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(k_sism_H, "#0.0000")
            If Len(A) < 7 Then A = StrDup(7 - Len(A), " ") & A
            Mid(A, Len(A) - 4, 1) = "."
            linea = linea & A
            '
            If Delta_Sig_effA_SisDw_ko_D2(n) < 0 Then
            Else
            End If
            A = Format(Delta_Sig_effA_SisDw_ko_D2(n), "#####0.00")
            If Len(A) < 9 Then A = StrDup(9 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            linea = linea & vbCrLf
            '
            A = Format(y2_SegmA(n), "#########0.00")
            ' As before, width 13 aligns y2 under the z column of the row above.
            If Len(A) < 13 Then A = StrDup(13 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(SigmaTA_v2_D2(n), "######0.00")
            If Len(A) < 10 Then A = StrDup(10 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(koA_D2(NT), "##0.000")
            If Len(A) < 7 Then A = StrDup(7 - Len(A), " ") & A
            Mid(A, Len(A) - 3, 1) = "."
            linea = linea & A
            '
            If Sig_effA_ko2_D2(n) < 0 Then
                A = Format(0.0, "#####0.00")
            Else
                A = Format(Sig_effA_ko2_D2(n), "#####0.00")
            End If
            If Len(A) < 9 Then A = StrDup(9 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(SigmaTA_v2_D2(n) * (1 - k_sism_V), "########0.00")
            If Len(A) < 12 Then A = StrDup(12 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(k_sism_H, "#0.0000")
            If Len(A) < 7 Then A = StrDup(7 - Len(A), " ") & A
            Mid(A, Len(A) - 4, 1) = "."
            linea = linea & A
            '
            If Delta_Sig_effA_SisUp_ko_D2(n) < 0 Then
            Else
            End If
            A = Format(Delta_Sig_effA_SisUp_ko_D2(n), "#####0.00")
            If Len(A) < 9 Then A = StrDup(9 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(SigmaTA_v2_D2(n) * (1 + k_sism_V), "########0.00")
            If Len(A) < 12 Then A = StrDup(12 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            A = Format(k_sism_H, "#0.0000")
            If Len(A) < 7 Then A = StrDup(7 - Len(A), " ") & A
            Mid(A, Len(A) - 4, 1) = "."
            linea = linea & A
            '
            If Delta_Sig_effA_SisDw_ko_D2(n) < 0 Then
            Else
            End If
            A = Format(Delta_Sig_effA_SisDw_ko_D2(n), "#####0.00")
            If Len(A) < 9 Then A = StrDup(9 - Len(A), " ") & A
            Mid(A, Len(A) - 2, 1) = "."
            linea = linea & A
            '
            linea = linea & vbCrLf
            ' Each segment pair ends with the same dashed separator used in the M1 table.
            linea = linea & "-----------------------------------------------------------------------------------------------" & vbCrLf

            '
        Next
        ' Returns the finished M2 table, header included, for the caller to append where needed.
        Return linea
        '
    End Function
    '
    '------------------------------------------------------------------------------
End Module
