' Builds a fixed-width text table of segment forces for load combination NC and returns it as one
' CRLF-delimited string. All three functions write the same title, double rule, two-line column
' header and single rules, then one row per segment. The rows are read from geometry and force
' arrays shared at module level, so those arrays must already hold results for NC before a call. A
' segment whose split-depth entry for NC is nonzero prints as a force row ending at that depth,
' followed by a row of dashes down to the segment's y2. Every number is left-padded to its column
' width and has its decimal separator replaced by a dot.
Partial Module Module4_Dettagli

    ''' <summary>
    ''' Lists the N_Segmenti segments. Forces come from the S_Stat_* arrays when NC is 3 or less and
    ''' from S_Sism_* otherwise. The two tests are complementary, so each row gets exactly one force
    ''' block and exactly one line break from it.
    ''' </summary>
    Function Scrivi_FORZE_Combinazioni_ko(ByVal NC As Integer) As String
        Dim Testo As String = ""
        ' 
        Testo = Testo & vbCrLf
        ' 
        Testo = Testo & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
        ' 
        Testo = Testo & "===========================================================================================" & vbCrLf
        ' 
        Testo = Testo & "Tratto   da z    a z     Csi    Delta   Alpha     F_T       F_x       F_y      x_P    y_P  " & vbCrLf
        ' Only Units values 3, 2 and 1 add the units line. Any other value leaves the header with
        ' just the column titles, and the data rows are written unchanged, since no conversion is
        ' applied here.
        If Units = 3 Then Testo = Testo & "  n.      [m]    [m]     [°]     [°]     [°]      [kN]      [kN]      [kN]     [m]    [m]  " & vbCrLf
        If Units = 2 Then Testo = Testo & "  n.      [m]    [m]     [°]     [°]     [°]      [kg]      [kg]      [kg]     [m]    [m]  " & vbCrLf
        If Units = 1 Then Testo = Testo & "  n.      [m]    [m]     [°]     [°]     [°]      [t]       [t]       [t]      [m]    [m]  " & vbCrLf
        '
        Testo = Testo & "-------------------------------------------------------------------------------------------" & vbCrLf
        '
        Dim Temp As String
        Dim Jt As Integer
        ' Single values are shown rounded to two decimals by the formats below, so the report can
        ' differ from the stored value in the third decimal.
        Dim Csi, Delta, Alpha As Single
        ' 
        ' Scrive i dati inseriti dal programma
        ' 
        For JJ As Integer = 1 To N_Segmenti
            Jt = N_terreno_Segm(JJ)
            Csi = Csi_Segm(JJ)
            Delta = 0
            ' With Delta fixed at zero, Alpha reduces to 90 minus the segment's Csi. For example,
            ' Csi = 70 gives Alpha = 20, printed as "   20.00".
            Alpha = 90.0 - Csi + Delta
            '
            Temp = Format(JJ, " ##")
            ' The format yields a leading space plus the digits, so below 10 one more space is
            ' added to keep the column three characters wide: 5 becomes "  5" while 12 stays "
            ' 12".
            If JJ < 10 Then Temp = " " & Temp
            Testo = Testo & Temp
            '
            Temp = Format(y1_Segm(JJ), "######0.00")
            ' Left-padding keeps the columns aligned. A value longer than the width is not cut, so
            ' it shifts the rest of that row to the right.
            If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
            ' Format uses the current culture's separator. The fixed two decimals always put it
            ' third from the end, and it is overwritten there with a dot. Under a comma locale
            ' 12.5 formats as "12,50", pads to "     12,50" and ends as "     12.50".
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            If y_Sigma_0(NC, JJ) <> 0 Then
                ' A nonzero y_Sigma_0 entry for this combination replaces y2 in the "a z" column,
                ' so the force row covers only y1 down to that depth. The rest of the segment is
                ' printed as an extra row after the forces. Zero means the segment is not split.
                Temp = Format(y_Sigma_0(NC, JJ), "###0.00")
                If Len(Temp) < 7 Then Temp = StrDup(7 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
            Else
                ' Unsplit segment: the row spans y1 to y2.
                Temp = Format(y2_Segm(JJ), "###0.00")
                If Len(Temp) < 7 Then Temp = StrDup(7 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
            End If
            '
            Temp = Format(Csi, "####0.00")
            If Len(Temp) < 8 Then Temp = StrDup(8 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            Temp = Format(Delta, "#####0.00")
            If Len(Temp) < 9 Then Temp = StrDup(9 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            Temp = Format(Alpha, "####0.00")
            If Len(Temp) < 8 Then Temp = StrDup(8 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            '
            If NC <= 3 Then
                '
                Temp = Format(S_Stat_FT(NC, JJ), "######0.00")
                ' F_T, F_x and F_y take width 10, and the point coordinates x_P and y_P take
                ' widths 8 and 7. The same widths are used in every force block of these tables,
                ' so the columns line up whichever arrays are read.
                If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(S_Stat_FX(NC, JJ), "######0.00")
                If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(S_Stat_FY(NC, JJ), "######0.00")
                If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(S_Stat_Px(NC, JJ), "####0.00")
                If Len(Temp) < 8 Then Temp = StrDup(8 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(S_Stat_Py(NC, JJ), "###0.00")
                If Len(Temp) < 7 Then Temp = StrDup(7 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Testo = Testo & vbCrLf
            End If

            '
            If NC > 3 Then
                '
                Temp = Format(S_Sism_FT(NC, JJ), "######0.00")
                ' Same layout and widths as the static block, but read from S_Sism_*. It is
                ' reached for any NC above 3, so those arrays must be sized and filled for that
                ' index.
                If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(S_Sism_FX(NC, JJ), "######0.00")
                If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(S_Sism_FY(NC, JJ), "######0.00")
                If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(S_Sism_Px(NC, JJ), "####0.00")
                If Len(Temp) < 8 Then Temp = StrDup(8 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(S_Sism_Py(NC, JJ), "###0.00")
                If Len(Temp) < 7 Then Temp = StrDup(7 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Testo = Testo & vbCrLf
            End If

            ' Second row of a split segment. The depth is padded to 13 characters, which spans the
            ' 3-character number column plus the 10-character "da z" column, so it lands under "da
            ' z". For example, 2.5 becomes "         2.50". y2 then follows under "a z", and the
            ' remaining columns carry dashes instead of values.
            If y_Sigma_0(NC, JJ) <> 0 Then
                Temp = Format(y_Sigma_0(NC, JJ), "#########0.00")
                If Len(Temp) < 13 Then Temp = StrDup(13 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(y2_Segm(JJ), "###0.00")
                If Len(Temp) < 7 Then Temp = StrDup(7 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                ' 
                Testo = Testo & "     -        -       -         -         -         -       -      -"
                Testo = Testo & vbCrLf
            End If

            '
        Next JJ
        '
        Testo = Testo & "-------------------------------------------------------------------------------------------" & vbCrLf
        ' 
        Return Testo
        '
    End Function
    ''' <summary>
    ''' Same table for the Nro_SegmA segments. It reads the ...SegmA geometry arrays and y_SigmaV_0
    ''' as the split depth. Forces come from SV_Stat_* for NC up to 3 and from SV_Sism_* above 3.
    ''' </summary>
    Function Scrivi_FORZE_Combinazioni_kp_VALLE(ByVal NC As Integer) As String
        Dim Testo As String = ""
        ' 
        Testo = Testo & vbCrLf
        ' 
        Testo = Testo & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
        ' 
        Testo = Testo & "===========================================================================================" & vbCrLf
        ' 
        Testo = Testo & "Tratto   da z    a z     Csi    Delta   Alpha     F_T       F_x       F_y      x_P    y_P  " & vbCrLf
        If Units = 3 Then Testo = Testo & "  n.      [m]    [m]     [°]     [°]     [°]      [kN]      [kN]      [kN]     [m]    [m]  " & vbCrLf
        If Units = 2 Then Testo = Testo & "  n.      [m]    [m]     [°]     [°]     [°]      [kg]      [kg]      [kg]     [m]    [m]  " & vbCrLf
        If Units = 1 Then Testo = Testo & "  n.      [m]    [m]     [°]     [°]     [°]      [t]       [t]       [t]      [m]    [m]  " & vbCrLf
        '
        Testo = Testo & "-------------------------------------------------------------------------------------------" & vbCrLf
        Dim Temp As String
        Dim Jt As Integer
        Dim Csi, Delta, Alpha, UA, UB, UC, UD, UE, UF, UG, UH, UI As Single
        ' 
        ' Scrive i dati inseriti dal programma
        ' 
        For JJ As Integer = 1 To Nro_SegmA
            Jt = N_terreno_SegmA(JJ)
            ' Csi is fixed at 90 for every row here, and Delta is zero, so Alpha is always 0. The
            ' three angle columns therefore always print 90.00, 0.00 and 0.00, whatever the
            ' segment.
            Csi = 90
            Delta = 0
            Alpha = 90.0 - Csi + Delta
            '
            Temp = Format(JJ, " ##")
            ' Row numbers use the same three-character rule: 3 becomes "  3" and 10 stays " 10". A
            ' count of 100 or more widens the column and shifts that row.
            If JJ < 10 Then Temp = " " & Temp
            Testo = Testo & Temp
            '
            Temp = Format(y1_SegmA(JJ), "######0.00")
            If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
            ' Negative values keep their sign ahead of the digits, so the dot still lands
            ' correctly: -4.2 formats as "-4,20" under a comma locale, pads to "     -4,20" and
            ' becomes "     -4.20".
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            If y_SigmaV_0(NC, JJ) <> 0 Then
                Temp = Format(y_SigmaV_0(NC, JJ), "###0.00")
                If Len(Temp) < 7 Then Temp = StrDup(7 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
            Else
                Temp = Format(y2_SegmA(JJ), "###0.00")
                If Len(Temp) < 7 Then Temp = StrDup(7 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
            End If
            '
            Temp = Format(Csi, "####0.00")
            If Len(Temp) < 8 Then Temp = StrDup(8 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            Temp = Format(Delta, "#####0.00")
            If Len(Temp) < 9 Then Temp = StrDup(9 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            Temp = Format(Alpha, "####0.00")
            If Len(Temp) < 8 Then Temp = StrDup(8 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            '
            If NC <= 3 Then
                '
                Temp = Format(SV_Stat_FT(NC, JJ), "######0.00")
                If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(SV_Stat_FX(NC, JJ), "######0.00")
                If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(SV_Stat_FY(NC, JJ), "######0.00")
                If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(SV_Stat_Px(NC, JJ), "####0.00")
                If Len(Temp) < 8 Then Temp = StrDup(8 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(SV_Stat_Py(NC, JJ), "###0.00")
                If Len(Temp) < 7 Then Temp = StrDup(7 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Testo = Testo & vbCrLf
            End If
            '

            If NC > 3 Then
                '
                Temp = Format(SV_Sism_FT(NC, JJ), "######0.00")
                ' Seismic block for NC above 3, read from SV_Sism_*. It is the only force block
                ' written for those combinations, so the row ends with its line break.
                If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(SV_Sism_FX(NC, JJ), "######0.00")
                If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(SV_Sism_FY(NC, JJ), "######0.00")
                If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(SV_Sism_Px(NC, JJ), "####0.00")
                If Len(Temp) < 8 Then Temp = StrDup(8 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(SV_Sism_Py(NC, JJ), "###0.00")
                If Len(Temp) < 7 Then Temp = StrDup(7 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Testo = Testo & vbCrLf
            End If

            ' Continuation row for a split segment. The depth is padded to 13 characters so it
            ' sits under "da z", y2 under "a z", then dashes, using the same column layout as the
            ' first table.
            If y_SigmaV_0(NC, JJ) <> 0 Then
                Temp = Format(y_SigmaV_0(NC, JJ), "#########0.00")
                If Len(Temp) < 13 Then Temp = StrDup(13 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(y2_SegmA(JJ), "###0.00")
                If Len(Temp) < 7 Then Temp = StrDup(7 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                ' 
                Testo = Testo & "     -        -       -         -         -         -       -      -"
                Testo = Testo & vbCrLf
            End If

            '
        Next JJ
        '
        Testo = Testo & "-------------------------------------------------------------------------------------------" & vbCrLf
        ' 
        Return Testo
        '
    End Function
    ''' <summary>
    ''' Same segments, split depths and fixed angles as the previous function, but with no test on
    ''' NC. Every row reads the RIB_SV_Sism_* arrays for any combination number, including 1 to 3,
    ''' so those arrays must hold values for every NC this is called with.
    ''' </summary>
    Function Scrivi_FORZE_Combinazioni_kp_VALLE_RIB(ByVal NC As Integer) As String
        Dim Testo As String = ""
        ' 
        Testo = Testo & vbCrLf
        ' 
        Testo = Testo & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
        ' 
        Testo = Testo & "===========================================================================================" & vbCrLf
        ' 
        Testo = Testo & "Tratto   da z    a z     Csi    Delta   Alpha     F_T       F_x       F_y      x_P    y_P  " & vbCrLf
        If Units = 3 Then Testo = Testo & "  n.      [m]    [m]     [°]     [°]     [°]      [kN]      [kN]      [kN]     [m]    [m]  " & vbCrLf
        If Units = 2 Then Testo = Testo & "  n.      [m]    [m]     [°]     [°]     [°]      [kg]      [kg]      [kg]     [m]    [m]  " & vbCrLf
        If Units = 1 Then Testo = Testo & "  n.      [m]    [m]     [°]     [°]     [°]      [t]       [t]       [t]      [m]    [m]  " & vbCrLf
        '
        Testo = Testo & "-------------------------------------------------------------------------------------------" & vbCrLf
        '
        Dim Temp As String
        Dim Jt As Integer
        Dim Csi, Delta, Alpha, UA, UB, UC, UD, UE, UF, UG, UH, UI As Single
        '
        ' Scrive i dati inseriti dal programma
        ' 
        For JJ As Integer = 1 To Nro_SegmA
            Jt = N_terreno_SegmA(JJ)
            ' Csi is again fixed at 90 with Delta zero, so every row prints 90.00, 0.00 and 0.00
            ' in the angle columns.
            Csi = 90
            Delta = 0
            Alpha = 90.0 - Csi + Delta
            '
            Temp = Format(JJ, " ##")
            If JJ < 10 Then Temp = " " & Temp
            Testo = Testo & Temp
            '
            Temp = Format(y1_SegmA(JJ), "######0.00")
            If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            If y_SigmaV_0(NC, JJ) <> 0 Then
                ' A nonzero y_SigmaV_0 entry closes the force row at that depth. Zero falls
                ' through to y2, as in the other tables.
                Temp = Format(y_SigmaV_0(NC, JJ), "###0.00")
                If Len(Temp) < 7 Then Temp = StrDup(7 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
            Else
                Temp = Format(y2_SegmA(JJ), "###0.00")
                If Len(Temp) < 7 Then Temp = StrDup(7 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
            End If
            '
            Temp = Format(Csi, "####0.00")
            If Len(Temp) < 8 Then Temp = StrDup(8 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            Temp = Format(Delta, "#####0.00")
            If Len(Temp) < 9 Then Temp = StrDup(9 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            Temp = Format(Alpha, "####0.00")
            If Len(Temp) < 8 Then Temp = StrDup(8 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            Temp = Format(RIB_SV_Sism_FT(NC, JJ), "######0.00")
            ' The force columns are written unconditionally and followed by one line break, so
            ' each segment gets exactly one force row here. A split segment adds the dash row
            ' below it.
            If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            Temp = Format(RIB_SV_Sism_FX(NC, JJ), "######0.00")
            If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            Temp = Format(RIB_SV_Sism_FY(NC, JJ), "######0.00")
            If Len(Temp) < 10 Then Temp = StrDup(10 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            Temp = Format(RIB_SV_Sism_Px(NC, JJ), "####0.00")
            If Len(Temp) < 8 Then Temp = StrDup(8 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            Temp = Format(RIB_SV_Sism_Py(NC, JJ), "###0.00")
            If Len(Temp) < 7 Then Temp = StrDup(7 - Len(Temp), " ") & Temp
            Mid$(Temp, Len(Temp) - 2, 1) = "."
            Testo = Testo & Temp
            '
            Testo = Testo & vbCrLf
            '
            If y_SigmaV_0(NC, JJ) <> 0 Then
                ' Continuation row for a split segment, written only when y_SigmaV_0 is nonzero.
                ' The 13-character depth and 7-character y2 put the split range under the "da z"
                ' and "a z" columns.
                Temp = Format(y_SigmaV_0(NC, JJ), "#########0.00")
                If Len(Temp) < 13 Then Temp = StrDup(13 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                '
                Temp = Format(y2_SegmA(JJ), "###0.00")
                If Len(Temp) < 7 Then Temp = StrDup(7 - Len(Temp), " ") & Temp
                Mid$(Temp, Len(Temp) - 2, 1) = "."
                Testo = Testo & Temp
                ' 
                Testo = Testo & "     -        -       -         -         -         -       -      -"
                Testo = Testo & vbCrLf
            End If

            '
        Next JJ
        '
        Testo = Testo & "-------------------------------------------------------------------------------------------" & vbCrLf
        ' 
        Return Testo
        '
    End Function

End Module
