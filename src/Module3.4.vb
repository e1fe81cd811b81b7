''' <summary>
''' Computes, per wall segment, horizontal effective earth pressures into module-level arrays:
''' active pressures in Calcola_Tensioni_Efficaci_ka and passive pressures in
''' Calcola_Tensioni_Efficaci_kp. Each sub resizes its output arrays, then loops over segments,
''' pairing per-segment pressure coefficients and vertical stresses with per-layer cohesion found
''' through a segment-to-layer map. Every result has a static form and seismic forms that scale
''' vertical stress by (1 - kv) or (1 + kv), plus a second seismic set from the RIB coefficients and
''' RIB_k_sism_V, all repeated for earthquake directions D1 and D2. Soil-weight pressures and
''' surcharge pressures go to separate arrays.
''' </summary>
Module Module3
    '=========================================================================================================
    Public Sub Calcola_Tensioni_Efficaci_ka()
        '=========================================================================================================
        '    Spinte Attive
        '=========================================================================================================
        ReDim Sig_eff_ka1_D1(N_Segmenti)
        ' ReDim without Preserve discards the previous results, so every call rebuilds these
        ' arrays from zero. They are sized 0..N_Segmenti, but only indices 1..N_Segmenti are
        ' filled, so index 0 stays zero.
        ReDim Sig_eff_ka2_D1(N_Segmenti)
        ReDim Sig_eff_SisUp1_D1(N_Segmenti)
        ReDim Sig_eff_SisUp2_D1(N_Segmenti)
        ReDim Sig_eff_SisDw1_D1(N_Segmenti)
        ReDim Sig_eff_SisDw2_D1(N_Segmenti)
        '
        ReDim Sig_eff_ka1_D2(N_Segmenti)
        ReDim Sig_eff_ka2_D2(N_Segmenti)
        ReDim Sig_eff_SisUp1_D2(N_Segmenti)
        ReDim Sig_eff_SisUp2_D2(N_Segmenti)
        ReDim Sig_eff_SisDw1_D2(N_Segmenti)
        ReDim Sig_eff_SisDw2_D2(N_Segmenti)
        '
        ReDim RIB_Sig_eff_SisUp1_D1(N_Segmenti)
        ReDim RIB_Sig_eff_SisUp2_D1(N_Segmenti)
        ReDim RIB_Sig_eff_SisDw1_D1(N_Segmenti)
        ReDim RIB_Sig_eff_SisDw2_D1(N_Segmenti)
        '
        ReDim RIB_Sig_eff_SisUp1_D2(N_Segmenti)
        ReDim RIB_Sig_eff_SisUp2_D2(N_Segmenti)
        ReDim RIB_Sig_eff_SisDw1_D2(N_Segmenti)
        ReDim RIB_Sig_eff_SisDw2_D2(N_Segmenti)
        '
        Dim I, J As Integer
        ' The loop reads ka_*, RIB_ka_* and SigmaT_v1/v2 by segment and Coe_Strato by layer. Those
        ' arrays must already hold values for segments 1..N_Segmenti and for every layer
        ' N_terreno_Segm points to, or indexing throws.
        For I = 1 To N_Segmenti
            ' J is the soil layer of segment I. Only cohesion is looked up by layer; every other
            ' input is looked up by segment.
            J = N_terreno_Segm(I)
            '
            'Terremoto Direzione 1
            Sig_eff_ka1_D1(I) = ka_D1(I) * SigmaT_v1_D1(I) - 2 * Coe_Strato_D1(J) * Math.Sqrt(ka_D1(I))
            ' Active pressure with cohesion is ka*sigma_v - 2c*sqrt(ka). Example: ka=0.33,
            ' sigma_v=100, c=10 gives 33 - 20*0.574 = 21.5, while sigma_v=0 in the same layer
            ' gives -11.5. Negative results are not clipped here. The _1 and _2 results differ
            ' only in using SigmaT_v1 or SigmaT_v2. A negative coefficient would make Math.Sqrt
            ' return NaN, which then spreads into the result.
            Sig_eff_ka2_D1(I) = ka_D1(I) * SigmaT_v2_D1(I) - 2 * Coe_Strato_D1(J) * Math.Sqrt(ka_D1(I))
            '
            Sig_eff_SisUp1_D1(I) = ka_SisUp_D1(I) * SigmaT_v1_D1(I) * (1 - k_sism_V) _
                                 - 2 * Coe_Strato_D1(J) * Math.Sqrt(ka_SisUp_D1(I))
            ' The Up case scales only the soil-weight term by (1 - k_sism_V). The cohesion term is
            ' not scaled but takes the seismic coefficient under the root. Example: ka_SisUp=0.4,
            ' sigma_v=100, kv=0.1, c=10 gives 36 - 12.6 = 23.4.
            Sig_eff_SisUp2_D1(I) = ka_SisUp_D1(I) * SigmaT_v2_D1(I) * (1 - k_sism_V) _
                                 - 2 * Coe_Strato_D1(J) * Math.Sqrt(ka_SisUp_D1(I))
            '
            Sig_eff_SisDw1_D1(I) = ka_SisDw_D1(I) * SigmaT_v1_D1(I) * (1 + k_sism_V) _
                                 - 2 * Coe_Strato_D1(J) * Math.Sqrt(ka_SisDw_D1(I))
            ' The Dw case uses (1 + k_sism_V). With the inputs of the Up example the soil-weight
            ' term becomes 44 instead of 36, so Dw exceeds Up whenever the two coefficients are
            ' equal.
            Sig_eff_SisDw2_D1(I) = ka_SisDw_D1(I) * SigmaT_v2_D1(I) * (1 + k_sism_V) _
                                 - 2 * Coe_Strato_D1(J) * Math.Sqrt(ka_SisDw_D1(I))
            '
            RIB_Sig_eff_SisUp1_D1(I) = RIB_ka_SisUp_D1(I) * SigmaT_v1_D1(I) * (1 - RIB_k_sism_V) _
                                     - 2 * Coe_Strato_D1(J) * Math.Sqrt(RIB_ka_SisUp_D1(I))
            ' These are the same formulas driven by the RIB coefficients and RIB_k_sism_V.
            ' Vertical stresses and cohesion are shared with the non-RIB set, so only the
            ' coefficients and the vertical factor differ.
            RIB_Sig_eff_SisUp2_D1(I) = RIB_ka_SisUp_D1(I) * SigmaT_v2_D1(I) * (1 - RIB_k_sism_V) _
                                     - 2 * Coe_Strato_D1(J) * Math.Sqrt(RIB_ka_SisUp_D1(I))
            '
            RIB_Sig_eff_SisDw1_D1(I) = RIB_ka_SisDw_D1(I) * SigmaT_v1_D1(I) * (1 + RIB_k_sism_V) _
                                     - 2 * Coe_Strato_D1(J) * Math.Sqrt(RIB_ka_SisDw_D1(I))
            RIB_Sig_eff_SisDw2_D1(I) = RIB_ka_SisDw_D1(I) * SigmaT_v2_D1(I) * (1 + RIB_k_sism_V) _
                                     - 2 * Coe_Strato_D1(J) * Math.Sqrt(RIB_ka_SisDw_D1(I))
            '
            'Terremoto Direzione 2
            Sig_eff_ka1_D2(I) = ka_D2(I) * SigmaT_v1_D2(I) - 2 * Coe_Strato_D2(J) * Math.Sqrt(ka_D2(I))
            ' Direction 2 repeats direction 1 term for term, using D2 coefficients, D2 vertical
            ' stresses and D2 cohesion. Any change to one direction's formula has to be copied
            ' into the other to keep them comparable.
            Sig_eff_ka2_D2(I) = ka_D2(I) * SigmaT_v2_D2(I) - 2 * Coe_Strato_D2(J) * Math.Sqrt(ka_D2(I))
            '
            Sig_eff_SisUp1_D2(I) = ka_SisUp_D2(I) * SigmaT_v1_D2(I) * (1 - k_sism_V) _
                                 - 2 * Coe_Strato_D2(J) * Math.Sqrt(ka_SisUp_D2(I))
            Sig_eff_SisUp2_D2(I) = ka_SisUp_D2(I) * SigmaT_v2_D2(I) * (1 - k_sism_V) _
                                 - 2 * Coe_Strato_D2(J) * Math.Sqrt(ka_SisUp_D2(I))
            '
            Sig_eff_SisDw1_D2(I) = ka_SisDw_D2(I) * SigmaT_v1_D2(I) * (1 + k_sism_V) _
                                 - 2 * Coe_Strato_D2(J) * Math.Sqrt(ka_SisDw_D2(I))
            Sig_eff_SisDw2_D2(I) = ka_SisDw_D2(I) * SigmaT_v2_D2(I) * (1 + k_sism_V) _
                                 - 2 * Coe_Strato_D2(J) * Math.Sqrt(ka_SisDw_D2(I))
            '
            RIB_Sig_eff_SisUp1_D2(I) = RIB_ka_SisUp_D2(I) * SigmaT_v1_D2(I) * (1 - RIB_k_sism_V) _
                                     - 2 * Coe_Strato_D2(J) * Math.Sqrt(RIB_ka_SisUp_D2(I))
            RIB_Sig_eff_SisUp2_D2(I) = RIB_ka_SisUp_D2(I) * SigmaT_v2_D2(I) * (1 - RIB_k_sism_V) _
                                     - 2 * Coe_Strato_D2(J) * Math.Sqrt(RIB_ka_SisUp_D2(I))
            '
            RIB_Sig_eff_SisDw1_D2(I) = RIB_ka_SisDw_D2(I) * SigmaT_v1_D2(I) * (1 + RIB_k_sism_V) _
                                     - 2 * Coe_Strato_D2(J) * Math.Sqrt(RIB_ka_SisDw_D2(I))
            ' This block mirrors the RIB direction 1 block with the D2 inputs.
            RIB_Sig_eff_SisDw2_D2(I) = RIB_ka_SisDw_D2(I) * SigmaT_v2_D2(I) * (1 + RIB_k_sism_V) _
                                     - 2 * Coe_Strato_D2(J) * Math.Sqrt(RIB_ka_SisDw_D2(I))
        Next I
        '=========================================================================================================
        'Sovraccarichi Accidentali
        ReDim Sig_q_ka_D1(N_Segmenti)
        ' Surcharge pressures get their own arrays, sized and cleared the same way, so they are
        ' kept apart from the soil-weight pressures above.
        ReDim Sig_q_SisUp_D1(N_Segmenti)
        ReDim Sig_q_SisDw_D1(N_Segmenti)
        '
        ReDim Sig_q_ka_D2(N_Segmenti)
        ReDim Sig_q_SisUp_D2(N_Segmenti)
        ReDim Sig_q_SisDw_D2(N_Segmenti)
        '
        ReDim RIB_Sig_q_SisUp_D1(N_Segmenti)
        ReDim RIB_Sig_q_SisDw_D1(N_Segmenti)
        '
        ReDim RIB_Sig_q_SisUp_D2(N_Segmenti)
        ReDim RIB_Sig_q_SisDw_D2(N_Segmenti)
        '
        For I = 1 To N_Segmenti
            ' Surcharge pressure is the coefficient times the uniform load Sovra, with no cohesion
            ' term and no vertical-stress array. It therefore changes from segment to segment only
            ' through the coefficients. Example: ka=0.33, Sovra=10 gives 3.3; Up with kv=0.1 and
            ' ka_SisUp=0.4 gives 0.4*0.9*10 = 3.6.
            J = N_terreno_Segm(I)
            '
            'Terremoto Direzione 1
            '    Spinta Attiva
            Sig_q_ka_D1(I) = ka_D1(I) * Sovra
            '
            Sig_q_SisUp_D1(I) = ka_SisUp_D1(I) * (1 - k_sism_V) * Sovra
            '
            Sig_q_SisDw_D1(I) = ka_SisDw_D1(I) * (1 + k_sism_V) * Sovra
            '
            '    Rib_Spinta Attiva (Teorie di Coulomb)
            RIB_Sig_q_SisUp_D1(I) = RIB_ka_SisUp_D1(I) * (1 - RIB_k_sism_V) * Sovra
            '
            RIB_Sig_q_SisDw_D1(I) = RIB_ka_SisDw_D1(I) * (1 + RIB_k_sism_V) * Sovra
            '
            'Terremoto Direzione 2
            '    Spinta Attiva
            Sig_q_ka_D2(I) = ka_D2(I) * Sovra
            '
            Sig_q_SisUp_D2(I) = ka_SisUp_D2(I) * (1 - k_sism_V) * Sovra
            '
            Sig_q_SisDw_D2(I) = ka_SisDw_D2(I) * (1 + k_sism_V) * Sovra
            '
            '    Yielding System  -  Spinta Attiva
            RIB_Sig_q_SisUp_D2(I) = RIB_ka_SisUp_D2(I) * (1 - RIB_k_sism_V) * Sovra
            '
            RIB_Sig_q_SisDw_D2(I) = RIB_ka_SisDw_D2(I) * (1 + RIB_k_sism_V) * Sovra
        Next I
    End Sub
    '=========================================================================================================
    Public Sub Calcola_Tensioni_Efficaci_kp()
        '=========================================================================================================
        ' Spinte Passive
        If Numstrati_Ant = 0 Then Exit Sub
        '
        '=========================================================================================================
        ReDim Sig_effA_kp1_D1(Nro_SegmA)
        ' Passive arrays are sized by Nro_SegmA, a segment count separate from N_Segmenti. When
        ' Numstrati_Ant is zero the sub returns before reaching this point, so any passive arrays
        ' from an earlier call keep their old size and contents.
        ReDim Sig_effA_kp2_D1(Nro_SegmA)
        ReDim Sig_effA_SisUp1_D1(Nro_SegmA)
        ReDim Sig_effA_SisUp2_D1(Nro_SegmA)
        ReDim Sig_effA_SisDw1_D1(Nro_SegmA)
        ReDim Sig_effA_SisDw2_D1(Nro_SegmA)
        '
        ReDim Sig_effA_kp1_D2(Nro_SegmA)
        ReDim Sig_effA_kp2_D2(Nro_SegmA)
        ReDim Sig_effA_SisUp1_D2(Nro_SegmA)
        ReDim Sig_effA_SisUp2_D2(Nro_SegmA)
        ReDim Sig_effA_SisDw1_D2(Nro_SegmA)
        ReDim Sig_effA_SisDw2_D2(Nro_SegmA)
        '
        ReDim RIB_Sig_effA_SisUp1_D1(Nro_SegmA)
        ReDim RIB_Sig_effA_SisUp2_D1(Nro_SegmA)
        ReDim RIB_Sig_effA_SisDw1_D1(Nro_SegmA)
        ReDim RIB_Sig_effA_SisDw2_D1(Nro_SegmA)
        '
        ReDim RIB_Sig_effA_SisUp1_D2(Nro_SegmA)
        ReDim RIB_Sig_effA_SisUp2_D2(Nro_SegmA)
        ReDim RIB_Sig_effA_SisDw1_D2(Nro_SegmA)
        ReDim RIB_Sig_effA_SisDw2_D2(Nro_SegmA)
        '
        Dim I, J As Integer
        ' This loop reads kpA_*, kp_SisUpA_*, kp_SisDwA_*, RIB_kp_* and SigmaTA_* by segment, and
        ' Coe_StratoA by the layer from N_terreno_SegmA. All of them must be filled for
        ' 1..Nro_SegmA.
        For I = 1 To Nro_SegmA
            J = N_terreno_SegmA(I)
            '
            'Terremoto Direzione 1
            Sig_effA_kp1_D1(I) = kpA_D1(I) * SigmaTA_v1_D1(I) + 2 * Coe_StratoA_D1(J) * Math.Sqrt(kpA_D1(I))
            ' Passive pressure adds the cohesion term: kp*sigma_v + 2c*sqrt(kp). Example: kp=3,
            ' sigma_v=100, c=10 gives 300 + 34.6 = 334.6. Unlike the active side, the result
            ' cannot go negative when the inputs are non-negative.
            Sig_effA_kp2_D1(I) = kpA_D1(I) * SigmaTA_v2_D1(I) + 2 * Coe_StratoA_D1(J) * Math.Sqrt(kpA_D1(I))
            '
            Sig_effA_SisUp1_D1(I) = kp_SisUpA_D1(I) * SigmaTA_v1_D1(I) * (1 - k_sism_V) + 2 * Coe_StratoA_D1(J) * Math.Sqrt(kp_SisUpA_D1(I))
            ' Seismic passive pressure follows the active pattern: (1 - k_sism_V) scales only the
            ' soil-weight term, and the seismic coefficient sits under the root. Example:
            ' kp_SisUpA=2.5, sigma_v=100, kv=0.1, c=0 gives 225.
            Sig_effA_SisUp2_D1(I) = kp_SisUpA_D1(I) * SigmaTA_v2_D1(I) * (1 - k_sism_V) + 2 * Coe_StratoA_D1(J) * Math.Sqrt(kp_SisUpA_D1(I))
            '
            Sig_effA_SisDw1_D1(I) = kp_SisDwA_D1(I) * SigmaTA_v1_D1(I) * (1 + k_sism_V) + 2 * Coe_StratoA_D1(J) * Math.Sqrt(kp_SisDwA_D1(I))
            Sig_effA_SisDw2_D1(I) = kp_SisDwA_D1(I) * SigmaTA_v2_D1(I) * (1 + k_sism_V) + 2 * Coe_StratoA_D1(J) * Math.Sqrt(kp_SisDwA_D1(I))
            '
            RIB_Sig_effA_SisUp1_D1(I) = RIB_kp_SisUpA_D1(I) * SigmaTA_v1_D1(I) * (1 - RIB_k_sism_V) + 2 * Coe_StratoA_D1(J) * Math.Sqrt(RIB_kp_SisUpA_D1(I))
            ' The RIB passive set shares SigmaTA and Coe_StratoA with the non-RIB set. Only the
            ' coefficient and RIB_k_sism_V differ.
            RIB_Sig_effA_SisUp2_D1(I) = RIB_kp_SisUpA_D1(I) * SigmaTA_v2_D1(I) * (1 - RIB_k_sism_V) + 2 * Coe_StratoA_D1(J) * Math.Sqrt(RIB_kp_SisUpA_D1(I))
            '
            RIB_Sig_effA_SisDw1_D1(I) = RIB_kp_SisDwA_D1(I) * SigmaTA_v1_D1(I) * (1 + RIB_k_sism_V) + 2 * Coe_StratoA_D1(J) * Math.Sqrt(RIB_kp_SisDwA_D1(I))
            RIB_Sig_effA_SisDw2_D1(I) = RIB_kp_SisDwA_D1(I) * SigmaTA_v2_D1(I) * (1 + RIB_k_sism_V) + 2 * Coe_StratoA_D1(J) * Math.Sqrt(RIB_kp_SisDwA_D1(I))
            '
            'Terremoto Direzione 2
            Sig_effA_kp1_D2(I) = kpA_D2(I) * SigmaTA_v1_D2(I) + 2 * Coe_StratoA_D2(J) * Math.Sqrt(kpA_D2(I))
            ' Direction 2 mirrors direction 1 with the D2 passive coefficients, vertical stresses
            ' and cohesion.
            Sig_effA_kp2_D2(I) = kpA_D2(I) * SigmaTA_v2_D2(I) + 2 * Coe_StratoA_D2(J) * Math.Sqrt(kpA_D2(I))
            '
            Sig_effA_SisUp1_D2(I) = kp_SisUpA_D2(I) * SigmaTA_v1_D2(I) * (1 - k_sism_V) + 2 * Coe_StratoA_D2(J) * Math.Sqrt(kp_SisUpA_D2(I))
            Sig_effA_SisUp2_D2(I) = kp_SisUpA_D2(I) * SigmaTA_v2_D2(I) * (1 - k_sism_V) + 2 * Coe_StratoA_D2(J) * Math.Sqrt(kp_SisUpA_D2(I))
            '
            Sig_effA_SisDw1_D2(I) = kp_SisDwA_D2(I) * SigmaTA_v1_D2(I) * (1 + k_sism_V) + 2 * Coe_StratoA_D2(J) * Math.Sqrt(kp_SisDwA_D2(I))
            Sig_effA_SisDw2_D2(I) = kp_SisDwA_D2(I) * SigmaTA_v2_D2(I) * (1 + k_sism_V) + 2 * Coe_StratoA_D2(J) * Math.Sqrt(kp_SisDwA_D2(I))
            '
            RIB_Sig_effA_SisUp1_D2(I) = RIB_kp_SisUpA_D2(I) * SigmaTA_v1_D2(I) * (1 - RIB_k_sism_V) + 2 * Coe_StratoA_D2(J) * Math.Sqrt(RIB_kp_SisUpA_D2(I))
            RIB_Sig_effA_SisUp2_D2(I) = RIB_kp_SisUpA_D2(I) * SigmaTA_v2_D2(I) * (1 - RIB_k_sism_V) + 2 * Coe_StratoA_D2(J) * Math.Sqrt(RIB_kp_SisUpA_D2(I))
            '
            RIB_Sig_effA_SisDw1_D2(I) = RIB_kp_SisDwA_D2(I) * SigmaTA_v1_D2(I) * (1 + RIB_k_sism_V) + 2 * Coe_StratoA_D2(J) * Math.Sqrt(RIB_kp_SisDwA_D2(I))
            RIB_Sig_effA_SisDw2_D2(I) = RIB_kp_SisDwA_D2(I) * SigmaTA_v2_D2(I) * (1 + RIB_k_sism_V) + 2 * Coe_StratoA_D2(J) * Math.Sqrt(RIB_kp_SisDwA_D2(I))
        Next I
        '=========================================================================================================
        ' Sovraccarichi
        ReDim Sig_qV_kp_D1(Nro_SegmA)
        ' Passive surcharge uses the load QValle, not the Sovra used on the active side.
        ReDim Sig_qV_SisUp_D1(Nro_SegmA)
        ReDim Sig_qV_SisDw_D1(Nro_SegmA)
        '
        ReDim Sig_qV_kp_D2(Nro_SegmA)
        ReDim Sig_qV_SisUp_D2(Nro_SegmA)
        ReDim Sig_qV_SisDw_D2(Nro_SegmA)
        '
        ReDim RIB_Sig_qV_SisUp_D1(Nro_SegmA)
        ReDim RIB_Sig_qV_SisDw_D1(Nro_SegmA)
        '
        ReDim RIB_Sig_qV_SisUp_D2(Nro_SegmA)
        ReDim RIB_Sig_qV_SisDw_D2(Nro_SegmA)
        '
        For I = 1 To Nro_SegmA
            J = N_terreno_SegmA(I)
            '
            '    Spinta Passiva
            ' Terremoto Direzione 1
            Sig_qV_kp_D1(I) = kpA_D1(I) * QValle
            '
            Sig_qV_SisUp_D1(I) = kp_SisUpA_D1(I) * (1 - k_sism_V) * QValle
            '
            Sig_qV_SisDw_D1(I) = kp_SisDwA_D1(I) * (1 + k_sism_V) * QValle
            '
            '    Rib_Spinta Passiva (Teorie di Coulomb)
            RIB_Sig_qV_SisUp_D1(I) = RIB_kp_SisUpA_D1(I) * (1 - RIB_k_sism_V) * QValle
            '
            RIB_Sig_qV_SisDw_D1(I) = RIB_kp_SisDwA_D1(I) * (1 + RIB_k_sism_V) * QValle
            '
            'Terremoto Direzione 2
            '    Spinta Passiva
            Sig_qV_kp_D2(I) = kpA_D2(I) * QValle
            '
            Sig_qV_SisUp_D2(I) = kp_SisUpA_D2(I) * (1 - k_sism_V) * QValle
            '
            Sig_qV_SisDw_D2(I) = kp_SisDwA_D2(I) * (1 + k_sism_V) * QValle
            '
            '    Rib_Spinta Passiva (Teorie di Coulomb)
            RIB_Sig_qV_SisUp_D2(I) = RIB_kp_SisUpA_D2(I) * (1 - RIB_k_sism_V) * QValle
            '
            RIB_Sig_qV_SisDw_D2(I) = RIB_kp_SisDwA_D2(I) * (1 + RIB_k_sism_V) * QValle
        Next I
    End Sub
End Module
