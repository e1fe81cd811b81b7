' Runs stability checks for each load combination from 1 to Num and stores, for each one, an
' action, a design resistance and their ratio for sliding, overturning and bearing, with pile and
' anchor checks added when those are present. The two flags pick one of four branches (neither,
' piles only, anchors only, both), and each branch follows the same order: choose partial factors,
' compute each action and resistance, then decide whether that ratio counts. All inputs and
' results are module-level arrays, and a counted ratio below 1 sets Tutte_Verifiche_OK to 0. The
' anchor branches rewrite the resultant and moment arrays in place.
Partial Module Module3

    ''' <summary>
    ''' Expects RISULTANTE_H, RISULTANTE_V, MOM_RIBALTANTE, MOM_STABILIZZANTE, X_RISULTANTE and the
    ''' segment force arrays to be filled for every combination before the call. It returns nothing:
    ''' callers read the per-combination arrays and Tutte_Verifiche_OK afterwards.
    ''' </summary>
    Sub Calcola_Verifiche()

        Dim hh, Caso_Combinazioni As Integer

        ' Maps the two flags to a case: 0/0 gives 1, i_micro only gives 2, i_tiranti only gives 3,
        ' both give 4. A flag value other than 0 or 1 leaves the case at 0, so no branch of the
        ' Select below runs, no check is computed and Tutte_Verifiche_OK stays 1.
        If i_micro = 0 And i_tiranti = 0 Then Caso_Combinazioni = 1
        If i_micro = 1 And i_tiranti = 0 Then Caso_Combinazioni = 2
        If i_micro = 0 And i_tiranti = 1 Then Caso_Combinazioni = 3
        If i_micro = 1 And i_tiranti = 1 Then Caso_Combinazioni = 4

        ' Starts as passing. The checks below can only lower it to 0 and never set it back, so one
        ' counted ratio below 1 in any combination fails the whole run.
        Tutte_Verifiche_OK = 1

        ' ReDim without Preserve drops earlier contents and zero-fills numeric elements, so
        ' passive totals from a previous call cannot carry over. Each array gets indices 0 to
        ' N_Comb, while the loops write up to index Num (9 or 7), so N_Comb must be at least Num.
        ReDim H_RP_USED(N_Comb)
        ReDim M_RP_USED(N_Comb)
        ReDim H_MAX_RP(N_Comb)
        ReDim M_MAX_RP(N_Comb)


        Dim i, Num As Integer

        ' Nine combinations are processed normally. Spinte_ko = 1 limits the run to combinations 1
        ' to 7, which drops 8 and 9.
        Num = 9
        If Spinte_ko = 1 Then Num = 7

        ' i has just been declared, so it is 0 and only element 0 is cleared here; each
        ' combination is reset inside the loop below.
        H_MAX_RP(i) = 0
        M_MAX_RP(i) = 0

        ' Passive totals are summed only when there are front layers, Spinte_ko is 0 and both
        ' flags are True. Otherwise H_MAX_RP and M_MAX_RP stay zero from the ReDim, and every
        ' later addition of them adds nothing.
        If Numstrati_Ant > 0 Then
            If Spinte_ko = 0 Then
                If Considera_Resistenza_Passiva = True And Considera_Terreno_Anteriore = True Then


                    ' For each combination i, the force and moment of every front segment j are
                    ' added. The source arrays depend on the range of i: 1 to 3 read SV_Stat_, 4
                    ' to 7 read SV_Sism_, 8 and 9 read RIB_SV_Sism_. For any i from 1 to 9,
                    ' exactly one of the three If blocks matches.
                    For i = 1 To Num

                        H_MAX_RP(i) = 0
                        M_MAX_RP(i) = 0

                        Dim j As Integer

                        If Nro_SegmA > 0 Then
                            For j = 1 To Nro_SegmA

                                ' When soil over the foundation is not considered, a segment is
                                ' skipped if its y1 is at or above YmaxPassiva minus Tolleranza.
                                ' Example: YmaxPassiva 2.0 and Tolleranza 0.01 skip every segment
                                ' with y1 >= 1.99.
                                If Considera_Terreno_Su_Fondazione = False And y1_SegmA(j) >= YmaxPassiva - Tolleranza Then Continue For

                                If i <= 3 Then
                                    H_MAX_RP(i) = H_MAX_RP(i) + SV_Stat_FX(i, j)
                                    ' The moment uses both force components with crossed lever
                                    ' arms: FX times Py plus FY times Px. Example: FX 10 at Py 0.5
                                    ' and FY 4 at Px 1.2 add 5 + 4.8 = 9.8 to M_MAX_RP.
                                    M_MAX_RP(i) = M_MAX_RP(i) + SV_Stat_FX(i, j) * SV_Stat_Py(i, j) + SV_Stat_FY(i, j) * SV_Stat_Px(i, j)
                                End If

                                If i >= 4 And i <= 7 Then
                                    H_MAX_RP(i) = H_MAX_RP(i) + SV_Sism_FX(i, j)
                                    M_MAX_RP(i) = M_MAX_RP(i) + SV_Sism_FX(i, j) * SV_Sism_Py(i, j) + SV_Sism_FY(i, j) * SV_Sism_Px(i, j)
                                End If

                                If i >= 8 And i <= 9 Then
                                    H_MAX_RP(i) = H_MAX_RP(i) + RIB_SV_Sism_FX(i, j)
                                    M_MAX_RP(i) = M_MAX_RP(i) + RIB_SV_Sism_FX(i, j) * RIB_SV_Sism_Py(i, j) + RIB_SV_Sism_FY(i, j) * RIB_SV_Sism_Px(i, j)
                                End If


                            Next

                        End If


                    Next


                End If

            End If

        End If


        Dim i_comb As Integer

        Dim Lcap As Single
        Dim phi_fond, c_fond As Single
        Dim MR_2 As Single
        Dim g_eff_cu As Single
        Dim g_eff_base As Single


        ' The four branches loop over the same combinations in the same way. Each ratio is
        ' resistance over action, taken as an absolute value and rounded to 4 decimals, and it is
        ' replaced by 999 when the action is exactly zero.
        Select Case Caso_Combinazioni

            Case 1


                ' Lcap multiplies cohesion in the sliding resistance and is passed as the length
                ' argument of Qlim_Fondazione. Half of it is the threshold in the Hw test below.
                Lcap = X(1, 2) - X(1, 1)

                ' The unit weight is reduced by Gw unless Hw is negative and its magnitude is at
                ' least half of Lcap. Example: Lcap 3 and Hw -2 give 2 >= 1.5, so the full
                ' Gamma_Base is kept. Hw -1, or any Hw >= 0, gives Gamma_Base - Gw.
                If Hw < 0 And Math.Abs(Hw) >= Lcap / 2 Then
                    g_eff_cu = Gamma_Base
                Else
                    g_eff_cu = Gamma_Base - Gw
                End If
                ' g_eff_base keeps the undivided value because g_eff_cu is overwritten with a
                ' factored copy in every combination. Dividing g_eff_cu itself would compound M1_4
                ' or M2_4 from one iteration to the next.
                g_eff_base = g_eff_cu


                For i_comb = 1 To Num
                    '   ##########################################################################################################

                    If i_comb = 1 Or (i_comb = 3 And Normativa = "NTC18") Or i_comb = 4 Or i_comb = 5 Or i_comb = 8 Or i_comb = 9 Then

                        ' The first factor set applies to combinations 1, 4, 5, 8 and 9, and to 3
                        ' under NTC18. Friction is reduced on its tangent, not on the angle.
                        ' Example: Phi_Base 30 degrees and M1_1 1.25 give atan(0.5774 / 1.25) =
                        ' atan(0.4619) = 0.4327 rad, about 24.8 degrees. phi_fond stays in radians
                        ' for the later Math.Tan calls.
                        phi_fond = Math.Atan(Math.Tan(Phi_Base * Math.PI / 180) / M1_1)
                        c_fond = Coe_Base / M1_2
                        g_eff_cu = g_eff_base / M1_4
                        ' Approach 1 uses the R1 resistance factors for every combination in this
                        ' set. Approach 2 uses R3, switched to R4 for combinations above 3 under
                        ' NTC18, which here means 4, 5, 8 and 9.
                        If Approccio_Calcolo = 1 Then
                            GammaR_Sciv(i_comb) = R1_Sciv
                            GammaR_Rib(i_comb) = R1_Rib
                            GammaR_Cap(i_comb) = R1_CapP

                        Else
                            GammaR_Sciv(i_comb) = R3_Sciv
                            GammaR_Rib(i_comb) = R3_Rib
                            GammaR_Cap(i_comb) = R3_CapP
                            If Normativa = "NTC18" And i_comb > 3 Then
                                GammaR_Sciv(i_comb) = R4_Sciv
                                GammaR_Rib(i_comb) = R4_Rib
                                GammaR_Cap(i_comb) = R4_CapP
                            End If
                        End If

                    End If
                    '   ##########################################################################################################

                    If i_comb = 2 Or (i_comb = 3 And Normativa = "NTC08") Or i_comb = 6 Or i_comb = 7 Then

                        ' The second factor set applies to 2, 6 and 7, and to 3 under NTC08. It
                        ' uses the M2 material factors and the R2 resistance factors, and under
                        ' NTC18 combinations 6 and 7 switch to R4. If Normativa holds any other
                        ' value, combination 3 matches neither block. phi_fond, c_fond and
                        ' g_eff_cu then keep the values from combination 2, and the GammaR entries
                        ' for 3 are not written in this call.
                        phi_fond = Math.Atan(Math.Tan(Phi_Base * Math.PI / 180) / M2_1)
                        c_fond = Coe_Base / M2_2
                        g_eff_cu = g_eff_base / M2_4
                        GammaR_Sciv(i_comb) = R2_Sciv
                        GammaR_Rib(i_comb) = R2_Rib
                        GammaR_Cap(i_comb) = R2_CapP
                        If Normativa = "NTC18" And i_comb > 3 Then
                            GammaR_Sciv(i_comb) = R4_Sciv
                            GammaR_Rib(i_comb) = R4_Rib
                            GammaR_Cap(i_comb) = R4_CapP
                        End If

                    End If
                    '   ##########################################################################################################



                    Azione_Sciv(i_comb) = RISULTANTE_H(i_comb)

                    ' Sliding resistance is cohesion over Lcap plus the vertical resultant times
                    ' the friction tangent, where f_attr_B scales the angle in radians before the
                    ' tangent is taken. The passive maximum is then added and the sum divided by
                    ' GammaR_Sciv. Example: c_fond 10, f_Coe_B 1, Lcap 3, V 200 and a tangent of
                    ' 0.4 give 30 + 80 = 110. Adding H_MAX_RP 20 gives 130, and dividing by 1.1
                    ' gives 118.2. Against RISULTANTE_H 100 the ratio is 1.1818.
                    Resistenza_Sciv(i_comb) = c_fond * f_Coe_B * Lcap + RISULTANTE_V(i_comb) * Math.Tan(phi_fond * f_attr_B)
                    Resistenza_Sciv(i_comb) = Resistenza_Sciv(i_comb) + H_MAX_RP(i_comb)
                    Resistenza_Sciv(i_comb) = Resistenza_Sciv(i_comb) / GammaR_Sciv(i_comb)

                    ' Abs makes the ratio positive even for a negative resultant. The 999
                    ' assignment on the next line replaces whatever the division produced when the
                    ' action is exactly zero.
                    Fatt_sic_Sciv(i_comb) = Math.Round(System.Math.Abs(Resistenza_Sciv(i_comb) / Azione_Sciv(i_comb)), 4)
                    If Azione_Sciv(i_comb) = 0 Then Fatt_sic_Sciv(i_comb) = 999

                    ' Counting rule for sliding (the same rule is used for bearing, piles and
                    ' anchors). Under approach 2 only combinations 1, 4 and 5 can clear the flag.
                    ' Under approach 1, combinations 3, 8 and 9 are still excluded, so 1, 2, 4, 5,
                    ' 6 and 7 count. Ratios of excluded combinations are stored but never change
                    ' Tutte_Verifiche_OK.
                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 3 Or i_comb = 6 Or i_comb = 7 Or i_comb = 8 Or i_comb = 9) Then
                        '   nulla
                    Else
                        If Not (i_comb = 3 Or i_comb = 8 Or i_comb = 9) Then
                            If Fatt_sic_Sciv(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                        End If
                    End If

                    ' Overturning compares the overturning moment with the stabilising moment plus
                    ' the passive moment M_MAX_RP, divided by GammaR_Rib. Example:
                    ' MOM_STABILIZZANTE 400, M_MAX_RP 20 and GammaR_Rib 1.15 give 420 / 1.15 =
                    ' 365.2. Against MOM_RIBALTANTE 300 the ratio is 1.2174.
                    Azione_Rib(i_comb) = MOM_RIBALTANTE(i_comb)
                    Resistenza_Rib(i_comb) = MOM_STABILIZZANTE(i_comb)

                    Resistenza_Rib(i_comb) = Resistenza_Rib(i_comb) + M_MAX_RP(i_comb)
                    Resistenza_Rib(i_comb) = Resistenza_Rib(i_comb) / GammaR_Rib(i_comb)

                    Fatt_sic_Rib(i_comb) = Math.Round(System.Math.Abs(Resistenza_Rib(i_comb) / Azione_Rib(i_comb)), 4)
                    If Azione_Rib(i_comb) = 0 Then Fatt_sic_Rib(i_comb) = 999

                    ' Overturning uses a wider counting rule than sliding. Approach 2 skips only
                    ' 2, 6 and 7, so 1, 3, 4, 5, 8 and 9 count. Approach 1 counts every processed
                    ' combination.
                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 6 Or i_comb = 7) Then
                        '   nulla
                    Else
                        If Fatt_sic_Rib(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                    End If

                    ''''''##############################################################################################################################
                    '''' CALCOLO IMPEGNO RESISTENZA PASSIVA


                    H_RP_USED(i_comb) = 0
                    M_RP_USED(i_comb) = 0

                    ' Only the part of the passive force that is actually needed is passed to the
                    ' bearing check. H_allo is what the base resists alone; if it covers the
                    ' horizontal resultant, nothing passive is used. Otherwise the shortfall is
                    ' taken, capped at H_MAX_RP, and the moment is scaled by the same fraction.
                    ' Example: H_allo 100 and H 120 use 20; with H_MAX_RP 40 and M_MAX_RP 30,
                    ' M_RP_USED is 20 / 40 * 30 = 15. With H_MAX_RP 15, the cap gives 15 and
                    ' M_RP_USED becomes all of M_MAX_RP.
                    If H_MAX_RP(i_comb) > 0 Then

                        Dim H_R_Passiva, i_diss As Single

                        H_R_Passiva = Math.Tan(phi_fond * f_attr_B)
                        Dim H_att_noRp, H_allo As Single

                        H_att_noRp = RISULTANTE_H(i_comb)
                        H_allo = c_fond * f_Coe_B * Lcap + RISULTANTE_V(i_comb) * H_R_Passiva
                        H_allo = H_allo / GammaR_Sciv(i_comb)

                        ' A ratio of 1 or more means base cohesion and friction alone already hold
                        ' the horizontal resultant, so no passive force is used.
                        i_diss = H_allo / H_att_noRp
                        If i_diss >= 1 Then

                            H_RP_USED(i_comb) = 0
                            M_RP_USED(i_comb) = 0
                        Else
                            H_RP_USED(i_comb) = H_att_noRp - H_allo
                            If H_RP_USED(i_comb) > H_MAX_RP(i_comb) Then H_RP_USED(i_comb) = H_MAX_RP(i_comb)
                            M_RP_USED(i_comb) = H_RP_USED(i_comb) / H_MAX_RP(i_comb) * M_MAX_RP(i_comb)
                        End If

                    End If


                    ''''''##############################################################################################################################


                    Azione_Cap(i_comb) = RISULTANTE_V(i_comb)

                    ' MR_2 is the absolute offset of the resultant position from the middle of
                    ' Lcap, shifted by M_RP_USED / RISULTANTE_V, the lever of the passive moment
                    ' actually used. Example: Lcap 3, X_RISULTANTE 1.2, M_RP_USED 20 and V 200
                    ' give |1.5 - 1.2 - 0.1| = 0.2.
                    MR_2 = Math.Abs(Lcap / 2 - X_RISULTANTE(i_comb) - M_RP_USED(i_comb) / RISULTANTE_V(i_comb))

                    ' Qlim_Fondazione receives the horizontal load net of the used passive force,
                    ' as an absolute value, together with this combination's factored soil
                    ' parameters. Its result is divided by GammaR_Cap and then compared with
                    ' RISULTANTE_V.
                    Resistenza_Cap(i_comb) = Qlim_Fondazione(i_comb, Lcap, RISULTANTE_V(i_comb), Math.Abs((RISULTANTE_H(i_comb) - H_RP_USED(i_comb))), MR_2, g_eff_cu, phi_fond, c_fond)
                    Resistenza_Cap(i_comb) = Resistenza_Cap(i_comb) / GammaR_Cap(i_comb)

                    Fatt_sic_Cap(i_comb) = System.Math.Round(System.Math.Abs(Resistenza_Cap(i_comb) / Azione_Cap(i_comb)), 4)
                    If Azione_Cap(i_comb) = 0 Then Fatt_sic_Cap(i_comb) = 999

                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 3 Or i_comb = 6 Or i_comb = 7 Or i_comb = 8 Or i_comb = 9) Then
                        '   nulla
                    Else
                        If Not (i_comb = 3 Or i_comb = 8 Or i_comb = 9) Then
                            If Fatt_sic_Cap(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                        End If
                    End If


                Next


            Case 2


                Dim Ltot, Fv_su_Pi, Fv_su_Pe, MREstP, Rlat_Palo As Single
                Dim Rlat_Palo_Verifica, Rbase_Palo_Verifica, Rd_Later_Palo_Verifica As Single
                Dim Resist_Sinist_falda_1, Resist_Sinist_falda_2, Resist_Sinist_falda_3 As Single


                Ltot = 0
                Fv_su_Pi = 0
                Fv_su_Pe = 0
                MREstP = 0

                Ltot = X(1, 2) - X(1, 1)

                ' Ltot is the distance from xv_Micro to xm_Micro. It splits the vertical resultant
                ' between the valle and monte piles and is the lever of the pile moment.
                Ltot = xm_Micro - xv_Micro


                For i_comb = 1 To Num


                    If i_comb = 1 Or (i_comb = 3 And Normativa = "NTC18") Or i_comb = 4 Or i_comb = 5 Or i_comb = 8 Or i_comb = 9 Then

                        ' The pile branch chooses only GammaR values and pile resistance factors,
                        ' with no soil factors. The Rlat_Pali index and the third index of R_Pali
                        ' follow the same rule: 1 under approach 1 and 3 under approach 2 for this
                        ' group, 2 for combination 2 and for 3 under NTC08, and 3 for combinations
                        ' 6 to 9.
                        Select Case Approccio_Calcolo

                            Case 1

                                GammaR_Sciv(i_comb) = R1_Sciv
                                GammaR_Rib(i_comb) = R1_Rib
                                GammaR_Cap(i_comb) = R1_CapP
                                Rlat_Palo = Rlat_Pali(1)

                                '' RESISTENZA LATERALE e BASE
                                If TIPOLOGIA_PALI = Tipologie_Pali(1) Then
                                    ' The first index of R_Pali is set by whichever Tipologie_Pali
                                    ' entry TIPOLOGIA_PALI equals, and the second index picks the
                                    ' base, lateral and third factor. If no entry matches, the
                                    ' three variables keep the values of the previous combination,
                                    ' or zero on the first.
                                    Rbase_Palo_Verifica = R_Pali(1, 1, 1)
                                    Rlat_Palo_Verifica = R_Pali(1, 2, 1)
                                    Rd_Later_Palo_Verifica = R_Pali(1, 3, 1)
                                End If

                                If TIPOLOGIA_PALI = Tipologie_Pali(2) Then
                                    Rbase_Palo_Verifica = R_Pali(2, 1, 1)
                                    Rlat_Palo_Verifica = R_Pali(2, 2, 1)
                                    Rd_Later_Palo_Verifica = R_Pali(2, 3, 1)
                                End If

                                If TIPOLOGIA_PALI = Tipologie_Pali(3) Then
                                    Rbase_Palo_Verifica = R_Pali(3, 1, 1)
                                    Rlat_Palo_Verifica = R_Pali(3, 2, 1)
                                    Rd_Later_Palo_Verifica = R_Pali(3, 3, 1)
                                End If


                            Case 2
                                GammaR_Sciv(i_comb) = R3_Sciv
                                GammaR_Rib(i_comb) = R3_Rib
                                GammaR_Cap(i_comb) = R3_CapP

                                If Normativa = "NTC18" And i_comb > 3 Then
                                    GammaR_Sciv(i_comb) = R4_Sciv
                                    GammaR_Rib(i_comb) = R4_Rib
                                    GammaR_Cap(i_comb) = R4_CapP
                                End If

                                Rlat_Palo = Rlat_Pali(3)

                                '' RESISTENZA LATERALE e BASE
                                If TIPOLOGIA_PALI = Tipologie_Pali(1) Then
                                    Rbase_Palo_Verifica = R_Pali(1, 1, 3)
                                    Rlat_Palo_Verifica = R_Pali(1, 2, 3)
                                    Rd_Later_Palo_Verifica = R_Pali(1, 3, 3)

                                End If

                                If TIPOLOGIA_PALI = Tipologie_Pali(2) Then
                                    Rbase_Palo_Verifica = R_Pali(2, 1, 3)
                                    Rlat_Palo_Verifica = R_Pali(2, 2, 3)
                                    Rd_Later_Palo_Verifica = R_Pali(2, 3, 3)

                                End If

                                If TIPOLOGIA_PALI = Tipologie_Pali(3) Then
                                    Rbase_Palo_Verifica = R_Pali(3, 1, 3)
                                    Rlat_Palo_Verifica = R_Pali(3, 2, 3)
                                    Rd_Later_Palo_Verifica = R_Pali(3, 3, 3)

                                End If

                        End Select

                    End If


                    If i_comb = 2 Or (i_comb = 3 And Normativa = "NTC08") Then

                        GammaR_Sciv(i_comb) = R2_Sciv
                        GammaR_Rib(i_comb) = R2_Rib
                        GammaR_Cap(i_comb) = R2_CapP
                        Rlat_Palo = Rlat_Pali(2)

                        '' RESISTENZA LATERALE e BASE
                        If TIPOLOGIA_PALI = Tipologie_Pali(1) Then
                            Rbase_Palo_Verifica = R_Pali(1, 1, 2)
                            Rlat_Palo_Verifica = R_Pali(1, 2, 2)
                            Rd_Later_Palo_Verifica = R_Pali(1, 3, 2)
                        End If

                        If TIPOLOGIA_PALI = Tipologie_Pali(2) Then
                            Rbase_Palo_Verifica = R_Pali(2, 1, 2)
                            Rlat_Palo_Verifica = R_Pali(2, 2, 2)
                            Rd_Later_Palo_Verifica = R_Pali(2, 3, 2)
                        End If

                        If TIPOLOGIA_PALI = Tipologie_Pali(3) Then
                            Rbase_Palo_Verifica = R_Pali(3, 1, 2)
                            Rlat_Palo_Verifica = R_Pali(3, 2, 2)
                            Rd_Later_Palo_Verifica = R_Pali(3, 3, 2)
                        End If

                    End If

                    ' Combinations 8 and 9 also pass the first block, but this block runs later
                    ' and overwrites their values. For 8 and 9 the R2 or R4 GammaR values and
                    ' factor set 3 are therefore the ones used.
                    If i_comb = 6 Or i_comb = 7 Or i_comb = 8 Or i_comb = 9 Then

                        GammaR_Sciv(i_comb) = R2_Sciv
                        GammaR_Rib(i_comb) = R2_Rib
                        GammaR_Cap(i_comb) = R2_CapP

                        If Normativa = "NTC18" Then
                            GammaR_Sciv(i_comb) = R4_Sciv
                            GammaR_Rib(i_comb) = R4_Rib
                            GammaR_Cap(i_comb) = R4_CapP
                        End If

                        Rlat_Palo = Rlat_Pali(3)

                        '' RESISTENZA LATERALE e BASE
                        If TIPOLOGIA_PALI = Tipologie_Pali(1) Then
                            Rbase_Palo_Verifica = R_Pali(1, 1, 3)
                            Rlat_Palo_Verifica = R_Pali(1, 2, 3)
                            Rd_Later_Palo_Verifica = R_Pali(1, 3, 3)
                        End If

                        If TIPOLOGIA_PALI = Tipologie_Pali(2) Then
                            Rbase_Palo_Verifica = R_Pali(2, 1, 3)
                            Rlat_Palo_Verifica = R_Pali(2, 2, 3)
                            Rd_Later_Palo_Verifica = R_Pali(2, 3, 3)
                        End If

                        If TIPOLOGIA_PALI = Tipologie_Pali(3) Then
                            Rbase_Palo_Verifica = R_Pali(3, 1, 3)
                            Rlat_Palo_Verifica = R_Pali(3, 2, 3)
                            Rd_Later_Palo_Verifica = R_Pali(3, 3, 3)
                        End If

                    End If

                    ''########################################################################################################
                    ''SCIVOLAMENTO MICROPALI

                    Azione_Sciv(i_comb) = RISULTANTE_H(i_comb)
                    ' Rd_Taglio_Palo_Valle and Rd_Taglio_Palo_Monte are module-level, so after the
                    ' call they hold the last combination's values. Sliding resistance adds each
                    ' design shear divided by iv_Micro or im_Micro to the passive maximum, with no
                    ' GammaR_Sciv division. Example: Rk 60 over Rlat_Palo 1.3 is 46.15, and over
                    ' iv_Micro 1.5 it is 30.77.
                    Rd_Taglio_Palo_Valle = Rk_Taglio_Palo_Valle / Rlat_Palo
                    Rd_Taglio_Palo_Monte = Rk_Taglio_Palo_Monte / Rlat_Palo

                    Resistenza_Sciv(i_comb) = Rd_Taglio_Palo_Valle / iv_Micro + Rd_Taglio_Palo_Monte / im_Micro

                    Resistenza_Sciv(i_comb) = Resistenza_Sciv(i_comb) + H_MAX_RP(i_comb)

                    Fatt_sic_Sciv(i_comb) = Math.Round(Math.Abs(Resistenza_Sciv(i_comb) / Azione_Sciv(i_comb)), 4)
                    If Azione_Sciv(i_comb) = 0 Then Fatt_sic_Sciv(i_comb) = 999

                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 3 Or i_comb = 6 Or i_comb = 7 Or i_comb = 8 Or i_comb = 9) Then
                        '   nulla
                    Else
                        If Not (i_comb = 3 Or i_comb = 8 Or i_comb = 9) Then
                            If Fatt_sic_Sciv(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                        End If
                    End If


                    ''########################################################################################################
                    ''RIBALTAMENTO MICROPALI

                    Azione_su_Pali_Valle(i_comb) = RISULTANTE_V(i_comb) * (xm_Micro - X_RISULTANTE(i_comb)) / Ltot
                    ' The vertical resultant is split by the lever rule about xm_Micro: the valle
                    ' share is V times (xm_Micro - X_RISULTANTE) / Ltot, and monte takes the rest.
                    ' Example: V 300, xm 2.5, xv 0.5 (Ltot 2) and X_RISULTANTE 1.0 give 225 on
                    ' valle and 75 on monte. A resultant beyond xm_Micro makes the valle share
                    ' negative.
                    Azione_su_Pali_Monte(i_comb) = RISULTANTE_V(i_comb) - Azione_su_Pali_Valle(i_comb)

                    ' These resistances are used only for the pile moment below. Valle uses
                    ' lateral plus base capacity, and monte uses only its lateral value over
                    ' Rd_Later_Palo_Verifica. Both are then divided by iv_Micro or im_Micro, the
                    ' same divisors the shares are multiplied by later.
                    Resistenza_Pali_Valle(i_comb) = Rk_Later_Palo_Valle / Rlat_Palo_Verifica + Rk_Base_Palo_Valle / Rbase_Palo_Verifica
                    Resistenza_Pali_Monte(i_comb) = Rk_Later_Palo_Monte / Rd_Later_Palo_Verifica


                    Resistenza_Pali_Valle(i_comb) = Resistenza_Pali_Valle(i_comb) / iv_Micro
                    Resistenza_Pali_Monte(i_comb) = Resistenza_Pali_Monte(i_comb) / im_Micro

                    ' The pile moment is the smaller of (valle resistance minus valle share) and
                    ' (monte resistance plus monte share), each times Ltot, and it is never below
                    ' 0. Example: 260 - 225 = 35 and 90 + 75 = 165 with Ltot 2 give 70 and 330, so
                    ' 70 is used.
                    Resist_Sinist_falda_1 = Resistenza_Pali_Valle(i_comb) - Azione_su_Pali_Valle(i_comb)
                    Resist_Sinist_falda_2 = Resistenza_Pali_Monte(i_comb) + Azione_su_Pali_Monte(i_comb)

                    Resist_Sinist_falda_3 = Resist_Sinist_falda_1 * Ltot
                    Dim Resist_Sinist_falda_4 As Single
                    Resist_Sinist_falda_4 = Resist_Sinist_falda_2 * Ltot

                    Momento_Resitente_Pali(i_comb) = Resist_Sinist_falda_3
                    If Resist_Sinist_falda_4 < Resist_Sinist_falda_3 Then Momento_Resitente_Pali(i_comb) = Resist_Sinist_falda_4
                    If Momento_Resitente_Pali(i_comb) < 0 Then Momento_Resitente_Pali(i_comb) = 0

                    ' In this branch the pile moment and the passive moment are added to the
                    ' stabilising moment, and the sum is not divided by GammaR_Rib.
                    Azione_Rib(i_comb) = MOM_RIBALTANTE(i_comb)
                    Resistenza_Rib(i_comb) = MOM_STABILIZZANTE(i_comb)

                    Resistenza_Rib(i_comb) = Resistenza_Rib(i_comb) + Momento_Resitente_Pali(i_comb)
                    Resistenza_Rib(i_comb) = Resistenza_Rib(i_comb) + M_MAX_RP(i_comb)

                    Fatt_sic_Rib(i_comb) = Math.Round(Math.Abs(Resistenza_Rib(i_comb) / Azione_Rib(i_comb)), 4)
                    If Azione_Rib(i_comb) = 0 Then Fatt_sic_Rib(i_comb) = 999

                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 6 Or i_comb = 7) Then
                        '   nulla
                    Else
                        If Fatt_sic_Rib(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                    End If


                    ''########################################################################################################

                    Azione_su_Pali_Valle(i_comb) = Azione_su_Pali_Valle(i_comb) * iv_Micro
                    ' The shares are multiplied back by iv_Micro and im_Micro, and the resistances
                    ' below are recomputed without that division. Each pile check therefore
                    ' compares a rescaled share with an undivided resistance.
                    Azione_su_Pali_Monte(i_comb) = Azione_su_Pali_Monte(i_comb) * im_Micro

                    ''Carico Limite in presenza di Azioni di Trazione (Rbase_Palo non si considera)

                    ''########################################################################################################



                    If Azione_su_Pali_Valle(i_comb) >= 0 Then
                        ' A share of zero or more is checked against lateral plus base capacity; a
                        ' negative share takes the formula in the Else branch. Abs turns a
                        ' negative share into a positive ratio: a share of -50 against 100 gives
                        ' 2.0.
                        Resistenza_Pali_Valle(i_comb) = Rk_Later_Palo_Valle / Rlat_Palo_Verifica + Rk_Base_Palo_Valle / Rbase_Palo_Verifica

                        Fatt_sic_Pali_Valle(i_comb) = Math.Round(Math.Abs(Resistenza_Pali_Valle(i_comb) / Azione_su_Pali_Valle(i_comb)), 4)
                        If Azione_su_Pali_Valle(i_comb) = 0 Then Fatt_sic_Pali_Valle(i_comb) = 999

                    Else
                        Resistenza_Pali_Valle(i_comb) = Rk_Later_Palo_Valle / Rd_Later_Palo_Verifica

                        Fatt_sic_Pali_Valle(i_comb) = Math.Round(Math.Abs(Resistenza_Pali_Valle(i_comb) / Azione_su_Pali_Valle(i_comb)), 4)
                        If Azione_su_Pali_Valle(i_comb) = 0 Then Fatt_sic_Pali_Valle(i_comb) = 999

                    End If


                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 3 Or i_comb = 6 Or i_comb = 7 Or i_comb = 8 Or i_comb = 9) Then
                    Else
                        If Not (i_comb = 3 Or i_comb = 8 Or i_comb = 9) Then
                            If Fatt_sic_Pali_Valle(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                        End If
                    End If


                    ' The monte check repeats the same compression or tension choice. Under
                    ' compression, monte includes base capacity here, whereas the moment step
                    ' above used only its lateral term.
                    If Azione_su_Pali_Monte(i_comb) >= 0 Then
                        Resistenza_Pali_Monte(i_comb) = Rk_Later_Palo_Monte / Rlat_Palo_Verifica + Rk_Base_Palo_Monte / Rbase_Palo_Verifica

                        Fatt_sic_Pali_Monte(i_comb) = Math.Round(Math.Abs(Resistenza_Pali_Monte(i_comb) / Azione_su_Pali_Monte(i_comb)), 4)
                        If Azione_su_Pali_Monte(i_comb) = 0 Then Fatt_sic_Pali_Monte(i_comb) = 999

                    Else
                        Resistenza_Pali_Monte(i_comb) = Rk_Later_Palo_Monte / Rd_Later_Palo_Verifica

                        Fatt_sic_Pali_Monte(i_comb) = Math.Round(Math.Abs(Resistenza_Pali_Monte(i_comb) / Azione_su_Pali_Monte(i_comb)), 4)
                        If Azione_su_Pali_Monte(i_comb) = 0 Then Fatt_sic_Pali_Monte(i_comb) = 999

                    End If


                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 3 Or i_comb = 6 Or i_comb = 7 Or i_comb = 8 Or i_comb = 9) Then
                        '   nulla
                    Else
                        If Not (i_comb = 3 Or i_comb = 8 Or i_comb = 9) Then
                            If Fatt_sic_Pali_Monte(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                        End If
                    End If


                Next

            Case 3

                Dim Ltot As Single
                Dim Fattore_Rid_Tir_2 As Single


                ' Width and unit-weight handling match the first branch, with Ltot in place of
                ' Lcap.
                Ltot = X(1, 2) - X(1, 1)


                If Hw < 0 And Math.Abs(Hw) >= Ltot / 2 Then
                    g_eff_cu = Gamma_Base
                Else
                    g_eff_cu = Gamma_Base - Gw
                End If
                g_eff_base = g_eff_cu

                For i_comb = 1 To Num

                    ' Factor selection is identical to the first branch, for both the soil factors
                    ' and the GammaR values.
                    If i_comb = 1 Or (i_comb = 3 And Normativa = "NTC18") Or i_comb = 4 Or i_comb = 5 Or i_comb = 8 Or i_comb = 9 Then

                        phi_fond = Math.Atan(Math.Tan(Phi_Base * Math.PI / 180) / M1_1)
                        c_fond = Coe_Base / M1_2
                        g_eff_cu = g_eff_base / M1_4

                        If Approccio_Calcolo = 1 Then
                            GammaR_Sciv(i_comb) = R1_Sciv
                            GammaR_Rib(i_comb) = R1_Rib
                            GammaR_Cap(i_comb) = R1_CapP

                        Else
                            GammaR_Sciv(i_comb) = R3_Sciv
                            GammaR_Rib(i_comb) = R3_Rib
                            GammaR_Cap(i_comb) = R3_CapP
                            If Normativa = "NTC18" And i_comb > 3 Then
                                GammaR_Sciv(i_comb) = R4_Sciv
                                GammaR_Rib(i_comb) = R4_Rib
                                GammaR_Cap(i_comb) = R4_CapP
                            End If
                        End If


                    End If

                    If i_comb = 2 Or (i_comb = 3 And Normativa = "NTC08") Or i_comb = 6 Or i_comb = 7 Then

                        phi_fond = Math.Atan(Math.Tan(Phi_Base * Math.PI / 180) / M2_1)
                        c_fond = Coe_Base / M2_2
                        g_eff_cu = g_eff_base / M2_4

                        GammaR_Sciv(i_comb) = R2_Sciv
                        GammaR_Rib(i_comb) = R2_Rib
                        GammaR_Cap(i_comb) = R2_CapP

                        If Normativa = "NTC18" And i_comb > 3 Then
                            GammaR_Sciv(i_comb) = R4_Sciv
                            GammaR_Rib(i_comb) = R4_Rib
                            GammaR_Cap(i_comb) = R4_CapP
                        End If

                    End If

                    Dim tg_alpha_Tir, Cos_alpha_tir, tg_fd As Single


                    tg_alpha_Tir = 0
                    Cos_alpha_tir = 0
                    ' alpha_Tir is in degrees. Its tangent and cosine turn a required horizontal
                    ' force into a vertical component and an axial pull. tg_fd is the friction
                    ' term used both before and after the anchor is applied.
                    tg_alpha_Tir = Math.Tan(alpha_Tir * Math.PI / 180)

                    Cos_alpha_tir = Math.Cos(alpha_Tir * Math.PI / 180)

                    tg_fd = Math.Tan(phi_fond * f_attr_B)


                    '''''' ##############################################################################################################################################
                    'SCIVOLAMENTO
                    '''''' ##############################################################################################################################################

                    ''''''##############################################################################################################################
                    '''' CALCOLO IMPEGNO DEL TIRANTE

                    Dim TiroVerSciv_4 As Single
                    Dim Fv_SCIV_Resist_5 As Single

                    ' Sliding is first checked without the anchor to find the horizontal shortfall
                    ' Hquesta that the anchor must cover. This uses RISULTANTE_H as it stands
                    ' before it is reduced further down.
                    Azione_Sciv_Senza_Tir(i_comb) = RISULTANTE_H(i_comb)


                    Res_Sciv_Senza_Tir(i_comb) = c_fond * f_Coe_B * Ltot + RISULTANTE_V(i_comb) * tg_fd

                    Res_Sciv_Senza_Tir(i_comb) = Res_Sciv_Senza_Tir(i_comb) / GammaR_Sciv(i_comb)


                    Dim Fd_Ell_Resist_Sciv, Hquesta As Single

                    Fd_Ell_Resist_Sciv = Res_Sciv_Senza_Tir(i_comb) / Azione_Sciv_Senza_Tir(i_comb)

                    ' There is no shortfall when the design resistance already reaches the action.
                    ' Otherwise the required pull is the shortfall divided by cos(alpha). Example:
                    ' action 150 and resistance 110 give Hquesta 40. At alpha 20 degrees (cos
                    ' 0.9397, tan 0.3640) the pull is 42.6 and its vertical part is 14.6.
                    If Fd_Ell_Resist_Sciv >= 1 Then

                        Hquesta = 0
                        Fv_SCIV_Resist_5 = 0
                        TiroVerSciv_4 = 0

                    Else

                        Hquesta = Azione_Sciv_Senza_Tir(i_comb) - Res_Sciv_Senza_Tir(i_comb)
                        Fv_SCIV_Resist_5 = Hquesta * tg_alpha_Tir
                        TiroVerSciv_4 = Hquesta / Cos_alpha_tir

                    End If


                    '''''' ##############################################################################################################################################
                    '''''' CALCOLO IN PRESENZA DI RESISTENZA RIBALTAMENTO

                    Dim Fv_SCIV_Resist_6, TiroVerSciv_5 As Single
                    Dim yQL As Single

                    Dim Fdf As Single

                    Dim Q_stab_con_Tir As Single


                    Fdf = 0

                    Q_stab_con_Tir = 0

                    ' Overturning is handled the same way. The deficit left after dividing the
                    ' stabilising moment by GammaR_Rib becomes a horizontal force at lever yo_Tir.
                    ' Example: Mrib 300 and Mstab 330 / 1.2 = 275 leave 25, and 25 / yo_Tir 2 is
                    ' 12.5 horizontal, giving a pull of 12.5 / cos(alpha).
                    Mrib_senza_Tir(i_comb) = MOM_RIBALTANTE(i_comb)
                    Mstab_Senza_Tir(i_comb) = MOM_STABILIZZANTE(i_comb)
                    Mstab_Senza_Tir(i_comb) = Mstab_Senza_Tir(i_comb) / GammaR_Rib(i_comb)

                    Fdf = Mstab_Senza_Tir(i_comb) / Mrib_senza_Tir(i_comb)


                    If Fdf >= 1 Then

                        Q_stab_con_Tir = 0
                        Fv_SCIV_Resist_6 = 0
                        TiroVerSciv_5 = 0
                    Else

                        Q_stab_con_Tir = (Mrib_senza_Tir(i_comb) - Mstab_Senza_Tir(i_comb)) / yo_Tir
                        Fv_SCIV_Resist_6 = Q_stab_con_Tir * tg_alpha_Tir
                        TiroVerSciv_5 = Q_stab_con_Tir / Cos_alpha_tir

                    End If

                    ''TIRO DI VERIFICA SLU GEO ----------------------------------------------------VALORE DI PROGETTO DELLA FORZA DI TIRO DA IMPORRE AL TIRANTE

                    TIRO_Tirante(i_comb) = To_Tir / int_Tir
                    ' The anchor force starts as To_Tir / int_Tir, split into H = T cos(alpha) and
                    ' V = H tan(alpha), which equals T sin(alpha). Either requirement below
                    ' replaces it when larger. The second test compares against the value the
                    ' first may already have raised, so the result is the largest of the three.
                    ' Example: To_Tir 200 and int_Tir 2 give 100; a sliding pull of 104.8 replaces
                    ' it, and an overturning pull of 90 then does not.
                    TIRO_H(i_comb) = TIRO_Tirante(i_comb) * Cos_alpha_tir
                    TIRO_V(i_comb) = TIRO_H(i_comb) * tg_alpha_Tir


                    ' When a requirement wins, H and V are taken directly from that requirement
                    ' rather than from the cosine split.
                    If TiroVerSciv_4 > TIRO_Tirante(i_comb) Then
                        TIRO_Tirante(i_comb) = TiroVerSciv_4

                        TIRO_H(i_comb) = Hquesta
                        TIRO_V(i_comb) = Fv_SCIV_Resist_5
                    End If

                    If TiroVerSciv_5 > TIRO_Tirante(i_comb) Then
                        TIRO_Tirante(i_comb) = TiroVerSciv_5

                        TIRO_H(i_comb) = Q_stab_con_Tir
                        TIRO_V(i_comb) = Fv_SCIV_Resist_6

                    End If


                    Dim Resist_Terra_Sciv As Single

                    ' The factor comes from row 1 of R_Tiranti when TIPOLOGIA_TIRANTE equals the
                    ' first Tipologie_Tiranti entry, and from row 2 for any other value.
                    If TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1) Then
                        Resist_Terra_Sciv = R_Tiranti(1, 1)

                    Else

                        Resist_Terra_Sciv = R_Tiranti(2, 1)

                    End If

                    Dim Res_Ten_Tirante_Sciv_2 As Single
                    ' This is the anchor capacity left after the chosen pull: design capacity
                    ' minus pull times int_Tir, divided by int_Tir, times cos(alpha). Example:
                    ' Rk_Tirante 500 over 1.2 is 416.7. Subtracting 104.8 x 2 = 209.6 leaves
                    ' 207.1, which is 103.5 over 2 and 93.8 after multiplying by 0.9063. The value
                    ' turns negative when the pull exceeds the capacity.
                    Res_Ten_Tirante_Sciv_2 = Rk_Tirante / Resist_Terra_Sciv

                    Res_Ten_Tirante_Sciv_2 = Res_Ten_Tirante_Sciv_2 - TIRO_Tirante(i_comb) * int_Tir
                    Res_Ten_Tirante_Sciv_2 = Res_Ten_Tirante_Sciv_2 / int_Tir
                    Res_Ten_Tirante_Sciv_2 = Res_Ten_Tirante_Sciv_2 * Cos_alpha_tir


                    Dim M_Strib_Sciv_Mx_1 As Single

                    ' The moment of the remaining force is its horizontal part at lever yo_Tir
                    ' plus its vertical part (the force times tan alpha) at lever xo_Tir.
                    M_Strib_Sciv_Mx_1 = Res_Ten_Tirante_Sciv_2 * yo_Tir + Res_Ten_Tirante_Sciv_2 * tg_alpha_Tir * xo_Tir

                    Forza_Resitente_Tiranti(i_comb) = Res_Ten_Tirante_Sciv_2
                    Momento_Resitente_Tiranti(i_comb) = M_Strib_Sciv_Mx_1

                    Dim Fv_SCIV_4 As Single

                    Fv_SCIV_4 = Forza_Resitente_Tiranti(i_comb)

                    ' The chosen pull is applied in place to the shared resultant arrays: the
                    ' horizontal value drops and the vertical value rises. Running this branch
                    ' again on the same arrays would apply the pull a second time. Any code that
                    ' reads these arrays afterwards sees anchor-adjusted values.
                    RISULTANTE_H(i_comb) = RISULTANTE_H(i_comb) - TIRO_H(i_comb)
                    RISULTANTE_V(i_comb) = RISULTANTE_V(i_comb) + TIRO_V(i_comb)


                    Azione_Sciv(i_comb) = RISULTANTE_H(i_comb)
                    ' Sliding with the anchor uses the reduced horizontal action and the increased
                    ' vertical load. It then adds the remaining anchor force and the passive
                    ' maximum before dividing the total by GammaR_Sciv.
                    Resistenza_Sciv(i_comb) = c_fond * f_Coe_B * Ltot + RISULTANTE_V(i_comb) * tg_fd


                    Resistenza_Sciv(i_comb) = Resistenza_Sciv(i_comb) + Fv_SCIV_4
                    Resistenza_Sciv(i_comb) = Resistenza_Sciv(i_comb) + H_MAX_RP(i_comb)
                    Resistenza_Sciv(i_comb) = Resistenza_Sciv(i_comb) / GammaR_Sciv(i_comb)

                    Fatt_sic_Sciv(i_comb) = Math.Round(Math.Abs(Resistenza_Sciv(i_comb) / Azione_Sciv(i_comb)), 4)


                    If Azione_Sciv(i_comb) = 0 Then Fatt_sic_Sciv(i_comb) = 999

                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 3 Or i_comb = 6 Or i_comb = 7 Or i_comb = 8 Or i_comb = 9) Then
                        '   nulla
                    Else
                        If Not (i_comb = 3 Or i_comb = 8 Or i_comb = 9) Then
                            If Fatt_sic_Sciv(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                        End If
                    End If

                    ''########################################################################################################
                    ''RIBALTAMENTO TIRANTI

                    Dim M_Strib_Rib_Tov_My_9 As Single

                    M_Strib_Rib_Tov_My_9 = Momento_Resitente_Tiranti(i_comb)

                    ' MOM_STABILIZZANTE is also updated in place with the moment of the pull. The
                    ' remaining-capacity moment is added on top before the GammaR_Rib division.
                    MOM_STABILIZZANTE(i_comb) = MOM_STABILIZZANTE(i_comb) + TIRO_H(i_comb) * yo_Tir + TIRO_V(i_comb) * xo_Tir

                    Azione_Rib(i_comb) = MOM_RIBALTANTE(i_comb)
                    Resistenza_Rib(i_comb) = MOM_STABILIZZANTE(i_comb)

                    Resistenza_Rib(i_comb) = Resistenza_Rib(i_comb) + M_Strib_Rib_Tov_My_9

                    Resistenza_Rib(i_comb) = Resistenza_Rib(i_comb) + M_MAX_RP(i_comb)
                    Resistenza_Rib(i_comb) = Resistenza_Rib(i_comb) / GammaR_Rib(i_comb)

                    Fatt_sic_Rib(i_comb) = Math.Round(Math.Abs(Resistenza_Rib(i_comb) / Azione_Rib(i_comb)), 4)
                    If Azione_Rib(i_comb) = 0 Then Fatt_sic_Rib(i_comb) = 999

                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 6 Or i_comb = 7) Then
                        '   nulla
                    Else
                        If Fatt_sic_Rib(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                    End If

                    ''########################################################################################################
                    ''''''##############################################################################################################################
                    '''' CALCOLO IMPEGNO RESISTENZA PASSIVA


                    H_RP_USED(i_comb) = 0
                    M_RP_USED(i_comb) = 0

                    ' Passive usage follows the first branch, except that it runs after the anchor
                    ' is applied, so the shortfall is measured against the anchor-adjusted
                    ' resultants.
                    If H_MAX_RP(i_comb) > 0 Then

                        Dim i_diss As Single

                        tg_fd = Math.Tan(phi_fond * f_attr_B)
                        Dim H_att_noRp, H_allo As Single

                        H_att_noRp = RISULTANTE_H(i_comb)
                        H_allo = c_fond * f_Coe_B * Ltot + RISULTANTE_V(i_comb) * tg_fd
                        H_allo = H_allo / GammaR_Sciv(i_comb)

                        i_diss = H_allo / H_att_noRp
                        If i_diss >= 1 Then

                            H_RP_USED(i_comb) = 0
                            M_RP_USED(i_comb) = 0
                        Else
                            H_RP_USED(i_comb) = H_att_noRp - H_allo
                            If H_RP_USED(i_comb) > H_MAX_RP(i_comb) Then H_RP_USED(i_comb) = H_MAX_RP(i_comb)
                            M_RP_USED(i_comb) = H_RP_USED(i_comb) / H_MAX_RP(i_comb) * M_MAX_RP(i_comb)
                        End If

                    End If


                    ''''''##############################################################################################################################

                    Azione_Cap(i_comb) = RISULTANTE_V(i_comb)

                    ' X_RISULTANTE is recomputed from the updated moments and vertical resultant
                    ' and written back to the shared array before MR_2 uses it. Example: (450 -
                    ' 300) / 250 gives 0.6.
                    X_RISULTANTE(i_comb) = (MOM_STABILIZZANTE(i_comb) - MOM_RIBALTANTE(i_comb)) / RISULTANTE_V(i_comb)
                    MR_2 = Math.Abs(Ltot / 2 - X_RISULTANTE(i_comb) - M_RP_USED(i_comb) / RISULTANTE_V(i_comb))


                    Resistenza_Cap(i_comb) = Qlim_Fondazione(i_comb, Ltot, RISULTANTE_V(i_comb), Math.Abs((RISULTANTE_H(i_comb) - H_RP_USED(i_comb))), MR_2, g_eff_cu, phi_fond, c_fond)
                    Resistenza_Cap(i_comb) = Resistenza_Cap(i_comb) / GammaR_Cap(i_comb)

                    Fatt_sic_Cap(i_comb) = Math.Round(Math.Abs(Resistenza_Cap(i_comb) / Azione_Cap(i_comb)), 4)
                    If Azione_Cap(i_comb) = 0 Then Fatt_sic_Cap(i_comb) = 999

                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 3 Or i_comb = 6 Or i_comb = 7 Or i_comb = 8 Or i_comb = 9) Then
                        '   nulla
                    Else
                        If Not (i_comb = 3 Or i_comb = 8 Or i_comb = 9) Then
                            If Fatt_sic_Cap(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                        End If
                    End If

                    ''########################################################################################################
                    ''TIRANTI

                    If TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1) Then
                        Fattore_Rid_Tir_2 = R_Tiranti(1, 1)

                    Else
                        Fattore_Rid_Tir_2 = R_Tiranti(2, 1)

                    End If


                    ' The anchor check compares the total pull, times int_Tir, with the factored
                    ' capacity. The factor is chosen the same way as Resist_Terra_Sciv. Example:
                    ' 104.8 x 2 = 209.6 against 500 / 1.2 = 416.7 gives 1.988.
                    Azione_su_Tiranti(i_comb) = TIRO_Tirante(i_comb) * int_Tir
                    Resistenza_Tiranti(i_comb) = Rk_Tirante / Fattore_Rid_Tir_2

                    Fatt_sic_Tirante(i_comb) = Math.Round(Math.Abs(Resistenza_Tiranti(i_comb) / Azione_su_Tiranti(i_comb)), 4)

                    If Azione_su_Tiranti(i_comb) = 0 Then Fatt_sic_Tirante(i_comb) = 999

                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 3 Or i_comb = 6 Or i_comb = 7 Or i_comb = 8 Or i_comb = 9) Then
                        '   nulla
                    Else
                        If Not (i_comb = 3 Or i_comb = 8 Or i_comb = 9) Then
                            If Fatt_sic_Tirante(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                        End If
                    End If


                Next

            Case 4

                Dim Ltot, Ltot_Verifica As Single
                Dim Rlat_Palo, Rlat_Palo_Verifica, Rbase_Palo_Verifica, Rd_Later_Palo_Verifica As Single

                Ltot = 0

                ' Ltot is the distance from xv_Micro to xm_Micro, used for the load split and the
                ' pile moment.
                Ltot = xm_Micro - xv_Micro

                Ltot_Verifica = X(1, 2) - X(1, 1)

                For i_comb = 1 To Num

                    ' Factor and pile-resistance selection matches the piles-only branch,
                    ' including the later block that overrides combinations 8 and 9.
                    If i_comb = 1 Or (i_comb = 3 And Normativa = "NTC18") Or i_comb = 4 Or i_comb = 5 Or i_comb = 8 Or i_comb = 9 Then


                        Select Case Approccio_Calcolo

                            Case 1

                                GammaR_Sciv(i_comb) = R1_Sciv
                                GammaR_Rib(i_comb) = R1_Rib
                                GammaR_Cap(i_comb) = R1_CapP
                                Rlat_Palo = Rlat_Pali(1)

                                ''RESISTENZA LATERALE e BASE
                                If TIPOLOGIA_PALI = Tipologie_Pali(1) Then
                                    Rbase_Palo_Verifica = R_Pali(1, 1, 1)
                                    Rlat_Palo_Verifica = R_Pali(1, 2, 1)
                                    Rd_Later_Palo_Verifica = R_Pali(1, 3, 1)
                                End If

                                If TIPOLOGIA_PALI = Tipologie_Pali(2) Then
                                    Rbase_Palo_Verifica = R_Pali(2, 1, 1)
                                    Rlat_Palo_Verifica = R_Pali(2, 2, 1)
                                    Rd_Later_Palo_Verifica = R_Pali(2, 3, 1)
                                End If

                                If TIPOLOGIA_PALI = Tipologie_Pali(3) Then
                                    Rbase_Palo_Verifica = R_Pali(3, 1, 1)
                                    Rlat_Palo_Verifica = R_Pali(3, 2, 1)
                                    Rd_Later_Palo_Verifica = R_Pali(3, 3, 1)
                                End If

                            Case 2
                                GammaR_Sciv(i_comb) = R3_Sciv
                                GammaR_Rib(i_comb) = R3_Rib
                                GammaR_Cap(i_comb) = R3_CapP

                                If Normativa = "NTC18" And i_comb > 3 Then
                                    GammaR_Sciv(i_comb) = R4_Sciv
                                    GammaR_Rib(i_comb) = R4_Rib
                                    GammaR_Cap(i_comb) = R4_CapP
                                End If


                                Rlat_Palo = Rlat_Pali(3)

                                ''RESISTENZA LATERALE e BASE
                                If TIPOLOGIA_PALI = Tipologie_Pali(1) Then
                                    Rbase_Palo_Verifica = R_Pali(1, 1, 3)
                                    Rlat_Palo_Verifica = R_Pali(1, 2, 3)
                                    Rd_Later_Palo_Verifica = R_Pali(1, 3, 3)
                                End If

                                If TIPOLOGIA_PALI = Tipologie_Pali(2) Then
                                    Rbase_Palo_Verifica = R_Pali(2, 1, 3)
                                    Rlat_Palo_Verifica = R_Pali(2, 2, 3)
                                    Rd_Later_Palo_Verifica = R_Pali(2, 3, 3)
                                End If

                                If TIPOLOGIA_PALI = Tipologie_Pali(3) Then
                                    Rbase_Palo_Verifica = R_Pali(3, 1, 3)
                                    Rlat_Palo_Verifica = R_Pali(3, 2, 3)
                                    Rd_Later_Palo_Verifica = R_Pali(3, 3, 3)
                                End If
                        End Select


                    End If

                    If i_comb = 2 Or (i_comb = 3 And Normativa = "NTC08") Then
                        GammaR_Sciv(i_comb) = R2_Sciv
                        GammaR_Rib(i_comb) = R2_Rib
                        GammaR_Cap(i_comb) = R2_CapP
                        Rlat_Palo = Rlat_Pali(2)


                        ''RESISTENZA LATERALE e BASE
                        If TIPOLOGIA_PALI = Tipologie_Pali(1) Then
                            Rbase_Palo_Verifica = R_Pali(1, 1, 2)
                            Rlat_Palo_Verifica = R_Pali(1, 2, 2)
                            Rd_Later_Palo_Verifica = R_Pali(1, 3, 2)
                        End If

                        If TIPOLOGIA_PALI = Tipologie_Pali(2) Then
                            Rbase_Palo_Verifica = R_Pali(2, 1, 2)
                            Rlat_Palo_Verifica = R_Pali(2, 2, 2)
                            Rd_Later_Palo_Verifica = R_Pali(2, 3, 2)
                        End If

                        If TIPOLOGIA_PALI = Tipologie_Pali(3) Then
                            Rbase_Palo_Verifica = R_Pali(3, 1, 2)
                            Rlat_Palo_Verifica = R_Pali(3, 2, 2)
                            Rd_Later_Palo_Verifica = R_Pali(3, 3, 2)
                        End If

                    End If

                    If i_comb = 6 Or i_comb = 7 Or i_comb = 8 Or i_comb = 9 Then
                        GammaR_Sciv(i_comb) = R2_Sciv
                        GammaR_Rib(i_comb) = R2_Rib
                        GammaR_Cap(i_comb) = R2_CapP

                        If Normativa = "NTC18" Then
                            GammaR_Sciv(i_comb) = R4_Sciv
                            GammaR_Rib(i_comb) = R4_Rib
                            GammaR_Cap(i_comb) = R4_CapP
                        End If

                        Rlat_Palo = Rlat_Pali(3)
                        ''RESISTENZA LATERALE e BASE
                        If TIPOLOGIA_PALI = Tipologie_Pali(1) Then
                            Rbase_Palo_Verifica = R_Pali(1, 1, 3)
                            Rlat_Palo_Verifica = R_Pali(1, 2, 3)
                            Rd_Later_Palo_Verifica = R_Pali(1, 3, 3)
                        End If

                        If TIPOLOGIA_PALI = Tipologie_Pali(2) Then
                            Rbase_Palo_Verifica = R_Pali(2, 1, 3)
                            Rlat_Palo_Verifica = R_Pali(2, 2, 3)
                            Rd_Later_Palo_Verifica = R_Pali(2, 3, 3)
                        End If

                        If TIPOLOGIA_PALI = Tipologie_Pali(3) Then
                            Rbase_Palo_Verifica = R_Pali(3, 1, 3)
                            Rlat_Palo_Verifica = R_Pali(3, 2, 3)
                            Rd_Later_Palo_Verifica = R_Pali(3, 3, 3)
                        End If

                    End If


                    Dim tg_alpha_Tir, Cos_alpha_tir As Single


                    tg_alpha_Tir = 0
                    Cos_alpha_tir = 0
                    tg_alpha_Tir = Math.Tan(alpha_Tir * Math.PI / 180)

                    Cos_alpha_tir = Math.Cos(alpha_Tir * Math.PI / 180)


                    '''''' ##############################################################################################################################################
                    'SCIVOLAMENTO
                    '''''' ##############################################################################################################################################

                    ''''''##############################################################################################################################
                    '''' CALCOLO IMPEGNO DEL TIRANTE

                    Dim TiroVerSciv_4 As Single
                    Dim Fv_SCIV_Resist_5 As Single

                    ' The anchor requirement for sliding is measured against pile shear resistance
                    ' alone (Rk over Rlat_Palo over iv_Micro or im_Micro), with no passive force
                    ' and no GammaR_Sciv.
                    Azione_Sciv_Senza_Tir(i_comb) = RISULTANTE_H(i_comb)


                    Res_Sciv_Senza_Tir(i_comb) = Rk_Taglio_Palo_Valle / Rlat_Palo / iv_Micro
                    Res_Sciv_Senza_Tir(i_comb) = Res_Sciv_Senza_Tir(i_comb) + Rk_Taglio_Palo_Monte / Rlat_Palo / im_Micro


                    Dim Fd_Ell_Resist_Sciv, Hquesta As Single

                    Fd_Ell_Resist_Sciv = Res_Sciv_Senza_Tir(i_comb) / Azione_Sciv_Senza_Tir(i_comb)

                    ' A ratio of exactly 1 goes to the Else branch, where action equals
                    ' resistance, so the shortfall still comes out as zero.
                    If Fd_Ell_Resist_Sciv > 1 Then

                        Hquesta = 0
                        Fv_SCIV_Resist_5 = 0
                        TiroVerSciv_4 = 0

                    Else

                        Hquesta = Azione_Sciv_Senza_Tir(i_comb) - Res_Sciv_Senza_Tir(i_comb)
                        Fv_SCIV_Resist_5 = Hquesta * tg_alpha_Tir
                        TiroVerSciv_4 = Hquesta / Cos_alpha_tir

                    End If


                    '''''' ##############################################################################################################################################
                    '''''' CALCOLO IN PRESENZA DI RESISTENZA RIBALTAMENTO

                    Dim Fv_SCIV_Resist_6, TiroVerSciv_5 As Single

                    Dim Fdf As Single

                    Dim Q_stab_con_Tir As Single

                    ' The overturning deficit is computed as in the anchors-only branch. It leaves
                    ' out the pile moment, so the pull covers the whole gap between the factored
                    ' stabilising moment and the overturning moment.
                    Mstab_Senza_Tir(i_comb) = MOM_STABILIZZANTE(i_comb) / GammaR_Rib(i_comb)
                    Mrib_senza_Tir(i_comb) = MOM_RIBALTANTE(i_comb)

                    Fdf = Mstab_Senza_Tir(i_comb) / Mrib_senza_Tir(i_comb)


                    ' As in the sliding test above, a ratio of exactly 1 gives a zero deficit in
                    ' the Else branch.
                    If Fdf > 1 Then

                        Q_stab_con_Tir = 0
                        Fv_SCIV_Resist_6 = 0
                        TiroVerSciv_5 = 0
                    Else

                        Q_stab_con_Tir = (Mrib_senza_Tir(i_comb) - Mstab_Senza_Tir(i_comb)) / yo_Tir
                        Fv_SCIV_Resist_6 = Q_stab_con_Tir * tg_alpha_Tir
                        TiroVerSciv_5 = Q_stab_con_Tir / Cos_alpha_tir

                    End If


                    ' ''''' ##############################################################################################################################################
                    ' ''''' CALCOLO DELLA RESISTENZA DEI TIRANTI

                    ''TIRO DI VERIFICA SLU GEO ----------------------------------------------------VALORE DI PROGETTO DELLA FORZA DI TIRO DA IMPORRE AL TIRANTE
                    TIRO_Tirante(i_comb) = To_Tir / int_Tir
                    ' Pull selection follows the anchors-only branch: the base pull To_Tir /
                    ' int_Tir is replaced by the larger requirement, then the leftover capacity
                    ' and its moment are computed.
                    TIRO_H(i_comb) = TIRO_Tirante(i_comb) * Cos_alpha_tir
                    TIRO_V(i_comb) = TIRO_H(i_comb) * tg_alpha_Tir


                    If TiroVerSciv_4 > TIRO_Tirante(i_comb) Then
                        TIRO_Tirante(i_comb) = TiroVerSciv_4

                        TIRO_H(i_comb) = Hquesta
                        TIRO_V(i_comb) = Fv_SCIV_Resist_5
                    End If

                    If TiroVerSciv_5 > TIRO_Tirante(i_comb) Then
                        TIRO_Tirante(i_comb) = TiroVerSciv_5

                        TIRO_H(i_comb) = Q_stab_con_Tir
                        TIRO_V(i_comb) = Fv_SCIV_Resist_6

                    End If

                    Dim Resist_Terra_Sciv As Single
                    If TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1) Then
                        Resist_Terra_Sciv = R_Tiranti(1, 1)

                    Else

                        Resist_Terra_Sciv = R_Tiranti(2, 1)

                    End If


                    Dim Res_Ten_Tirante_Sciv_2 As Single

                    Res_Ten_Tirante_Sciv_2 = Rk_Tirante / Resist_Terra_Sciv

                    Res_Ten_Tirante_Sciv_2 = Res_Ten_Tirante_Sciv_2 - TIRO_Tirante(i_comb) * int_Tir
                    Res_Ten_Tirante_Sciv_2 = Res_Ten_Tirante_Sciv_2 / int_Tir
                    Res_Ten_Tirante_Sciv_2 = Res_Ten_Tirante_Sciv_2 * Cos_alpha_tir


                    Dim M_Strib_Sciv_Mx_1 As Single

                    M_Strib_Sciv_Mx_1 = Res_Ten_Tirante_Sciv_2 * yo_Tir + Res_Ten_Tirante_Sciv_2 * tg_alpha_Tir * xo_Tir

                    Forza_Resitente_Tiranti(i_comb) = Res_Ten_Tirante_Sciv_2
                    Momento_Resitente_Tiranti(i_comb) = M_Strib_Sciv_Mx_1

                    Dim Fv_SCIV_4 As Single = Forza_Resitente_Tiranti(i_comb)

                    ' The resultants and the stabilising moment are updated in place as in the
                    ' anchors-only branch. X_RISULTANTE is recomputed here, before the pile load
                    ' split that depends on it.
                    RISULTANTE_H(i_comb) = RISULTANTE_H(i_comb) - TIRO_H(i_comb)
                    RISULTANTE_V(i_comb) = RISULTANTE_V(i_comb) + TIRO_V(i_comb)

                    MOM_STABILIZZANTE(i_comb) = MOM_STABILIZZANTE(i_comb) + TIRO_H(i_comb) * yo_Tir + TIRO_V(i_comb) * xo_Tir

                    X_RISULTANTE(i_comb) = (MOM_STABILIZZANTE(i_comb) - MOM_RIBALTANTE(i_comb)) / RISULTANTE_V(i_comb)


                    Azione_Sciv(i_comb) = RISULTANTE_H(i_comb)

                    Rd_Taglio_Palo_Valle = Rk_Taglio_Palo_Valle / Rlat_Palo
                    Rd_Taglio_Palo_Monte = Rk_Taglio_Palo_Monte / Rlat_Palo

                    ' Sliding resistance is pile shear plus the remaining anchor force plus the
                    ' passive maximum, with no GammaR_Sciv division.
                    Resistenza_Sciv(i_comb) = Rd_Taglio_Palo_Valle / iv_Micro + Rd_Taglio_Palo_Monte / im_Micro

                    Resistenza_Sciv(i_comb) = Resistenza_Sciv(i_comb) + Fv_SCIV_4
                    Resistenza_Sciv(i_comb) = Resistenza_Sciv(i_comb) + H_MAX_RP(i_comb)

                    Fatt_sic_Sciv(i_comb) = Math.Round(Math.Abs(Resistenza_Sciv(i_comb) / Azione_Sciv(i_comb)), 4)
                    If Azione_Sciv(i_comb) = 0 Then Fatt_sic_Sciv(i_comb) = 999


                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 3 Or i_comb = 6 Or i_comb = 7 Or i_comb = 8 Or i_comb = 9) Then
                        '   nulla
                    Else
                        If Not (i_comb = 3 Or i_comb = 8 Or i_comb = 9) Then
                            If Fatt_sic_Sciv(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                        End If
                    End If

                    ''########################################################################################################
                    ''RIBALTAMENTO MICROPALI

                    Azione_su_Pali_Valle(i_comb) = RISULTANTE_V(i_comb) * (xm_Micro - X_RISULTANTE(i_comb)) / Ltot
                    ' The split uses the anchor-adjusted V and X_RISULTANTE, so a larger anchor
                    ' pull shifts load between the valle and monte piles.
                    Azione_su_Pali_Monte(i_comb) = RISULTANTE_V(i_comb) - Azione_su_Pali_Valle(i_comb)

                    Resistenza_Pali_Valle(i_comb) = Rk_Later_Palo_Valle / Rlat_Palo_Verifica + Rk_Base_Palo_Valle / Rbase_Palo_Verifica
                    Resistenza_Pali_Monte(i_comb) = Rk_Later_Palo_Monte / Rd_Later_Palo_Verifica

                    Resistenza_Pali_Valle(i_comb) = Resistenza_Pali_Valle(i_comb) / iv_Micro
                    Resistenza_Pali_Monte(i_comb) = Resistenza_Pali_Monte(i_comb) / im_Micro

                    Dim Resist_Sinist_falda_1 As Single = Resistenza_Pali_Valle(i_comb) - Azione_su_Pali_Valle(i_comb)
                    Dim Resist_Sinist_falda_2 As Single = Resistenza_Pali_Monte(i_comb) + Azione_su_Pali_Monte(i_comb)

                    Dim Resist_Sinist_falda_3 As Single = Resist_Sinist_falda_1 * Ltot
                    Dim Resist_Sinist_falda_4 As Single = Resist_Sinist_falda_2 * Ltot

                    Momento_Resitente_Pali(i_comb) = Resist_Sinist_falda_3
                    If Resist_Sinist_falda_4 < Resist_Sinist_falda_3 Then Momento_Resitente_Pali(i_comb) = Resist_Sinist_falda_4
                    If Momento_Resitente_Pali(i_comb) < 0 Then Momento_Resitente_Pali(i_comb) = 0

                    Azione_Rib(i_comb) = MOM_RIBALTANTE(i_comb)
                    Resistenza_Rib(i_comb) = MOM_STABILIZZANTE(i_comb)

                    ' Three terms are added to the updated stabilising moment: the pile moment,
                    ' the passive moment and the remaining-anchor moment.
                    Resistenza_Rib(i_comb) = Resistenza_Rib(i_comb) + Momento_Resitente_Pali(i_comb)
                    Resistenza_Rib(i_comb) = Resistenza_Rib(i_comb) + M_MAX_RP(i_comb)
                    Resistenza_Rib(i_comb) = Resistenza_Rib(i_comb) + Momento_Resitente_Tiranti(i_comb)

                    Fatt_sic_Rib(i_comb) = Math.Abs(Resistenza_Rib(i_comb) / Azione_Rib(i_comb))
                    If Azione_Rib(i_comb) = 0 Then Fatt_sic_Rib(i_comb) = 999

                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 6 Or i_comb = 7) Then
                        '   nulla
                    Else
                        If Fatt_sic_Rib(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                    End If


                    ''########################################################################################################

                    Azione_su_Pali_Valle(i_comb) = Azione_su_Pali_Valle(i_comb) * iv_Micro
                    Azione_su_Pali_Monte(i_comb) = Azione_su_Pali_Monte(i_comb) * im_Micro

                    ''Carico Limite in presenza di Azioni di Trazione (Rbase_Palo non si considera)

                    If Azione_su_Pali_Valle(i_comb) >= 0 Then
                        Resistenza_Pali_Valle(i_comb) = Rk_Later_Palo_Valle / Rlat_Palo_Verifica + Rk_Base_Palo_Valle / Rbase_Palo_Verifica

                        Fatt_sic_Pali_Valle(i_comb) = Math.Round(Math.Abs(Resistenza_Pali_Valle(i_comb) / Azione_su_Pali_Valle(i_comb)), 4)
                        If Azione_su_Pali_Valle(i_comb) = 0 Then Fatt_sic_Pali_Valle(i_comb) = 999

                    Else
                        Resistenza_Pali_Valle(i_comb) = Rk_Later_Palo_Valle / Rd_Later_Palo_Verifica

                        ' The minus sign inside Abs does not change the ratio. Example: resistance
                        ' 100 and a share of -40 give 2.5 either way.
                        Fatt_sic_Pali_Valle(i_comb) = Math.Round(Math.Abs(-Resistenza_Pali_Valle(i_comb) / Azione_su_Pali_Valle(i_comb)), 4)
                        If Azione_su_Pali_Valle(i_comb) = 0 Then Fatt_sic_Pali_Valle(i_comb) = 999

                    End If


                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 3 Or i_comb = 6 Or i_comb = 7 Or i_comb = 8 Or i_comb = 9) Then
                        '   nulla
                    Else
                        If Not (i_comb = 3 Or i_comb = 8 Or i_comb = 9) Then
                            If Fatt_sic_Pali_Valle(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                        End If
                    End If


                    If Azione_su_Pali_Monte(i_comb) >= 0 Then
                        Resistenza_Pali_Monte(i_comb) = Rk_Later_Palo_Monte / Rlat_Palo_Verifica + Rk_Base_Palo_Monte / Rbase_Palo_Verifica

                        Fatt_sic_Pali_Monte(i_comb) = Math.Round(Math.Abs(Resistenza_Pali_Monte(i_comb) / Azione_su_Pali_Monte(i_comb)), 4)
                        If Azione_su_Pali_Monte(i_comb) = 0 Then Fatt_sic_Pali_Monte(i_comb) = 999

                    Else
                        Resistenza_Pali_Monte(i_comb) = Rk_Later_Palo_Monte / Rd_Later_Palo_Verifica

                        Fatt_sic_Pali_Monte(i_comb) = Math.Round(Math.Abs(-Resistenza_Pali_Monte(i_comb) / Azione_su_Pali_Monte(i_comb)), 4)
                        If Azione_su_Pali_Monte(i_comb) = 0 Then Fatt_sic_Pali_Monte(i_comb) = 999

                    End If

                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 3 Or i_comb = 6 Or i_comb = 7 Or i_comb = 8 Or i_comb = 9) Then
                        '   nulla
                    Else
                        If Not (i_comb = 3 Or i_comb = 8 Or i_comb = 9) Then
                            If Fatt_sic_Pali_Monte(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                        End If
                    End If


                    ''########################################################################################################
                    ''TIRANTI

                    Azione_su_Tiranti(i_comb) = TIRO_Tirante(i_comb) * int_Tir
                    ' Resist_Terra_Sciv was chosen earlier in this iteration by anchor type, so
                    ' this capacity uses the same factor as the remaining anchor force.
                    Resistenza_Tiranti(i_comb) = Rk_Tirante / Resist_Terra_Sciv

                    Fatt_sic_Tirante(i_comb) = Math.Round(Math.Abs(Resistenza_Tiranti(i_comb) / Azione_su_Tiranti(i_comb)), 4)

                    If Azione_su_Tiranti(i_comb) = 0 Then Fatt_sic_Tirante(i_comb) = 999

                    ' The same counting rule as sliding applies: under approach 2 the anchor ratio
                    ' can clear the flag only for combinations 1, 4 and 5.
                    If Approccio_Calcolo = 2 And (i_comb = 2 Or i_comb = 3 Or i_comb = 6 Or i_comb = 7 Or i_comb = 8 Or i_comb = 9) Then
                        '   nulla
                    Else
                        If Not (i_comb = 3 Or i_comb = 8 Or i_comb = 9) Then
                            If Fatt_sic_Tirante(i_comb) < 1 Then Tutte_Verifiche_OK = 0
                        End If

                    End If


                Next

        End Select

    End Sub

End Module
