' Builds fixed-width text tables of effective passive soil stresses per soil segment, plus the
' heading of the at-rest stress table. The two table functions read module-level arrays indexed 1
' to Nro_SegmA, which must already hold results before either is called, and each returns its
' whole report as one string. They share the same layout and static columns and differ only in
' which seismic coefficient and seismic arrays feed the Sisma Up and Sisma Dw columns. Each
' segment gives two lines, one at depth y1 and one at y2, then a dashed separator. Every number is
' right-aligned to a fixed width and gets a period as decimal separator, so columns stay under the
' header in any locale.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Module4_Dettagli


    ''' <summary>
    ''' Returns the legend, the column header and two rows per segment. Static columns come from
    ''' SigmaTA_v1_D2/SigmaTA_v2_D2, kpA_D2 and Sig_effA_kp1_D2/Sig_effA_kp2_D2. Seismic columns
    ''' take the static vertical stress scaled by k_sism_V and pair it with kp_SisUpA_D2 or
    ''' kp_SisDwA_D2 and the matching Sig_effA_SisUp/SisDw arrays.
    ''' </summary>
    Function Scrivi_Tens_kp_Terreno_M2() As String
        Dim Dq As String
        Dim k_terreno As Integer
        Dim i As Integer


        ' The function name is the accumulator: every block below appends to it, and whatever it
        ' holds at End Function is the result.
        Scrivi_Tens_kp_Terreno_M2 = ""
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "*****  TENSIONI PASSIVE EFFICACI STRATI DI VALLE  *****" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "                   ( MONONOBE - OKABE  )               " & vbCrLf
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "-------------------------------------------------------" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "Legenda:  " & vbCrLf
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "z          = Quota a partire dal piano fondazione" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "sig_V      = Tensione verticale efficace" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "kp         = coefficiente di spinta passiva" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "sig_p      = Tensione passiva efficace" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "sig_p = sig_V * kp + 2 c Radq(kp)" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "**         = Tratto sotto falda           " & vbCrLf
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "===============================================================================================" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "TENSIONI EFFICACI PASSIVE - SOLO TERRENO - (Coeff. parziali M2)                                " & vbCrLf
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "===============================================================================================" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        ' Field widths used in the loop are 4 (tratto), 9 (z), 10 (sig_V), 7 (kp) and 9 (sig_p),
        ' then 12, 7 and 9 for each seismic group, so the header labels must keep these spacings.
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "Tratto     z      sig_V    kp     sig_p       sig_V    kp     sig_p       sig_V    kp     sig_p" & vbCrLf
        ' Units only chooses the label row. The stored values are printed as they are, with no
        ' conversion. A Units value other than 1, 2 or 3 leaves the table with no unit row.
        If Units = 3 Then
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        End If
        If Units = 2 Then
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        End If
        If Units = 1 Then

            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        End If
        Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "===============================================================================================" & vbCrLf

        ' Segments are read from index 1. If Nro_SegmA is zero or negative, the loop does not run
        ' and the result holds only the legend and header.
        For k_terreno = 1 To Nro_SegmA
            i = N_terreno_SegmA(k_terreno)
            ' The literal spaces in the pattern are kept, so 3 becomes "  3" and 12 becomes "
            ' 12". The extra space for numbers below 10 makes both 4 characters wide. A
            ' three-digit number is 5 wide and shifts the row.
            Dq = VB.Format(k_terreno, "  ##")
            If k_terreno < 10 Then Dq = " " & Dq
            ' A segment is marked as being under water only when both its ends are at or below
            ' HwA. The first two characters are overwritten, for example "   3" becomes "** 3" and
            ' "  12" becomes "**12".
            If y2_SegmA(k_terreno) <= HwA And y1_SegmA(k_terreno) <= HwA Then Mid(Dq, 1, 2) = "**"
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' Example: y1 = 1.5 formats as "1,50" under a comma locale, is padded to "     1,50"
            ' (9 characters), and then character 7 is set to give "     1.50".
            Dq = VB.Format(y1_SegmA(k_terreno), "#####0.00")
            ' Padding only right-aligns shorter values. A value longer than the width is kept
            ' whole and pushes the rest of the row to the right.
            If Len(Dq) < 9 Then Dq = StrDup(9 - Len(Dq), " ") & Dq
            ' Format uses the current culture's decimal separator. With exactly two decimals in
            ' the pattern, the third character from the end is always that separator, so replacing
            ' it prints a period in every locale.
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' Effective vertical stress at the y1 end of the segment, right-aligned in 10
            ' characters.
            Dq = VB.Format(SigmaTA_v1_D2(k_terreno), "######0.00")
            If Len(Dq) < 10 Then Dq = StrDup(10 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' kp has three decimals, so its separator is the fourth character from the end, which
            ' is why the offset is Len - 3 here and not Len - 2.
            Dq = VB.Format(kpA_D2(k_terreno), "##0.000")
            If Len(Dq) < 7 Then Dq = StrDup(7 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 3, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' A negative passive stress is shown as 0.00. Only the printed text is clamped. The
            ' array keeps its value.
            If Sig_effA_kp1_D2(k_terreno) < 0 Then
                Dq = VB.Format(0.0, "#####0.00")
            Else
                Dq = VB.Format(Sig_effA_kp1_D2(k_terreno), "#####0.00")
            End If
            If Len(Dq) < 9 Then Dq = StrDup(9 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' The upward seismic vertical stress is computed here rather than read from an array.
            ' For example, with sig_V 50 and k_sism_V 0.1 it prints 45.00. The 12-character width
            ' includes the gap that separates this group from the static one.
            Dq = VB.Format(SigmaTA_v1_D2(k_terreno) * (1 - k_sism_V), "########0.00")
            If Len(Dq) < 12 Then Dq = StrDup(12 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' Upward seismic kp, laid out like the static kp: three decimals and a period forced
            ' at Len - 3.
            Dq = VB.Format(kp_SisUpA_D2(k_terreno), "##0.000")
            If Len(Dq) < 7 Then Dq = StrDup(7 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 3, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' Same clamp to 0.00 as the static column, applied to the upward seismic passive
            ' stress.
            If Sig_effA_SisUp1_D2(k_terreno) < 0 Then
                Dq = VB.Format(0.0, "#####0.00")
            Else
                Dq = VB.Format(Sig_effA_SisUp1_D2(k_terreno), "#####0.00")
            End If
            If Len(Dq) < 9 Then Dq = StrDup(9 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq


            ' The downward case scales by (1 + k_sism_V). With the same figures, 50 and 0.1 give
            ' 55.00.
            Dq = VB.Format(SigmaTA_v1_D2(k_terreno) * (1 + k_sism_V), "########0.00")
            If Len(Dq) < 12 Then Dq = StrDup(12 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' Downward seismic kp, formatted in 7 characters with three decimals.
            Dq = VB.Format(kp_SisDwA_D2(k_terreno), "##0.000")
            If Len(Dq) < 7 Then Dq = StrDup(7 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 3, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' Downward seismic passive stress, with negatives printed as 0.00.
            If Sig_effA_SisDw1_D2(k_terreno) < 0 Then
                Dq = VB.Format(0.0, "#####0.00")
            Else
                Dq = VB.Format(Sig_effA_SisDw1_D2(k_terreno), "#####0.00")
            End If
            If Len(Dq) < 9 Then Dq = StrDup(9 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq
            ' Ends the y1 row. The y2 row of the same segment follows directly below it.
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & vbCrLf

            ' The second row has no tratto field, so z takes 13 characters (4 + 9) and lines up
            ' under the z of the row above.
            Dq = VB.Format(y2_SegmA(k_terreno), "#########0.00")
            If Len(Dq) < 13 Then Dq = StrDup(13 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' Vertical stress at the y2 end comes from the second-end array. Every later column on
            ' this row uses the second-end arrays too.
            Dq = VB.Format(SigmaTA_v2_D2(k_terreno), "######0.00")
            If Len(Dq) < 10 Then Dq = StrDup(10 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' The same kpA_D2 value as on the y1 row is printed again, because the code keeps one
            ' kp per segment.
            Dq = VB.Format(kpA_D2(k_terreno), "##0.000")
            If Len(Dq) < 7 Then Dq = StrDup(7 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 3, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' Static passive stress at y2, with the same clamp to 0.00 as at y1.
            If Sig_effA_kp2_D2(k_terreno) < 0 Then
                Dq = VB.Format(0.0, "#####0.00")
            Else
                Dq = VB.Format(Sig_effA_kp2_D2(k_terreno), "#####0.00")
            End If
            If Len(Dq) < 9 Then Dq = StrDup(9 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' The same (1 - k_sism_V) scaling is applied to the y2 vertical stress, so both ends
            ' share one seismic coefficient.
            Dq = VB.Format(SigmaTA_v2_D2(k_terreno) * (1 - k_sism_V), "########0.00")
            If Len(Dq) < 12 Then Dq = StrDup(12 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' Upward seismic kp is repeated from the y1 row, since it is also one value per
            ' segment.
            Dq = VB.Format(kp_SisUpA_D2(k_terreno), "##0.000")
            If Len(Dq) < 7 Then Dq = StrDup(7 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 3, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' Upward seismic passive stress at y2, with negatives shown as 0.00.
            If Sig_effA_SisUp2_D2(k_terreno) < 0 Then
                Dq = VB.Format(0.0, "#####0.00")
            Else
                Dq = VB.Format(Sig_effA_SisUp2_D2(k_terreno), "#####0.00")
            End If
            If Len(Dq) < 9 Then Dq = StrDup(9 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq


            ' Downward seismic vertical stress at y2, computed with (1 + k_sism_V).
            Dq = VB.Format(SigmaTA_v2_D2(k_terreno) * (1 + k_sism_V), "########0.00")
            If Len(Dq) < 12 Then Dq = StrDup(12 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' Downward seismic kp, the same per-segment value as on the y1 row.
            Dq = VB.Format(kp_SisDwA_D2(k_terreno), "##0.000")
            If Len(Dq) < 7 Then Dq = StrDup(7 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 3, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq

            ' Downward seismic passive stress at y2, clamped for display only.
            If Sig_effA_SisDw2_D2(k_terreno) < 0 Then
                Dq = VB.Format(0.0, "#####0.00")
            Else
                Dq = VB.Format(Sig_effA_SisDw2_D2(k_terreno), "#####0.00")
            End If
            If Len(Dq) < 9 Then Dq = StrDup(9 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & Dq
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & vbCrLf

            ' One dashed line closes each segment's pair of rows. The last segment also ends with
            ' one, so there is no separate closing rule.
            Scrivi_Tens_kp_Terreno_M2 = Scrivi_Tens_kp_Terreno_M2 & "-----------------------------------------------------------------------------------------------" & vbCrLf
        Next k_terreno

    End Function

    ''' <summary>
    ''' Same layout, legend and static columns as the M2 table above. The Sisma Up and Sisma Dw
    ''' columns instead use RIB_k_sism_V, RIB_kp_SisUpA_D2/RIB_kp_SisDwA_D2 and the RIB_Sig_effA
    ''' arrays. Changes to formatting widths must be made in both functions to keep the two tables
    ''' alike.
    ''' </summary>
    Function Scrivi_Tens_kp_Terreno_M2_RIB() As String
        Dim Dq As String
        Dim k_terreno As Integer
        Dim i As Integer


        Scrivi_Tens_kp_Terreno_M2_RIB = ""
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "*** TENSIONI PASSIVE EFFICACI STRATI DI VALLE  ***" & vbCrLf
        ' Only the title lines differ from the M2 table. They state that these values serve the
        ' seismic overturning checks alone.
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "    PER LE SOLE VERIFICHE A RIBALTAMENTO IN CONDIZIONI SISMICHE (NTC18 - 7.11.6.2.1) " & vbCrLf
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "-------------------------------------------------------------------------------------" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "Legenda:  " & vbCrLf
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "z          = Quota a partire dal piano fondazione" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "sig_V      = Tensione verticale efficace" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "kp         = coefficiente di spinta passiva" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "sig_p      = Tensione passiva efficace" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "sig_p = sig_V * kp + 2 c Radq(kp)" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "**         = Tratto sotto falda           " & vbCrLf
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "===============================================================================================" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "TENSIONI EFFICACI PASSIVE - SOLO TERRENO - (Coeff. parziali M2)                                " & vbCrLf
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "===============================================================================================" & vbCrLf
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "Tratto     z      sig_V    kp     sig_p       sig_V    kp     sig_p       sig_V    kp     sig_p" & vbCrLf
        ' Unit labels follow the same rule as in the M2 table. Units outside 1 to 3 prints no unit
        ' row.
        If Units = 3 Then
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        End If
        If Units = 2 Then
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        End If
        If Units = 1 Then

            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        End If
        Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "===============================================================================================" & vbCrLf

        ' Same 1-based loop over Nro_SegmA. With no segments, only the header is returned.
        For k_terreno = 1 To Nro_SegmA
            i = N_terreno_SegmA(k_terreno)
            ' Tratto number, 4 characters wide for numbers up to 99, built exactly as in the M2
            ' table.
            Dq = VB.Format(k_terreno, "  ##")
            If k_terreno < 10 Then Dq = " " & Dq
            ' Same under-water marking: both ends must be at or below HwA.
            If y2_SegmA(k_terreno) <= HwA And y1_SegmA(k_terreno) <= HwA Then Mid(Dq, 1, 2) = "**"
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            Dq = VB.Format(y1_SegmA(k_terreno), "#####0.00")
            If Len(Dq) < 9 Then Dq = StrDup(9 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            Dq = VB.Format(SigmaTA_v1_D2(k_terreno), "######0.00")
            If Len(Dq) < 10 Then Dq = StrDup(10 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            Dq = VB.Format(kpA_D2(k_terreno), "##0.000")
            If Len(Dq) < 7 Then Dq = StrDup(7 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 3, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            ' The static passive stress is read from the same Sig_effA_kp1_D2 array as in the M2
            ' table. Only the seismic groups change.
            If Sig_effA_kp1_D2(k_terreno) < 0 Then
                Dq = VB.Format(0.0, "#####0.00")
            Else
                Dq = VB.Format(Sig_effA_kp1_D2(k_terreno), "#####0.00")
            End If
            If Len(Dq) < 9 Then Dq = StrDup(9 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            ' The vertical stress is scaled with RIB_k_sism_V instead of k_sism_V. With sig_V 50
            ' and RIB_k_sism_V 0.05 it prints 47.50.
            Dq = VB.Format(SigmaTA_v1_D2(k_terreno) * (1 - RIB_k_sism_V), "########0.00")
            If Len(Dq) < 12 Then Dq = StrDup(12 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            ' Upward kp taken from the RIB_ array, formatted with three decimals and the separator
            ' fixed at Len - 3.
            Dq = VB.Format(RIB_kp_SisUpA_D2(k_terreno), "##0.000")
            If Len(Dq) < 7 Then Dq = StrDup(7 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 3, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            ' Upward passive stress from the RIB_ array, printed as 0.00 when negative.
            If RIB_Sig_effA_SisUp1_D2(k_terreno) < 0 Then
                Dq = VB.Format(0.0, "#####0.00")
            Else
                Dq = VB.Format(RIB_Sig_effA_SisUp1_D2(k_terreno), "#####0.00")
            End If
            If Len(Dq) < 9 Then Dq = StrDup(9 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq


            ' The downward case uses (1 + RIB_k_sism_V). With the same figures, 50 gives 52.50.
            Dq = VB.Format(SigmaTA_v1_D2(k_terreno) * (1 + RIB_k_sism_V), "########0.00")
            If Len(Dq) < 12 Then Dq = StrDup(12 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            ' Downward kp from the RIB_ array, one value per segment.
            Dq = VB.Format(RIB_kp_SisDwA_D2(k_terreno), "##0.000")
            If Len(Dq) < 7 Then Dq = StrDup(7 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 3, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            ' Downward passive stress from the RIB_ array, clamped for display only.
            If RIB_Sig_effA_SisDw1_D2(k_terreno) < 0 Then
                Dq = VB.Format(0.0, "#####0.00")
            Else
                Dq = VB.Format(RIB_Sig_effA_SisDw1_D2(k_terreno), "#####0.00")
            End If
            If Len(Dq) < 9 Then Dq = StrDup(9 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & vbCrLf

            ' The second row again starts with a 13-character z so that it aligns with the tratto
            ' and z fields above.
            Dq = VB.Format(y2_SegmA(k_terreno), "#########0.00")
            If Len(Dq) < 13 Then Dq = StrDup(13 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            Dq = VB.Format(SigmaTA_v2_D2(k_terreno), "######0.00")
            If Len(Dq) < 10 Then Dq = StrDup(10 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            Dq = VB.Format(kpA_D2(k_terreno), "##0.000")
            If Len(Dq) < 7 Then Dq = StrDup(7 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 3, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            ' Static passive stress at y2 comes from the same array used by the M2 table.
            If Sig_effA_kp2_D2(k_terreno) < 0 Then
                Dq = VB.Format(0.0, "#####0.00")
            Else
                Dq = VB.Format(Sig_effA_kp2_D2(k_terreno), "#####0.00")
            End If
            If Len(Dq) < 9 Then Dq = StrDup(9 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            ' Upward seismic vertical stress at y2, scaled with RIB_k_sism_V.
            Dq = VB.Format(SigmaTA_v2_D2(k_terreno) * (1 - RIB_k_sism_V), "########0.00")
            If Len(Dq) < 12 Then Dq = StrDup(12 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            Dq = VB.Format(RIB_kp_SisUpA_D2(k_terreno), "##0.000")
            If Len(Dq) < 7 Then Dq = StrDup(7 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 3, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            ' Upward passive stress at y2 from the RIB_ array, with negatives shown as 0.00.
            If RIB_Sig_effA_SisUp2_D2(k_terreno) < 0 Then
                Dq = VB.Format(0.0, "#####0.00")
            Else
                Dq = VB.Format(RIB_Sig_effA_SisUp2_D2(k_terreno), "#####0.00")
            End If
            If Len(Dq) < 9 Then Dq = StrDup(9 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq


            ' Downward seismic vertical stress at y2, scaled with (1 + RIB_k_sism_V).
            Dq = VB.Format(SigmaTA_v2_D2(k_terreno) * (1 + RIB_k_sism_V), "########0.00")
            If Len(Dq) < 12 Then Dq = StrDup(12 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            Dq = VB.Format(RIB_kp_SisDwA_D2(k_terreno), "##0.000")
            If Len(Dq) < 7 Then Dq = StrDup(7 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 3, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq

            ' Downward passive stress at y2 from the RIB_ array, with negatives shown as 0.00.
            If RIB_Sig_effA_SisDw2_D2(k_terreno) < 0 Then
                Dq = VB.Format(0.0, "#####0.00")
            Else
                Dq = VB.Format(RIB_Sig_effA_SisDw2_D2(k_terreno), "#####0.00")
            End If
            If Len(Dq) < 9 Then Dq = StrDup(9 - Len(Dq), " ") & Dq
            Mid(Dq, Len(Dq) - 2, 1) = "."
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & Dq
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & vbCrLf

            ' Dashed line after each segment, as in the M2 table.
            Scrivi_Tens_kp_Terreno_M2_RIB = Scrivi_Tens_kp_Terreno_M2_RIB & "-----------------------------------------------------------------------------------------------" & vbCrLf
        Next k_terreno

    End Function


    ''' <summary>
    ''' Returns only the title block and legend of the at-rest stress table. It builds no unit row,
    ''' no column header and no data rows, and it reads no module state, so it gives the same text
    ''' on every call.
    ''' </summary>
    Function Scrivi_intestazione_Tensioni_ko_Monte() As String
        Scrivi_intestazione_Tensioni_ko_Monte = ""
        ' The two leading blank lines set this block apart from whatever text it is appended to.
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & vbCrLf
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & vbCrLf
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & "*** TENSIONI A RIPOSO EFFICACI LUNGO L'ELEVAZIONE ***" & vbCrLf
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & "-----------------------------------------------------" & vbCrLf
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & "           SPOSTAMENTI IMPEDITI - SPINTE Ko          " & vbCrLf
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & "-----------------------------------------------------" & vbCrLf
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & "Legenda:  " & vbCrLf
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & "z          = Quota a partire dal piano fondazione" & vbCrLf
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & "sig_V      = Tensione verticale efficace" & vbCrLf
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & "ko         = coefficiente di spinta 'a riposo'" & vbCrLf
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & "sig_H      = Tensione orizzontale efficace" & vbCrLf
        ' Besides the static terms, the legend defines kH and D_sig_H, so the rows that follow
        ' this heading carry a seismic stress increment.
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & "kH         = coefficiente accelerazione sismica orizzontale" & vbCrLf
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & "D_sig_H    = Incremento sismico di Tensione efficace" & vbCrLf
        ' The under-water marker is explained as "**" here too, matching the mark used in the
        ' passive tables.
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & "**         = Tratto parete sotto falda           " & vbCrLf
        Scrivi_intestazione_Tensioni_ko_Monte = Scrivi_intestazione_Tensioni_ko_Monte & "" & vbCrLf
    End Function


End Module
