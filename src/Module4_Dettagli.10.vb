' Builds two fixed-width plain-text tables of effective passive stresses in the downstream soil
' segments. The first uses the ordinary seismic coefficients and the second uses the coefficients
' kept only for seismic overturning checks. Both functions only read module-level arrays and
' scalars filled elsewhere, so those values must be computed before either function is called:
' segment depths, vertical stresses, kp values, passive stresses, the water level HwA, the
' vertical seismic coefficient and Units. Each segment prints two rows, one per end depth, across
' a static block and two seismic blocks. In the seismic blocks the vertical stress is scaled by
' one minus or one plus the vertical coefficient.
Imports System.Math
Module Module4_Dettagli

    ''' <summary>
    ''' Returns the whole table as one string with CRLF line ends. With Nro_SegmA at zero or below,
    ''' the loop does not run and only the legend and headers come back.
    ''' </summary>
    Function Scrivi_Tens_kp_Terreno_M1() As String
        Dim i, j, k As Integer
        Dim sTmp, S As String
        '--------------------------------------------------------------
        ' Riporta le distribuzioni delle tensioni passive a valle del muro:
        '   statiche,sisma avampaese, sisma retropaese
        '--------------------------------------------------------------
        S = ""
        S = S & "*****  TENSIONI PASSIVE EFFICACI STRATI DI VALLE  *****" & vbCrLf
        S = S & "                   ( MONONOBE - OKABE  )               " & vbCrLf
        S = S & "-------------------------------------------------------" & vbCrLf
        S = S & "Legenda:  " & vbCrLf
        S = S & "z          = Quota a partire dal piano fondazione" & vbCrLf
        S = S & "sig_V      = Tensione verticale efficace" & vbCrLf
        S = S & "kp         = coefficiente di spinta passiva" & vbCrLf
        S = S & "sig_p      = Tensione passiva efficace" & vbCrLf
        S = S & "sig_p = sig_V * kp + 2 c Radq(kp)" & vbCrLf
        S = S & "**         = Tratto sotto falda           " & vbCrLf
        S = S & vbCrLf
        S = S & "===============================================================================================" & vbCrLf
        S = S & "TENSIONI EFFICACI PASSIVE - SOLO TERRENO - (Coeff. parziali M1)                                " & vbCrLf
        S = S & "===============================================================================================" & vbCrLf
        S = S & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        S = S & "Tratto     z      sig_V    kp     sig_p       sig_V    kp     sig_p       sig_V    kp     sig_p" & vbCrLf

        ' Units picks the unit row: 3 gives kPa, 2 gives kg/m2 and 1 gives t/m2. Any other value
        ' leaves the table without a unit row. The numbers themselves are printed as stored, with
        ' no conversion here.
        If Units = 3 Then S = S & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        If Units = 2 Then S = S & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        If Units = 1 Then S = S & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        S = S & "===============================================================================================" & vbCrLf

        ' Segments run from index 1 to Nro_SegmA, so every per-segment array read below needs at
        ' least that many entries.
        For i = 1 To Nro_SegmA
            j = N_terreno_SegmA(i)
            ' The format string carries two literal spaces, and the extra space added for
            ' one-digit numbers keeps this field four characters wide: 3 becomes "   3" and 12
            ' becomes "  12".
            sTmp = Format(i, "  ##")
            If i < 10 Then sTmp = " " & sTmp
            ' A segment is marked as below the water table only when both end depths are at or
            ' below HwA, so a segment crossing HwA stays unmarked. The marker overwrites the first
            ' two characters, giving "** 3" or "**12".
            If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(sTmp, 1, 2) = "**"
            'primo valore
            S = S & sTmp
            sTmp = Format(y1_SegmA(i), "#####0.00")
            ' Each number is formatted, left-padded with spaces to a fixed width, and then the
            ' character three from the end is forced to a dot, so a locale that writes a comma
            ' still prints a dot. With width 9, 12.5 becomes "    12,50" and then "    12.50". A
            ' value longer than the width is neither padded nor cut, so it pushes every later
            ' column to the right.
            If Len(sTmp) < 9 Then sTmp = StrDup(9 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'sigma_v1
            sTmp = Format(SigmaTA_v1_D1(i), "######0.00")
            If Len(sTmp) < 10 Then sTmp = StrDup(10 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'kp
            sTmp = Format(kpA_D1(i), "##0.000")
            ' kp has three decimals, so its separator sits four characters from the end and the
            ' dot fix uses Len - 3.
            If Len(sTmp) < 7 Then sTmp = StrDup(7 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 3, 1) = "."
            S = S & sTmp
            'Sig_eff_kp1_D1
            If Sig_effA_kp1_D1(i) < 0 Then
                sTmp = Format(0.0, "#####0.00")
            Else
                sTmp = Format(Sig_effA_kp1_D1(i), "#####0.00")
            End If
            If Len(sTmp) < 9 Then sTmp = StrDup(9 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'sigma_v1_SisUp
            sTmp = Format(SigmaTA_v1_D1(i) * (1 - k_sism_V), "########0.00")
            If Len(sTmp) < 12 Then sTmp = StrDup(12 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'kp_SIsUp
            sTmp = Format(kp_SisUpA_D1(i), "##0.000")
            If Len(sTmp) < 7 Then sTmp = StrDup(7 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 3, 1) = "."
            S = S & sTmp
            'Sig_eff_kp1_SisUp
            If Sig_effA_SisUp1_D1(i) < 0 Then
                sTmp = Format(0.0, "#####0.00")
            Else
                sTmp = Format(Sig_effA_SisUp1_D1(i), "#####0.00")
            End If
            If Len(sTmp) < 9 Then sTmp = StrDup(9 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'sigma_v1_SisDw
            sTmp = Format(SigmaTA_v1_D1(i) * (1 + k_sism_V), "########0.00")
            If Len(sTmp) < 12 Then sTmp = StrDup(12 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'kp_SIsDw
            sTmp = Format(kp_SisDwA_D1(i), "##0.000")
            If Len(sTmp) < 7 Then sTmp = StrDup(7 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 3, 1) = "."
            S = S & sTmp
            'Sig_eff_kp1_SisDw
            If Sig_effA_SisDw1_D1(i) < 0 Then
                sTmp = Format(0.0, "#####0.00")
            Else
                sTmp = Format(Sig_effA_SisDw1_D1(i), "#####0.00")
            End If
            If Len(sTmp) < 9 Then sTmp = StrDup(9 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp

            ' This ends the first row of the segment, which holds the values at y1_SegmA.
            S = S & vbCrLf
            'secondo valore
            sTmp = Format(y2_SegmA(i), "#########0.00")
            If Len(sTmp) < 13 Then sTmp = StrDup(13 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            sTmp = Format(SigmaTA_v2_D1(i), "######0.00")
            If Len(sTmp) < 10 Then sTmp = StrDup(10 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            ' The same kpA_D1 value is printed on both rows, so kp is one value per segment while
            ' sig_V and sig_p differ between the two depths.
            sTmp = Format(kpA_D1(i), "##0.000")
            If Len(sTmp) < 7 Then sTmp = StrDup(7 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 3, 1) = "."
            S = S & sTmp
            ' Row two reads SigmaTA_v2_D1 and the arrays with index 2, the values at the second
            ' depth, with the same clamping, widths and dot fix as row one.
            If Sig_effA_kp2_D1(i) < 0 Then
                sTmp = Format(0.0, "#####0.00")
            Else
                sTmp = Format(Sig_effA_kp2_D1(i), "#####0.00")
            End If
            If Len(sTmp) < 9 Then sTmp = StrDup(9 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'sigma_v2_SisUp
            sTmp = Format(SigmaTA_v2_D1(i) * (1 - k_sism_V), "########0.00")
            If Len(sTmp) < 12 Then sTmp = StrDup(12 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'kp_Sis_up
            sTmp = Format(kp_SisUpA_D1(i), "##0.000")
            If Len(sTmp) < 7 Then sTmp = StrDup(7 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 3, 1) = "."
            S = S & sTmp
            'Sig_eff_kp2_SisUp
            If Sig_effA_SisUp2_D1(i) < 0 Then
                sTmp = Format(0.0, "#####0.00")
            Else
                sTmp = Format(Sig_effA_SisUp2_D1(i), "#####0.00")
            End If
            If Len(sTmp) < 9 Then sTmp = StrDup(9 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'sigma_v2_SisDw
            sTmp = Format(SigmaTA_v2_D1(i) * (1 + k_sism_V), "########0.00")
            If Len(sTmp) < 12 Then sTmp = StrDup(12 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'kp_Sis_Dw
            sTmp = Format(kp_SisDwA_D1(i), "##0.000")
            If Len(sTmp) < 7 Then sTmp = StrDup(7 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 3, 1) = "."
            S = S & sTmp
            'Sig_eff_kp2_SisDw
            If Sig_effA_SisDw2_D1(i) < 0 Then
                sTmp = Format(0.0, "#####0.00")
            Else
                sTmp = Format(Sig_effA_SisDw2_D1(i), "#####0.00")
            End If
            If Len(sTmp) < 9 Then sTmp = StrDup(9 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp

            S = S & vbCrLf
            ' A dashed line closes each segment's pair of rows.
            S = S & "-----------------------------------------------------------------------------------------------" & vbCrLf
        Next i
        Scrivi_Tens_kp_Terreno_M1 = S
    End Function

    ''' <summary>
    ''' Produces the same table as Scrivi_Tens_kp_Terreno_M1, with identical legend, headers and
    ''' static columns. Its two seismic blocks instead use RIB_k_sism_V and the RIB_ kp and
    ''' passive-stress arrays, which must be filled before the call. Column widths are written
    ''' separately in each function, so a layout change must be repeated in both for the reports to
    ''' match.
    ''' </summary>
    Function Scrivi_Tens_kp_Terreno_M1_RIB() As String
        Dim i, j, k As Integer
        Dim sTmp, S As String
        '--------------------------------------------------------------
        ' Riporta le distribuzioni delle tensioni passive a valle del muro:
        '   statiche,sisma avampaese, sisma retropaese
        '--------------------------------------------------------------
        S = ""
        S = S & "*** TENSIONI PASSIVE EFFICACI STRATI DI VALLE  ***" & vbCrLf
        S = S & "    PER LE SOLE VERIFICHE A RIBALTAMENTO IN CONDIZIONI SISMICHE (NTC18 - 7.11.6.2.1) " & vbCrLf
        S = S & "-------------------------------------------------------------------------------------" & vbCrLf
        S = S & "Legenda:  " & vbCrLf
        S = S & "z          = Quota a partire dal piano fondazione" & vbCrLf
        S = S & "sig_V      = Tensione verticale efficace" & vbCrLf
        S = S & "kp         = coefficiente di spinta passiva" & vbCrLf
        S = S & "sig_p      = Tensione passiva efficace" & vbCrLf
        S = S & "sig_p = sig_V * kp + 2 c Radq(kp)" & vbCrLf
        S = S & "**         = Tratto sotto falda           " & vbCrLf
        S = S & vbCrLf
        S = S & "===============================================================================================" & vbCrLf
        S = S & "TENSIONI EFFICACI PASSIVE - SOLO TERRENO - (Coeff. parziali M1)                                " & vbCrLf
        S = S & "===============================================================================================" & vbCrLf
        S = S & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        S = S & "Tratto     z      sig_V    kp     sig_p       sig_V    kp     sig_p       sig_V    kp     sig_p" & vbCrLf

        If Units = 3 Then S = S & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        If Units = 2 Then S = S & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        If Units = 1 Then S = S & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        S = S & "===============================================================================================" & vbCrLf

        ' Row layout, the water-table marker, padding and the dot fix follow the other function
        ' step for step.
        For i = 1 To Nro_SegmA
            j = N_terreno_SegmA(i)
            sTmp = Format(i, "  ##")
            If i < 10 Then sTmp = " " & sTmp
            If y2_SegmA(i) <= HwA And y1_SegmA(i) <= HwA Then Mid(sTmp, 1, 2) = "**"
            'primo valore
            S = S & sTmp
            ' The static columns read the same arrays as the ordinary table, so both reports print
            ' identical static values.
            sTmp = Format(y1_SegmA(i), "#####0.00")
            If Len(sTmp) < 9 Then sTmp = StrDup(9 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'sigma_v1
            sTmp = Format(SigmaTA_v1_D1(i), "######0.00")
            If Len(sTmp) < 10 Then sTmp = StrDup(10 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'kp
            sTmp = Format(kpA_D1(i), "##0.000")
            If Len(sTmp) < 7 Then sTmp = StrDup(7 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 3, 1) = "."
            S = S & sTmp
            'Sig_eff_kp1_D1
            If Sig_effA_kp1_D1(i) < 0 Then
                sTmp = Format(0.0, "#####0.00")
            Else
                sTmp = Format(Sig_effA_kp1_D1(i), "#####0.00")
            End If
            If Len(sTmp) < 9 Then sTmp = StrDup(9 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp

            ' 2022-02-03
            'sigma_v1_SisUp per verifica ribaltamento sisma in condizione di 8.11.6.4
            sTmp = Format(SigmaTA_v1_D1(i) * (1 - RIB_k_sism_V), "########0.00")
            If Len(sTmp) < 12 Then sTmp = StrDup(12 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'kp_SIsUp per verifica ribaltamento sisma in condizione di 8.11.6.4
            sTmp = Format(RIB_kp_SisUpA_D1(i), "##0.000")
            If Len(sTmp) < 7 Then sTmp = StrDup(7 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 3, 1) = "."
            S = S & sTmp
            'Sig_eff_kp1_SisUp per verifica ribaltamento sisma in condizione di 8.11.6.4
            If RIB_Sig_effA_SisUp1_D1(i) < 0 Then
                sTmp = Format(0.0, "#####0.00")
            Else
                sTmp = Format(RIB_Sig_effA_SisUp1_D1(i), "#####0.00")
            End If
            If Len(sTmp) < 9 Then sTmp = StrDup(9 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp

            'sigma_v1_SisDw per verifica ribaltamento sisma in condizione di 8.11.6.4
            sTmp = Format(SigmaTA_v1_D1(i) * (1 + RIB_k_sism_V), "########0.00")
            If Len(sTmp) < 12 Then sTmp = StrDup(12 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'kp_SIsdw per verifica ribaltamento sisma in condizione di 8.11.6.4
            sTmp = Format(RIB_kp_SisDwA_D1(i), "##0.000")
            If Len(sTmp) < 7 Then sTmp = StrDup(7 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 3, 1) = "."
            S = S & sTmp
            'Sig_eff_kp1_SisDw per verifica ribaltamento sisma in condizione di 8.11.6.4
            If RIB_Sig_effA_SisDw1_D1(i) < 0 Then
                sTmp = Format(0.0, "#####0.00")
            Else
                sTmp = Format(RIB_Sig_effA_SisDw1_D1(i), "#####0.00")
            End If
            If Len(sTmp) < 9 Then sTmp = StrDup(9 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp

            S = S & vbCrLf
            'secondo valore
            sTmp = Format(y2_SegmA(i), "#########0.00")
            If Len(sTmp) < 13 Then sTmp = StrDup(13 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            sTmp = Format(SigmaTA_v2_D1(i), "######0.00")
            If Len(sTmp) < 10 Then sTmp = StrDup(10 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            sTmp = Format(kpA_D1(i), "##0.000")
            If Len(sTmp) < 7 Then sTmp = StrDup(7 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 3, 1) = "."
            S = S & sTmp
            If Sig_effA_kp2_D1(i) < 0 Then
                sTmp = Format(0.0, "#####0.00")
            Else
                sTmp = Format(Sig_effA_kp2_D1(i), "#####0.00")
            End If
            If Len(sTmp) < 9 Then sTmp = StrDup(9 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'sigma_v2_SisUp
            sTmp = Format(SigmaTA_v2_D1(i) * (1 - RIB_k_sism_V), "########0.00")
            If Len(sTmp) < 12 Then sTmp = StrDup(12 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'kp_Sis_up
            sTmp = Format(RIB_kp_SisUpA_D1(i), "##0.000")
            If Len(sTmp) < 7 Then sTmp = StrDup(7 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 3, 1) = "."
            S = S & sTmp
            'Sig_eff_kp2_SisUp
            If RIB_Sig_effA_SisUp2_D1(i) < 0 Then
                sTmp = Format(0.0, "#####0.00")
            Else
                sTmp = Format(RIB_Sig_effA_SisUp2_D1(i), "#####0.00")
            End If
            If Len(sTmp) < 9 Then sTmp = StrDup(9 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'sigma_v2_SisDw
            sTmp = Format(SigmaTA_v2_D1(i) * (1 + RIB_k_sism_V), "########0.00")
            If Len(sTmp) < 12 Then sTmp = StrDup(12 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp
            'kp_Sis_Dw
            sTmp = Format(RIB_kp_SisDwA_D1(i), "##0.000")
            If Len(sTmp) < 7 Then sTmp = StrDup(7 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 3, 1) = "."
            S = S & sTmp
            'Sig_eff_kp2_SisDw
            If RIB_Sig_effA_SisDw2_D1(i) < 0 Then
                sTmp = Format(0.0, "#####0.00")
            Else
                sTmp = Format(RIB_Sig_effA_SisDw2_D1(i), "#####0.00")
            End If
            If Len(sTmp) < 9 Then sTmp = StrDup(9 - Len(sTmp), " ") & sTmp
            Mid(sTmp, Len(sTmp) - 2, 1) = "."
            S = S & sTmp

            S = S & vbCrLf
            S = S & "-----------------------------------------------------------------------------------------------" & vbCrLf
        Next i
        ' Returns the full text. The shared arrays are only read, so calling either function any
        ' number of times gives the same output for the same data.
        Scrivi_Tens_kp_Terreno_M1_RIB = S
    End Function

End Module
