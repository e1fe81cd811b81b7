' Builds the fixed-width text report of the pressure breakdown along the wall segments for load
' combination 8 or 9, and returns an empty string for any other value of NC. Both branches first
' pick the surcharge factor and its favourable or unfavourable label from the sign and type of the
' surcharge, then write the header block. Next they loop over segments 1 to Nro_SegmA, writing two
' rows per segment, one at each end depth. The function only reads module-level arrays filled
' elsewhere and changes no shared state, so those arrays must already hold the results for NC when
' it is called.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32

Partial Module Module4_Dettagli


    ''' <summary>
    ''' NC selects both the branch and the first index into the RIB_SigmaV/RIB_SigmaVR result
    ''' tables, so the same table pair serves both combinations. Case 8 reads the SisUp soil and
    ''' surcharge arrays and case 9 reads the SisDw ones.
    ''' </summary>
    Function Scrivi_PRESSIONI_Combinazioni_kp_RIB(ByVal NC As Integer) As String

        ' Accumulates the whole report. Because it starts empty and only the two Case branches
        ' assign it, any NC other than 8 or 9 returns "".
        Dim Str1 As String = ""
        ' Has two jobs: first it holds the " Fav."/" Sfav." suffix for the header, then it becomes
        ' the scratch cell for each formatted column. The header line that reads the suffix must
        ' therefore stay ahead of the loop.
        Dim Str2 As String = ""

        Dim i, j As Integer

        ' Surcharge factor used in the header and in every Gamma_Q and Sig_Qd cell of this
        ' combination.
        Dim CSI_QValle As Single

        Select Case NC
            Case 8 'SLE RIB       

                ' Default factor. It stays in force when Tipo_QValle matches none of Tipo_Forza(1)
                ' to (4), and in that case Str2 stays "" and the header shows no Fav./Sfav.
                ' suffix.
                CSI_QValle = Csi2_QValle
                ' With a negative QValle, all four force types keep Csi2_QValle and only the label
                ' changes to " Sfav.".
                If (Tipo_QValle = Tipo_Forza(1)) And (QValle < 0) Then CSI_QValle = Csi2_QValle : Str2 = " Sfav."
                If (Tipo_QValle = Tipo_Forza(2)) And (QValle < 0) Then CSI_QValle = Csi2_QValle : Str2 = " Sfav."
                If (Tipo_QValle = Tipo_Forza(3)) And (QValle < 0) Then CSI_QValle = Csi2_QValle : Str2 = " Sfav."
                If (Tipo_QValle = Tipo_Forza(4)) And (QValle < 0) Then CSI_QValle = Csi2_QValle : Str2 = " Sfav."

                ' With QValle >= 0 the label becomes " Fav.". The factor changes only for type 3
                ' on the line after next.
                If (Tipo_QValle = Tipo_Forza(1)) And (QValle >= 0) Then CSI_QValle = Csi2_QValle : Str2 = " Fav."
                If (Tipo_QValle = Tipo_Forza(2)) And (QValle >= 0) Then CSI_QValle = Csi2_QValle : Str2 = " Fav."
                ' This is the only combination of inputs that zeroes the factor. For example, with
                ' Tipo_QValle = Tipo_Forza(3) and QValle = 10, every Sig_Qd cell below prints
                ' 0.00, whatever the surcharge stress.
                If (Tipo_QValle = Tipo_Forza(3)) And (QValle >= 0) Then CSI_QValle = 0 : Str2 = " Fav."
                If (Tipo_QValle = Tipo_Forza(4)) And (QValle >= 0) Then CSI_QValle = Csi2_QValle : Str2 = " Fav."

                Str1 = ""

                ' The "#" pattern prints NC without padding or decimals. Comb_Description must
                ' have an entry at index NC.
                Str1 = Str1 & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                Str1 = Str1 & "================================================================================================" & vbCrLf
                Str1 = Str1 & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' The soil factor is always printed with the favourable label of Tipo_Forza(1),
                ' independent of the surcharge classification above.
                Str1 = Str1 & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Fav.)" & vbCrLf
                ' Format here uses the current culture, so unlike the table cells this decimal
                ' separator is not forced to a dot.
                Str1 = Str1 & "Spinta del sovracc.: Gamma_Q  = " & Format(CSI_QValle, "0.00") & " (" & Tipo_QValle & Str2 & ")" & vbCrLf
                Str1 = Str1 & "Aliquota Res. Pass.: f_RP     = " & Format(f_Rp, "0.00") & vbCrLf
                Str1 = Str1 & "Coeff. sicurezza:    G_RP     = " & Format(R4_Rp, "0.00") & vbCrLf
                Str1 = Str1 & "------------------------------------------------------------------------------------------------" & vbCrLf
                ' Column widths below are fixed to line up under these titles: 4 for the segment
                ' number, then 9, 10, 8, 10, 12, 7, 10, 12 and 12 characters.
                Str1 = Str1 & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    SigP_Used" & vbCrLf

                ' Units 1, 2 and 3 select t/m2, kg/m2 or kPa labels. Any other value writes no
                ' unit row, and the figures are printed as stored, with no conversion here.
                If Units = 3 Then Str1 = Str1 & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa]       [kPa]  " & vbCrLf
                If Units = 2 Then Str1 = Str1 & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]     [kg/m2] " & vbCrLf
                If Units = 1 Then Str1 = Str1 & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2]      [t/m2]  " & vbCrLf

                Str1 = Str1 & "================================================================================================" & vbCrLf

                ' Each segment gives two data rows plus a dashed separator: the first row at y1
                ' with the "1" arrays and ris1 tables, the second at y2 with the "2" arrays and
                ' ris2 tables.
                For i = 1 To Nro_SegmA

                    j = N_terreno_SegmA(i)

                    ' The leading spaces in the pattern plus the extra space for single digits
                    ' keep the number field at 4 characters. For example, i = 7 gives "   7" and i
                    ' = 12 gives "  12".
                    Str2 = Format(i, "  ##")
                    If (i < 10) Then Str2 = " " & Str2
                    ' When both segment end depths are at or below HwA, the first two characters
                    ' are overwritten with "**" to flag the segment. The field width does not
                    ' change.
                    If (y2_SegmA(i) <= HwA) And (y1_SegmA(i) <= HwA) Then Mid(Str2, 1, 2) = "**"
                    Str1 = Str1 & Str2

                    ' Every numeric cell follows the same three steps: format with two decimals,
                    ' left-pad with spaces to the column width, then overwrite the third-from-last
                    ' character with "." so the decimal mark is a dot even under a comma culture.
                    ' For example, 12.5 under an Italian culture gives "12,50", padded to "
                    ' 12,50", then "    12.50". Values longer than the width are not cut, so they
                    ' push later columns right.
                    Str2 = Format(y1_SegmA(i), "#####0.00")
                    If (Len(Str2) < 9) Then Str2 = StrDup(9 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    ' Negative soil stresses are printed as 0.00. Only the display is clamped; the
                    ' array is unchanged.
                    If (RIB_Sig_effA_SisUp1_D1(i) < 0) Then
                        Str2 = Format(0, "######0.00")
                    Else
                        Str2 = Format(RIB_Sig_effA_SisUp1_D1(i), "######0.00")
                    End If
                    If (Len(Str2) < 10) Then Str2 = StrDup(10 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    ' The same factor is repeated on every row so that each row reads as stress ×
                    ' factor = design stress.
                    Str2 = Format(CSI2(1), "####0.00")
                    If (Len(Str2) < 8) Then Str2 = StrDup(8 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    ' The sign test uses the raw stress before multiplying. A negative stress
                    ' prints 0.00 even if the factor is negative or zero.
                    If (RIB_Sig_effA_SisUp1_D1(i) < 0) Then
                        Str2 = Format(0, "######0.00")
                    Else
                        Str2 = Format(CSI2(1) * RIB_Sig_effA_SisUp1_D1(i), "######0.00")
                    End If
                    If (Len(Str2) < 10) Then Str2 = StrDup(10 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    ' The surcharge stress has a single value per segment, with no 1/2 split, so
                    ' the same figure appears on both rows of the segment.
                    If (RIB_Sig_qV_SisUp_D1(i) < 0) Then
                        Str2 = Format(0, "########0.00")
                    Else
                        Str2 = Format(RIB_Sig_qV_SisUp_D1(i), "########0.00")
                    End If
                    If (Len(Str2) < 12) Then Str2 = StrDup(12 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    ' Only 7 characters wide, so a factor of 100 or more would overflow the
                    ' column.
                    Str2 = Format(CSI_QValle, "###0.00")
                    If (Len(Str2) < 7) Then Str2 = StrDup(7 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    ' Design surcharge equals CSI_QValle times the stress. For example, a factor
                    ' of 1.50 and a stress of 4.00 print 6.00. When the type-3 favourable case set
                    ' the factor to 0, this prints 0.00.
                    If (RIB_Sig_qV_SisUp_D1(i) < 0) Then
                        Str2 = Format(0, "######0.00")
                    Else
                        Str2 = Format(CSI_QValle * RIB_Sig_qV_SisUp_D1(i), "######0.00")
                    End If
                    If (Len(Str2) < 10) Then Str2 = StrDup(10 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    ' Reads the per-combination result tables at (NC, i). They are not recomputed
                    ' from the columns to the left, so this cell need not equal Sig_Td + Sig_Qd.
                    If (RIB_SigmaV_Sism_ris1(NC, i) < 0) Then
                        Str2 = Format(0, "########0.00")
                    Else
                        Str2 = Format(RIB_SigmaV_Sism_ris1(NC, i), "########0.00")
                    End If
                    If (Len(Str2) < 12) Then Str2 = StrDup(12 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    ' Last column of the first row, likewise clamped at zero for display.
                    If (RIB_SigmaVR_Sism_ris1(NC, i) < 0) Then
                        Str2 = Format(0, "########0.00")
                    Else
                        Str2 = Format(RIB_SigmaVR_Sism_ris1(NC, i), "########0.00")
                    End If
                    If (Len(Str2) < 12) Then Str2 = StrDup(12 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    ' Ends the y1 row. The y2 row below has no segment number.
                    Str1 = Str1 & vbCrLf

                    ' The 13-character width equals the 4-character number field plus the
                    ' 9-character z field, so the second depth lines up under the first.
                    Str2 = Format(y2_SegmA(i), "#########0.00")
                    If (Len(Str2) < 13) Then Str2 = StrDup(13 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    ' The second row repeats the first row's layout with the end-2 soil array and
                    ' the ris2 tables.
                    If (RIB_Sig_effA_SisUp2_D1(i) < 0) Then
                        Str2 = Format(0, "######0.00")
                    Else
                        Str2 = Format(RIB_Sig_effA_SisUp2_D1(i), "######0.00")
                    End If
                    If (Len(Str2) < 10) Then Str2 = StrDup(10 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    Str2 = Format(CSI2(1), "####0.00")
                    If (Len(Str2) < 8) Then Str2 = StrDup(8 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    If (RIB_Sig_effA_SisUp2_D1(i) < 0) Then
                        Str2 = Format(0, "######0.00")
                    Else
                        Str2 = Format(CSI2(1) * RIB_Sig_effA_SisUp2_D1(i), "######0.00")
                    End If
                    If (Len(Str2) < 10) Then Str2 = StrDup(10 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    ' Same surcharge stress and factor as on the first row of the segment.
                    If (RIB_Sig_qV_SisUp_D1(i) < 0) Then
                        Str2 = Format(0, "########0.00")
                    Else
                        Str2 = Format(RIB_Sig_qV_SisUp_D1(i), "########0.00")
                    End If
                    If (Len(Str2) < 12) Then Str2 = StrDup(12 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    Str2 = Format(CSI_QValle, "###0.00")
                    If (Len(Str2) < 7) Then Str2 = StrDup(7 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    If (RIB_Sig_qV_SisUp_D1(i) < 0) Then
                        Str2 = Format(0, "######0.00")
                    Else
                        Str2 = Format(CSI_QValle * RIB_Sig_qV_SisUp_D1(i), "######0.00")
                    End If
                    If (Len(Str2) < 10) Then Str2 = StrDup(10 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    ' Same (NC, i) indexing as the first row, taken from the second-end table.
                    If (RIB_SigmaV_Sism_ris2(NC, i) < 0) Then
                        Str2 = Format(0, "########0.00")
                    Else
                        Str2 = Format(RIB_SigmaV_Sism_ris2(NC, i), "########0.00")
                    End If
                    If (Len(Str2) < 12) Then Str2 = StrDup(12 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    If (RIB_SigmaVR_Sism_ris2(NC, i) < 0) Then
                        Str2 = Format(0, "########0.00")
                    Else
                        Str2 = Format(RIB_SigmaVR_Sism_ris2(NC, i), "########0.00")
                    End If
                    If (Len(Str2) < 12) Then Str2 = StrDup(12 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    ' Ends the y2 row. The separator that follows closes the segment's two-row
                    ' block.
                    Str1 = Str1 & vbCrLf

                    Str1 = Str1 & "------------------------------------------------------------------------------------------------" & vbCrLf
                Next i

            ' Mirrors case 8 line for line, except that the soil and surcharge stresses come from
            ' the SisDw arrays. The ris tables are the same, but indexed by NC = 9.
            Case 9 'SLE RIB
                '-----------------------------------------
                '       DA PARETE A VALLE (2)
                '-----------------------------------------

                CSI_QValle = Csi2_QValle
                ' Same surcharge classification as case 8. Str2 is still "" on entry, because only
                ' one Case branch runs per call.
                If (Tipo_QValle = Tipo_Forza(1)) And (QValle < 0) Then CSI_QValle = Csi2_QValle : Str2 = " Sfav."
                If (Tipo_QValle = Tipo_Forza(2)) And (QValle < 0) Then CSI_QValle = Csi2_QValle : Str2 = " Sfav."
                If (Tipo_QValle = Tipo_Forza(3)) And (QValle < 0) Then CSI_QValle = Csi2_QValle : Str2 = " Sfav."
                If (Tipo_QValle = Tipo_Forza(4)) And (QValle < 0) Then CSI_QValle = Csi2_QValle : Str2 = " Sfav."

                If (Tipo_QValle = Tipo_Forza(1)) And (QValle >= 0) Then CSI_QValle = Csi2_QValle : Str2 = " Fav."
                If (Tipo_QValle = Tipo_Forza(2)) And (QValle >= 0) Then CSI_QValle = Csi2_QValle : Str2 = " Fav."
                ' As in case 8, only a type-3 favourable surcharge zeroes the factor.
                If (Tipo_QValle = Tipo_Forza(3)) And (QValle >= 0) Then CSI_QValle = 0 : Str2 = " Fav."
                If (Tipo_QValle = Tipo_Forza(4)) And (QValle >= 0) Then CSI_QValle = Csi2_QValle : Str2 = " Fav."


                Str1 = ""

                Str1 = Str1 & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                Str1 = Str1 & "================================================================================================" & vbCrLf
                Str1 = Str1 & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                Str1 = Str1 & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Fav.)" & vbCrLf
                ' Must stay before the loop, which reuses Str2 as its scratch cell.
                Str1 = Str1 & "Spinta del sovracc.: Gamma_Q  = " & Format(CSI_QValle, "0.00") & " (" & Tipo_QValle & Str2 & ")" & vbCrLf
                Str1 = Str1 & "Aliquota Res. Pass.: f_RP     = " & Format(f_Rp, "0.00") & vbCrLf
                Str1 = Str1 & "Coeff. sicurezza:    G_RP     = " & Format(R4_Rp, "0.00") & vbCrLf
                Str1 = Str1 & "------------------------------------------------------------------------------------------------" & vbCrLf
                Str1 = Str1 & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    SigP_Used" & vbCrLf

                If Units = 3 Then Str1 = Str1 & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa]       [kPa]  " & vbCrLf
                If Units = 2 Then Str1 = Str1 & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]     [kg/m2] " & vbCrLf
                If Units = 1 Then Str1 = Str1 & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2]      [t/m2]  " & vbCrLf

                Str1 = Str1 & "================================================================================================" & vbCrLf

                ' Loop bounds and row layout are identical to case 8. If Nro_SegmA is 0 or less,
                ' only the header is returned.
                For i = 1 To Nro_SegmA

                    j = N_terreno_SegmA(i)

                    Str2 = Format(i, "  ##")
                    If (i < 10) Then Str2 = " " & Str2
                    ' Same "**" flag test on y1 and y2 against HwA as in case 8.
                    If (y2_SegmA(i) <= HwA) And (y1_SegmA(i) <= HwA) Then Mid(Str2, 1, 2) = "**"
                    Str1 = Str1 & Str2

                    Str2 = Format(y1_SegmA(i), "#####0.00")
                    If (Len(Str2) < 9) Then Str2 = StrDup(9 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    ' First-end soil stress from the SisDw array, clamped at zero for display.
                    If (RIB_Sig_effA_SisDw1_D1(i) < 0) Then
                        Str2 = Format(0, "######0.00")
                    Else
                        Str2 = Format(RIB_Sig_effA_SisDw1_D1(i), "######0.00")
                    End If
                    If (Len(Str2) < 10) Then Str2 = StrDup(10 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    Str2 = Format(CSI2(1), "####0.00")
                    If (Len(Str2) < 8) Then Str2 = StrDup(8 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    If (RIB_Sig_effA_SisDw1_D1(i) < 0) Then
                        Str2 = Format(0, "######0.00")
                    Else
                        Str2 = Format(CSI2(1) * RIB_Sig_effA_SisDw1_D1(i), "######0.00")
                    End If
                    If (Len(Str2) < 10) Then Str2 = StrDup(10 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    ' The SisDw surcharge stress is shared by both rows of the segment, as in case
                    ' 8.
                    If (RIB_Sig_qV_SisDw_D1(i) < 0) Then
                        Str2 = Format(0, "########0.00")
                    Else
                        Str2 = Format(RIB_Sig_qV_SisDw_D1(i), "########0.00")
                    End If
                    If (Len(Str2) < 12) Then Str2 = StrDup(12 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    Str2 = Format(CSI_QValle, "###0.00")
                    If (Len(Str2) < 7) Then Str2 = StrDup(7 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    ' If the factor is zero, the design surcharge prints 0.00 for every segment.
                    If (RIB_Sig_qV_SisDw_D1(i) < 0) Then
                        Str2 = Format(0, "######0.00")
                    Else
                        Str2 = Format(CSI_QValle * RIB_Sig_qV_SisDw_D1(i), "######0.00")
                    End If
                    If (Len(Str2) < 10) Then Str2 = StrDup(10 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    ' Result tables at (9, i), formatted with the same 12-character width and
                    ' forced dot.
                    If (RIB_SigmaV_Sism_ris1(NC, i) < 0) Then
                        Str2 = Format(0, "########0.00")
                    Else
                        Str2 = Format(RIB_SigmaV_Sism_ris1(NC, i), "########0.00")
                    End If
                    If (Len(Str2) < 12) Then Str2 = StrDup(12 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    If (RIB_SigmaVR_Sism_ris1(NC, i) < 0) Then
                        Str2 = Format(0, "########0.00")
                    Else
                        Str2 = Format(RIB_SigmaVR_Sism_ris1(NC, i), "########0.00")
                    End If
                    If (Len(Str2) < 12) Then Str2 = StrDup(12 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    Str1 = Str1 & vbCrLf

                    ' Second row of the segment at the y2 depth, indented to line up under the
                    ' first row's z column.
                    Str2 = Format(y2_SegmA(i), "#########0.00")
                    If (Len(Str2) < 13) Then Str2 = StrDup(13 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    ' Second-end soil stress from the SisDw array, with the same clamp and the
                    ' same factor as the first row.
                    If (RIB_Sig_effA_SisDw2_D1(i) < 0) Then
                        Str2 = Format(0, "######0.00")
                    Else
                        Str2 = Format(RIB_Sig_effA_SisDw2_D1(i), "######0.00")
                    End If
                    If (Len(Str2) < 10) Then Str2 = StrDup(10 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    Str2 = Format(CSI2(1), "####0.00")
                    If (Len(Str2) < 8) Then Str2 = StrDup(8 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    If (RIB_Sig_effA_SisDw2_D1(i) < 0) Then
                        Str2 = Format(0, "######0.00")
                    Else
                        Str2 = Format(CSI2(1) * RIB_Sig_effA_SisDw2_D1(i), "######0.00")
                    End If
                    If (Len(Str2) < 10) Then Str2 = StrDup(10 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    ' Repeated on the second row, as in case 8, so both rows carry a full
                    ' Sig_Q/Gamma_Q/Sig_Qd set.
                    If (RIB_Sig_qV_SisDw_D1(i) < 0) Then
                        Str2 = Format(0, "########0.00")
                    Else
                        Str2 = Format(RIB_Sig_qV_SisDw_D1(i), "########0.00")
                    End If
                    If (Len(Str2) < 12) Then Str2 = StrDup(12 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    Str2 = Format(CSI_QValle, "###0.00")
                    If (Len(Str2) < 7) Then Str2 = StrDup(7 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    If (RIB_Sig_qV_SisDw_D1(i) < 0) Then
                        Str2 = Format(0, "######0.00")
                    Else
                        Str2 = Format(CSI_QValle * RIB_Sig_qV_SisDw_D1(i), "######0.00")
                    End If
                    If (Len(Str2) < 10) Then Str2 = StrDup(10 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    ' Second-end result tables at (9, i), clamped at zero.
                    If (RIB_SigmaV_Sism_ris2(NC, i) < 0) Then
                        Str2 = Format(0, "########0.00")
                    Else
                        Str2 = Format(RIB_SigmaV_Sism_ris2(NC, i), "########0.00")
                    End If
                    If (Len(Str2) < 12) Then Str2 = StrDup(12 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2


                    If (RIB_SigmaVR_Sism_ris2(NC, i) < 0) Then
                        Str2 = Format(0, "########0.00")
                    Else
                        Str2 = Format(RIB_SigmaVR_Sism_ris2(NC, i), "########0.00")
                    End If
                    If (Len(Str2) < 12) Then Str2 = StrDup(12 - Len(Str2), " ") & Str2
                    Mid(Str2, Len(Str2) - 2, 1) = "."
                    Str1 = Str1 & Str2

                    Str1 = Str1 & vbCrLf

                    Str1 = Str1 & "------------------------------------------------------------------------------------------------" & vbCrLf
                Next i

        End Select

        ' The caller gets one block of text with CRLF line ends, or "" when NC is not 8 or 9.
        Return Str1

    End Function

End Module
