' Computes, for each wall segment, the factored earth pressures at its two ends for each load
' combination and reduces each pressure diagram to a resultant thrust, its application point and
' its horizontal and vertical components. Calcola_Spinte_ka first resizes the module-level static
' result arrays. It then fills combinations 1 to 3 from the D1 and D2 stress arrays, choosing
' surcharge factors by surcharge type and sign, and hands each segment to Calcola_spinte_statiche.
' It then does the same for seismic combinations 4 to 7 through Calcola_spinte_sismiche. Results
' are shared through module-level arrays indexed by combination and segment, so the per-segment
' stress inputs must be filled before the call.
Option Strict Off
Option Explicit On

Partial Module Module3

    ''' <summary>
    ''' The ReDim calls below clear all earlier results, so combination 3 stays zero when Normativa
    ''' is neither NTC08 nor NTC18. The seismic arrays are written at combination index 7, so N_Comb
    ''' must be at least 7.
    ''' </summary>
    Public Sub Calcola_Spinte_ka()

        Dim NC As Integer
        Dim NS As Integer
        Dim X1 As Single
        Dim Y1 As Single
        Dim X2 As Single
        Dim Y2 As Single
        Dim Csi, Afi As Single
        Dim a1 As Single
        Dim N_terreno As Integer
        Dim Alpha1 As Single

        '*******************  CALCOLO SPINTE STATICHE   ***************************
        ReDim Sigma_Stat_ris1(N_Comb, N_Segmenti)
        ReDim Sigma_Stat_ris2(N_Comb, N_Segmenti)
        ReDim y_Sigma_0(N_Comb, N_Segmenti)
        ReDim S_Stat_FT(N_Comb, N_Segmenti)
        ReDim S_Stat_FX(N_Comb, N_Segmenti)
        ReDim S_Stat_FY(N_Comb, N_Segmenti)
        ReDim S_Stat_Px(N_Comb, N_Segmenti)
        ReDim S_Stat_Py(N_Comb, N_Segmenti)

        For NS = 1 To N_Segmenti
            X1 = x1_Segm(NS)
            Y1 = y1_Segm(NS)
            X2 = x2_Segm(NS)
            Y2 = y2_Segm(NS)
            Csi = csi_Segm(NS)
            N_terreno = N_terreno_Segm(NS)

            NC = 1
            ' The thrust inclination is the segment angle turned by a share f_attr_V of the
            ' layer's Phi value. For example, Csi 90, f_attr_V 0.5 and Phi 30 give Afi 15 and
            ' Alpha1 = 90 - 90 + 15 = 15 degrees, which Calcola_spinte_statiche converts to
            ' radians.
            Afi = f_attr_V * Phi_Strato_D1(N_terreno)
            Alpha1 = 90.0 - Csi + Afi
            ' The surcharge factor starts at A1_6 and each matching test overwrites it, so a
            ' Tipo_Sovra matching none of the four Tipo_Forza entries keeps A1_6. The sign of
            ' Sovra picks the even-numbered factor for zero or positive values and the
            ' odd-numbered one for negative values.
            a1 = A1_6
            If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then a1 = A1_2
            If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then a1 = A1_4
            If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then a1 = A1_6
            If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then a1 = A1_8
            If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then a1 = A1_1
            If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then a1 = A1_3
            If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then a1 = A1_5
            If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then a1 = A1_7

            ' Only the surcharge share takes a1; the soil share always uses A1_2. Both ends of the
            ' segment use the same surcharge stress Sig_q_ka_D1, while the soil stress differs
            ' between end 1 and end 2.
            Sigma_Stat_ris1(NC, NS) = A1_2 * Sig_eff_ka1_D1(NS) + a1 * Sig_q_ka_D1(NS)
            Sigma_Stat_ris2(NC, NS) = A1_2 * Sig_eff_ka2_D1(NS) + a1 * Sig_q_ka_D1(NS)
            Call Calcola_spinte_statiche(NC, NS, X1, Y1, X2, Y2, Alpha1)

            ' Combination 2 repeats the same steps with the D2 friction angles and stresses and
            ' the A2 factors.
            NC = 2
            Afi = f_attr_V * Phi_Strato_D2(N_terreno)
            Alpha1 = 90.0 - Csi + Afi
            a1 = A2_6
            If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then a1 = A2_2
            If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then a1 = A2_4
            If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then a1 = A2_6
            If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then a1 = A2_8
            If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then a1 = A2_1
            If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then a1 = A2_3
            If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then a1 = A2_5
            If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then a1 = A2_7
            Sigma_Stat_ris1(NC, NS) = A2_2 * Sig_eff_ka1_D2(NS) + a1 * Sig_q_ka_D2(NS)
            Sigma_Stat_ris2(NC, NS) = A2_2 * Sig_eff_ka2_D2(NS) + a1 * Sig_q_ka_D2(NS)
            Call Calcola_spinte_statiche(NC, NS, X1, Y1, X2, Y2, Alpha1)

            ' Combination 3 uses the EQU factors, read with D2 data under NTC08 and with D1 data
            ' under NTC18. The row is written with the literal index 3, which equals NC here.
            If Normativa = "NTC08" Then
                NC = 3
                Afi = f_attr_V * Phi_Strato_D2(N_terreno)
                Alpha1 = 90.0 - Csi + Afi
                a1 = EQU_6
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then a1 = EQU_2
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then a1 = EQU_4
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then a1 = EQU_6
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then a1 = EQU_8
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then a1 = EQU_1
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then a1 = EQU_3
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then a1 = EQU_5
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then a1 = EQU_7
                Sigma_Stat_ris1(3, NS) = EQU_2 * Sig_eff_ka1_D2(NS) + a1 * Sig_q_ka_D2(NS)
                Sigma_Stat_ris2(3, NS) = EQU_2 * Sig_eff_ka2_D2(NS) + a1 * Sig_q_ka_D2(NS)
                Call Calcola_spinte_statiche(NC, NS, X1, Y1, X2, Y2, Alpha1)
            End If

            If Normativa = "NTC18" Then
                NC = 3
                Afi = f_attr_V * Phi_Strato_D1(N_terreno)
                Alpha1 = 90.0 - Csi + Afi
                a1 = EQU_6
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then a1 = EQU_2
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then a1 = EQU_4
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then a1 = EQU_6
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then a1 = EQU_8
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then a1 = EQU_1
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then a1 = EQU_3
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then a1 = EQU_5
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then a1 = EQU_7
                Sigma_Stat_ris1(3, NS) = EQU_2 * Sig_eff_ka1_D1(NS) + a1 * Sig_q_ka_D1(NS)
                Sigma_Stat_ris2(3, NS) = EQU_2 * Sig_eff_ka2_D1(NS) + a1 * Sig_q_ka_D1(NS)
                Call Calcola_spinte_statiche(NC, NS, X1, Y1, X2, Y2, Alpha1)
            End If
        Next NS

        ReDim Sigma_Sism_ris1(N_Comb, N_Segmenti)
        ReDim Sigma_Sism_ris2(N_Comb, N_Segmenti)
        ReDim S_Sism_FT(N_Comb, N_Segmenti)
        ReDim S_Sism_FX(N_Comb, N_Segmenti)
        ReDim S_Sism_FY(N_Comb, N_Segmenti)
        ReDim S_Sism_Px(N_Comb, N_Segmenti)
        ReDim S_Sism_Py(N_Comb, N_Segmenti)

        '*******************  CALCOLO SPINTE SISMICHE  ***************************

        For NS = 1 To N_Segmenti
            X1 = x1_Segm(NS)
            Y1 = y1_Segm(NS)
            X2 = x2_Segm(NS)
            Y2 = y2_Segm(NS)
            Csi = csi_Segm(NS)
            N_terreno = N_terreno_Segm(NS)
            ' The seismic combinations pair the upward and downward stress sets with D1
            ' (combinations 4 and 5) and with D2 (combinations 6 and 7). The soil share always
            ' takes Csi2(1).
            NC = 4
            Afi = f_attr_V * Phi_Strato_D1(N_terreno)
            Alpha1 = 90.0 - Csi + Afi
            ' Any recognised surcharge type takes Csi2_Sovra except Tipo_Forza(3) with negative
            ' Sovra, which drops the surcharge with factor 0. An unrecognised type keeps Csi2(3).
            a1 = Csi2(3)
            If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then a1 = 0
            If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then a1 = Csi2_Sovra
            Sigma_Sism_ris1(NC, NS) = Csi2(1) * Sig_eff_SisUp1_D1(NS) + a1 * Sig_q_SisUp_D1(NS)
            Sigma_Sism_ris2(NC, NS) = Csi2(1) * Sig_eff_SisUp2_D1(NS) + a1 * Sig_q_SisUp_D1(NS)
            ' The call passes only indices, geometry and angle, so the stresses reach the called
            ' routine solely through the module-level Sigma_Sism arrays filled just above.
            Call Calcola_spinte_sismiche(NC, NS, X1, Y1, X2, Y2, Alpha1)

            NC = 5
            Afi = f_attr_V * Phi_Strato_D1(N_terreno)
            Alpha1 = 90.0 - Csi + Afi
            a1 = Csi2(3)
            If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then a1 = 0
            If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then a1 = Csi2_Sovra

            ' Combination 5 uses the same factors as combination 4, but with the downward seismic
            ' stresses.
            Sigma_Sism_ris1(NC, NS) = Csi2(1) * Sig_eff_SisDw1_D1(NS) + a1 * Sig_q_SisDw_D1(NS)
            Sigma_Sism_ris2(NC, NS) = Csi2(1) * Sig_eff_SisDw2_D1(NS) + a1 * Sig_q_SisDw_D1(NS)
            Call Calcola_spinte_sismiche(NC, NS, X1, Y1, X2, Y2, Alpha1)

            NC = 6
            Afi = f_attr_V * Phi_Strato_D2(N_terreno)
            Alpha1 = 90.0 - Csi + Afi
            a1 = Csi2(3)
            If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then a1 = 0
            If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then a1 = Csi2_Sovra
            ' Combination 6 repeats combination 4 with the D2 friction angle and upward stresses.
            Sigma_Sism_ris1(NC, NS) = Csi2(1) * Sig_eff_SisUp1_D2(NS) + a1 * Sig_q_SisUp_D2(NS)
            Sigma_Sism_ris2(NC, NS) = Csi2(1) * Sig_eff_SisUp2_D2(NS) + a1 * Sig_q_SisUp_D2(NS)
            Call Calcola_spinte_sismiche(NC, NS, X1, Y1, X2, Y2, Alpha1)

            NC = 7
            Afi = f_attr_V * Phi_Strato_D2(N_terreno)
            Alpha1 = 90.0 - Csi + Afi
            a1 = Csi2(3)
            If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then a1 = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then a1 = 0
            If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then a1 = Csi2_Sovra

            ' Combination 7 repeats combination 5 with the D2 friction angle and downward
            ' stresses.
            Sigma_Sism_ris1(NC, NS) = Csi2(1) * Sig_eff_SisDw1_D2(NS) + a1 * Sig_q_SisDw_D2(NS)
            Sigma_Sism_ris2(NC, NS) = Csi2(1) * Sig_eff_SisDw2_D2(NS) + a1 * Sig_q_SisDw_D2(NS)
            Call Calcola_spinte_sismiche(NC, NS, X1, Y1, X2, Y2, Alpha1)
        Next NS
        '*************************************************************************************************************************************************
    End Sub

    ''' <summary>
    ''' NC selects the combination row and k the segment; Alpha1 arrives in degrees. The routine
    ''' overwrites Sigma_Stat_ris1 and Sigma_Stat_ris2 in place, setting any tension end to zero, so
    ''' later readers of these arrays see the clipped diagram.
    ''' </summary>
    Public Sub Calcola_spinte_statiche(ByVal NC As Integer, ByVal k As Single, ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByVal Alpha1 As Single)

        'Subroutine per il calcolo delle spinte
        'e delle componenti orizzontali e verticali

        Alpha1 = Alpha1 * Math.PI / 180

        ' Neither end is in compression, so there is no thrust. The point is still set to the segment
        ' midpoint so it remains defined.
        If Sigma_Stat_ris1(NC, k) <= 0 And Sigma_Stat_ris2(NC, k) <= 0 Then
            Sigma_Stat_ris1(NC, k) = 0
            Sigma_Stat_ris2(NC, k) = 0
            S_Stat_FT(NC, k) = 0
            S_Stat_Py(NC, k) = (Y1 + Y2) / 2
            S_Stat_Px(NC, k) = (X1 + X2) / 2
            S_Stat_FX(NC, k) = 0
            S_Stat_FY(NC, k) = 0
            Exit Sub
        End If

        If Sigma_Stat_ris1(NC, k) > 0 And Sigma_Stat_ris2(NC, k) < 0 Then
            ' Linear interpolation gives the fraction of the segment, measured from the Y1 end,
            ' where the stress is zero. For example, s1 10, s2 -10, Y1 0 and Y2 4 give 10 / 20 =
            ' 0.5, and the next line maps it to y_Sigma_0 = 2.
            y_Sigma_0(NC, k) = Sigma_Stat_ris1(NC, k) / (Sigma_Stat_ris1(NC, k) - Sigma_Stat_ris2(NC, k))
            y_Sigma_0(NC, k) = y_Sigma_0(NC, k) * (Y2 - Y1) + Y1
            Sigma_Stat_ris2(NC, k) = 0
            ' Only the compressed triangle from Y1 to the zero point counts. In the example, FT =
            ' 0.5 * 10 * 2 = 10, and the centroid lies a third of the way from the peak end, Py =
            ' 0 + 2/3.
            S_Stat_FT(NC, k) = 0.5 * Sigma_Stat_ris1(NC, k) * (y_Sigma_0(NC, k) - Y1)
            S_Stat_Py(NC, k) = Y1 + (y_Sigma_0(NC, k) - Y1) / 3
            ' Px is the point on the segment at height Py, found by linear interpolation between
            ' the end points. This interpolation needs Y1 and Y2 to differ.
            S_Stat_Px(NC, k) = X1 + (S_Stat_Py(NC, k) - Y1) / (Y2 - Y1) * (X2 - X1)
            S_Stat_FX(NC, k) = S_Stat_FT(NC, k) * Math.Cos(Alpha1)
            S_Stat_FY(NC, k) = S_Stat_FT(NC, k) * Math.Sin(Alpha1)
            Exit Sub
        End If

        ' Compression only at Y2: the tension part is discarded and the diagram becomes a triangle
        ' starting where the stress is zero.
        If Sigma_Stat_ris1(NC, k) < 0 And Sigma_Stat_ris2(NC, k) > 0 Then
            ' For s1 -5, s2 15, Y1 0 and Y2 4, the zero point is at 0.25 of the segment, y = 1.
            ' The triangle then gives FT = 0.5 * 15 * 3 = 22.5 and Py = 4 - 3/3 = 3, a third of
            ' the triangle's length from the Y2 peak.
            y_Sigma_0(NC, k) = Sigma_Stat_ris1(NC, k) / (Sigma_Stat_ris1(NC, k) - Sigma_Stat_ris2(NC, k))
            y_Sigma_0(NC, k) = y_Sigma_0(NC, k) * (Y2 - Y1) + Y1
            Sigma_Stat_ris1(NC, k) = 0
            S_Stat_FT(NC, k) = 0.5 * Sigma_Stat_ris2(NC, k) * (Y2 - y_Sigma_0(NC, k))
            S_Stat_Py(NC, k) = Y2 - (Y2 - y_Sigma_0(NC, k)) / 3
            S_Stat_Px(NC, k) = X1 + (S_Stat_Py(NC, k) - Y1) / (Y2 - Y1) * (X2 - X1)
            S_Stat_FX(NC, k) = S_Stat_FT(NC, k) * Math.Cos(Alpha1)
            S_Stat_FY(NC, k) = S_Stat_FT(NC, k) * Math.Sin(Alpha1)
            Exit Sub
        End If

        ' Every other sign pattern, including a zero stress at one end with compression at the
        ' other, uses the full trapezoid.
        S_Stat_FT(NC, k) = 0.5 * (Sigma_Stat_ris1(NC, k) + Sigma_Stat_ris2(NC, k)) * (Y2 - Y1) 'area diagramma di spinta

        ' Py first holds the moment of the trapezoid about Y1, L^2(s2/2 + (s1-s2)/6) = L^2(s1/6 +
        ' s2/3) with L = Y2 - Y1, and is then divided by the area. For s1 10, s2 20 and L 3, the
        ' moment is 90 - 15 = 75 and FT is 45, so the centroid sits 1.667 from Y1, nearer the
        ' larger stress.
        S_Stat_Py(NC, k) = 0.5 * Sigma_Stat_ris2(NC, k) * (Y2 - Y1) ^ 2
        S_Stat_Py(NC, k) = S_Stat_Py(NC, k) + 1 / 6 * (Sigma_Stat_ris1(NC, k) - Sigma_Stat_ris2(NC, k)) * (Y2 - Y1) ^ 2

        S_Stat_Py(NC, k) = S_Stat_Py(NC, k) / S_Stat_FT(NC, k) 'posizione del baricentro
        S_Stat_Py(NC, k) = Y1 + S_Stat_Py(NC, k)

        S_Stat_Px(NC, k) = X1 + (S_Stat_Py(NC, k) - Y1) / (Y2 - Y1) * (X2 - X1)

        ' The thrust acts at Alpha1 from the horizontal axis, so FX and FY are its cosine and sine
        ' components. Both triangle cases above use the same split.
        S_Stat_FX(NC, k) = S_Stat_FT(NC, k) * Math.Cos(Alpha1)
        S_Stat_FY(NC, k) = S_Stat_FT(NC, k) * Math.Sin(Alpha1)
    End Sub

End Module
