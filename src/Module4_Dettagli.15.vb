' Builds two plain-text report tables of at-rest effective horizontal stresses caused by the
' surcharge, one using the M1 partial coefficients and one using M2. Both functions read only
' module-level state: the segment count and depths, the soil index of each segment, the surcharge
' QValle, the seismic coefficients and the precomputed stress arrays. They return the finished
' text rather than writing it anywhere. Every segment becomes a pair of fixed-width rows, one for
' its top depth y1 and one for its bottom depth y2. Each pair shows the static case, the
' seismic-up case and the seismic-down case side by side.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Module4_Dettagli

    ''' <summary>
    ''' Returns the M1 table as a single string ending in vbCrLf. It only reads shared arrays, so
    ''' those arrays must already hold M1 results for indices 1 to Nro_SegmA.
    ''' </summary>
    Public Function Scrivi_Tens_koV_Sovra_M1() As String
        Dim StrOut As String
        Dim i As Int32
        Dim L1 As String
        Dim J As Int32

        ' The header block and the unit row are written before the data rows. Column widths in the
        ' loop are tuned to line up under these labels.
        StrOut = ""
        StrOut = StrOut & "===============================================================================================" & vbCrLf
        StrOut = StrOut & "TENSIONI EFFICACI A RIPOSO - PER SOVRACCARICO - (Coeff. parziali M1)                                                  " & vbCrLf
        StrOut = StrOut & "===============================================================================================" & vbCrLf
        StrOut = StrOut & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        StrOut = StrOut & "Tratto     z      sig_V    ko     sig_H       sig_V    kH    D_sig_H      sig_V    kH    D_sig_H" & vbCrLf
        ' Only Units values 1, 2 and 3 add a unit row. Any other value leaves the header without
        ' one, while the data rows are written exactly the same way.
        If Units = 3 Then
            StrOut = StrOut & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        ElseIf Units = 2 Then
                StrOut = StrOut & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        ElseIf Units = 1 Then
                StrOut = StrOut & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        End If


        StrOut = StrOut & "===============================================================================================" & vbCrLf

        ' A segment count below 1 skips the loop, and the result is just the header. The field
        ' widths used below add up to 95 characters per row: 4+9+10+7+9+12+7+9+12+7+9.
        For i = 1 To Nro_SegmA

            ' J is the soil index of the segment. It picks the ko coefficient of that soil, while
            ' the stress arrays are indexed by the segment number i.
            J = N_terreno_SegmA(i)
            ' The format puts two literal spaces before the digits. For example, i=5 gives "  5",
            ' and the extra space below pads it to the 4-character field "   5". From 100 upward
            ' the field grows past 4 characters and shifts the row.
            L1 = VB.Format(i, "  ##")
            If i < 10 Then
                L1 = " " & L1
            End If
            ' When both ends of the segment are at or below HwA, the first two characters of the
            ' number field are overwritten with "**". This keeps the field width unchanged.
            If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then
                Mid(L1, 1, 2) = "**"
            End If
            StrOut = StrOut & L1

            ' VB.Format follows the current culture, so the decimal separator may come out as a
            ' comma. After left-padding, the character two places from the end is forced to ".".
            ' Example: 12.5 in a comma locale gives "12,50", which is padded to "    12,50" and
            ' then becomes "    12.50". Patterns with three or four decimals move the overwrite to
            ' Len-3 or Len-4 instead.
            L1 = VB.Format(y1_SegmA(i), "#####0.00")
            If Len(L1) < 9 Then L1 = VB.StrDup(9 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            ' The static vertical stress column prints QValle directly, so it shows the same value
            ' on every row of the table.
            L1 = VB.Format(QValle, "######0.00")
            If Len(L1) < 10 Then L1 = VB.StrDup(10 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            ' With three decimals the separator sits three characters from the end. That is why
            ' the overwrite below targets Len(L1) - 3.
            L1 = VB.Format(koA_D1(J), "##0.000")
            If Len(L1) < 7 Then L1 = VB.StrDup(7 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 3, 1) = "."
            StrOut = StrOut & L1

            ' A negative static horizontal stress is printed as 0.00. The stored array value
            ' itself is left unchanged.
            If (Sig_qV_ko_D1(i) < 0) Then
                L1 = VB.Format(0#, "#####0.00")
            Else
                L1 = VB.Format(Sig_qV_ko_D1(i), "#####0.00")
            End If
            If Len(L1) < 9 Then L1 = VB.StrDup(9 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            ' The seismic-up vertical stress scales the surcharge by (1 - k_sism_V). For example,
            ' QValle=20 with k_sism_V=0.05 prints "       19.00" in a 12-character field.
            L1 = VB.Format(QValle * (1 - k_sism_V), "########0.00")
            If Len(L1) < 12 Then L1 = VB.StrDup(12 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            ' kH is printed with four decimals, so the separator is forced at Len(L1) - 4. The
            ' same k_sism_H appears in both seismic blocks.
            L1 = VB.Format(k_sism_H, "#0.0000")
            If Len(L1) < 7 Then L1 = VB.StrDup(7 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 4, 1) = "."
            StrOut = StrOut & L1

            If (Delta_Sig_qV_ko_SisUp_D1(i) < 0) Then
            Else
            End If
            ' Unlike the static stress, the seismic increment is printed as stored, so negative
            ' values show with a minus sign.
            L1 = VB.Format(Delta_Sig_qV_ko_SisUp_D1(i), "#####0.00")
            If Len(L1) < 9 Then L1 = VB.StrDup(9 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            ' The seismic-down vertical stress uses (1 + k_sism_V). With QValle=20 and
            ' k_sism_V=0.05 this gives 21.00.
            L1 = VB.Format(QValle * (1 + k_sism_V), "########0.00")
            If Len(L1) < 12 Then L1 = VB.StrDup(12 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(k_sism_H, "#0.0000")
            If Len(L1) < 7 Then L1 = VB.StrDup(7 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 4, 1) = "."
            StrOut = StrOut & L1

            If (Delta_Sig_qV_ko_SisDw_D1(i) < 0) Then
            Else
            End If
            L1 = VB.Format(Delta_Sig_qV_ko_SisDw_D1(i), "#####0.00")
            If Len(L1) < 9 Then L1 = VB.StrDup(9 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            ' This ends the y1 row. The y2 row that follows repeats every value except the depth.
            StrOut = StrOut & vbCrLf

            ' The 13-character depth field equals the 4-character number field plus the
            ' 9-character z field. This keeps y2 directly under y1, with no segment number on the
            ' second row.
            L1 = VB.Format(y2_SegmA(i), "#########0.00")
            If Len(L1) < 13 Then L1 = VB.StrDup(13 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            ' The remaining fields of the y2 row use the same formats, clamping and separator fix
            ' as the y1 row. The stress values shown are per segment, not per depth.
            L1 = VB.Format(QValle, "######0.00")
            If Len(L1) < 10 Then L1 = VB.StrDup(10 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(koA_D1(J), "##0.000")
            If Len(L1) < 7 Then L1 = VB.StrDup(7 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 3, 1) = "."
            StrOut = StrOut & L1

            If (Sig_qV_ko_D1(i) < 0) Then
                L1 = VB.Format(0#, "#####0.00")
            Else
                L1 = VB.Format(Sig_qV_ko_D1(i), "#####0.00")
            End If
            If Len(L1) < 9 Then L1 = VB.StrDup(9 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(QValle * (1 - k_sism_V), "########0.00")
            If Len(L1) < 12 Then L1 = VB.StrDup(12 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(k_sism_H, "#0.0000")
            If Len(L1) < 7 Then L1 = VB.StrDup(7 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 4, 1) = "."
            StrOut = StrOut & L1

            If (Delta_Sig_qV_ko_SisUp_D1(i) < 0) Then
            Else
            End If
            L1 = VB.Format(Delta_Sig_qV_ko_SisUp_D1(i), "#####0.00")
            If Len(L1) < 9 Then L1 = VB.StrDup(9 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(QValle * (1 + k_sism_V), "########0.00")
            If Len(L1) < 12 Then L1 = VB.StrDup(12 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(k_sism_H, "#0.0000")
            If Len(L1) < 7 Then L1 = VB.StrDup(7 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 4, 1) = "."
            StrOut = StrOut & L1

            If (Delta_Sig_qV_ko_SisDw_D1(i) < 0) Then
            Else
            End If
            L1 = VB.Format(Delta_Sig_qV_ko_SisDw_D1(i), "#####0.00")
            If Len(L1) < 9 Then L1 = VB.StrDup(9 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1
            StrOut = StrOut & vbCrLf
            ' A dashed line closes each segment's pair of rows, which separates consecutive
            ' segments.
            StrOut = StrOut & "-----------------------------------------------------------------------------------------------" & vbCrLf



        Next i

        ' The assembled text is returned through the function name.
        Scrivi_Tens_koV_Sovra_M1 = StrOut

    End Function
    ''' <summary>
    ''' Produces the same layout as the M1 table but reads the M2 arrays koA_D2, Sig_qV_ko_D2 and
    ''' the SisUp/SisDw D2 increments. QValle, k_sism_V and k_sism_H are shared with the M1 table,
    ''' so those columns print identical values in both reports.
    ''' </summary>
    Public Function Scrivi_Tens_koV_Sovra_M2() As String
        Dim StrOut As String
        Dim i As Int32
        Dim L1 As String
        Dim J As Int32

        StrOut = ""
        StrOut = StrOut & "===============================================================================================" & vbCrLf
        StrOut = StrOut & "TENSIONI EFFICACI A RIPOSO - PER SOVRACCARICO - (Coeff. parziali M2)                                                  " & vbCrLf
        StrOut = StrOut & "===============================================================================================" & vbCrLf
        StrOut = StrOut & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        StrOut = StrOut & "Tratto     z      sig_V    ko     sig_H       sig_V    kH    D_sig_H      sig_V    kH    D_sig_H" & vbCrLf
        If Units = 3 Then
            StrOut = StrOut & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        ElseIf Units = 2 Then
                StrOut = StrOut & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        ElseIf Units = 1 Then
                StrOut = StrOut & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        End If


        StrOut = StrOut & "===============================================================================================" & vbCrLf

        For i = 1 To Nro_SegmA

            ' J selects the soil entry in koA_D2, while i indexes the segment-based D2 stress
            ' arrays.
            J = N_terreno_SegmA(i)
            L1 = VB.Format(i, "  ##")
            If i < 10 Then
                L1 = " " & L1
            End If
            If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then
                Mid(L1, 1, 2) = "**"
            End If
            StrOut = StrOut & L1

            L1 = VB.Format(y1_SegmA(i), "#####0.00")
            If Len(L1) < 9 Then L1 = VB.StrDup(9 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(QValle, "######0.00")
            If Len(L1) < 10 Then L1 = VB.StrDup(10 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            ' The ko column here shows the M2 coefficient of the segment's soil, using the same
            ' three-decimal field and separator position as in M1.
            L1 = VB.Format(koA_D2(J), "##0.000")
            If Len(L1) < 7 Then L1 = VB.StrDup(7 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 3, 1) = "."
            StrOut = StrOut & L1

            ' As in the M1 table, a negative static horizontal stress is shown as 0.00.
            If (Sig_qV_ko_D2(i) < 0) Then
                L1 = VB.Format(0#, "#####0.00")
            Else
                L1 = VB.Format(Sig_qV_ko_D2(i), "#####0.00")
            End If
            If Len(L1) < 9 Then L1 = VB.StrDup(9 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(QValle * (1 - k_sism_V), "########0.00")
            If Len(L1) < 12 Then L1 = VB.StrDup(12 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(k_sism_H, "#0.0000")
            If Len(L1) < 7 Then L1 = VB.StrDup(7 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 4, 1) = "."
            StrOut = StrOut & L1

            If (Delta_Sig_qV_ko_SisUp_D2(i) < 0) Then
            Else
            End If
            ' The M2 seismic-up increment is printed unclamped, and it can be negative.
            L1 = VB.Format(Delta_Sig_qV_ko_SisUp_D2(i), "#####0.00")
            If Len(L1) < 9 Then L1 = VB.StrDup(9 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(QValle * (1 + k_sism_V), "########0.00")
            If Len(L1) < 12 Then L1 = VB.StrDup(12 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(k_sism_H, "#0.0000")
            If Len(L1) < 7 Then L1 = VB.StrDup(7 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 4, 1) = "."
            StrOut = StrOut & L1

            If (Delta_Sig_qV_ko_SisDw_D2(i) < 0) Then
            Else
            End If
            L1 = VB.Format(Delta_Sig_qV_ko_SisDw_D2(i), "#####0.00")
            If Len(L1) < 9 Then L1 = VB.StrDup(9 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            StrOut = StrOut & vbCrLf

            ' The second row of the pair starts at the y2 depth, padded to 13 characters so it
            ' aligns under the number and z columns of the first row.
            L1 = VB.Format(y2_SegmA(i), "#########0.00")
            If Len(L1) < 13 Then L1 = VB.StrDup(13 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(QValle, "######0.00")
            If Len(L1) < 10 Then L1 = VB.StrDup(10 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(koA_D2(J), "##0.000")
            If Len(L1) < 7 Then L1 = VB.StrDup(7 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 3, 1) = "."
            StrOut = StrOut & L1

            If (Sig_qV_ko_D2(i) < 0) Then
                L1 = VB.Format(0#, "#####0.00")
            Else
                L1 = VB.Format(Sig_qV_ko_D2(i), "#####0.00")
            End If
            If Len(L1) < 9 Then L1 = VB.StrDup(9 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(QValle * (1 - k_sism_V), "########0.00")
            If Len(L1) < 12 Then L1 = VB.StrDup(12 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(k_sism_H, "#0.0000")
            If Len(L1) < 7 Then L1 = VB.StrDup(7 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 4, 1) = "."
            StrOut = StrOut & L1

            If (Delta_Sig_qV_ko_SisUp_D2(i) < 0) Then
            Else
            End If
            L1 = VB.Format(Delta_Sig_qV_ko_SisUp_D2(i), "#####0.00")
            If Len(L1) < 9 Then L1 = VB.StrDup(9 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(QValle * (1 + k_sism_V), "########0.00")
            If Len(L1) < 12 Then L1 = VB.StrDup(12 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1

            L1 = VB.Format(k_sism_H, "#0.0000")
            If Len(L1) < 7 Then L1 = VB.StrDup(7 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 4, 1) = "."
            StrOut = StrOut & L1

            If (Delta_Sig_qV_ko_SisDw_D2(i) < 0) Then
            Else
            End If
            L1 = VB.Format(Delta_Sig_qV_ko_SisDw_D2(i), "#####0.00")
            If Len(L1) < 9 Then L1 = VB.StrDup(9 - Len(L1), " ") & L1
            Mid(L1, Len(L1) - 2, 1) = "."
            StrOut = StrOut & L1
            StrOut = StrOut & vbCrLf
            StrOut = StrOut & "-----------------------------------------------------------------------------------------------" & vbCrLf



        Next i

        ' Returns the complete M2 table, header included, even when no segments are listed.
        Scrivi_Tens_koV_Sovra_M2 = StrOut

    End Function
End Module
