' Computes a safety factor for every valid trial circle centre and each selected load combination,
' using the iterative simplified-Bishop slice equation, and then finds the lowest factor per
' combination. For each combination and centre it first builds a driving moment about the centre.
' That moment comes from slice segments, surcharge strips, wall items, soil areas and external
' forces, and the same phase also builds a vertical load to spread over the X(1,1)–X(1,2) span.
' Both stay fixed while a fixed-point loop recomputes the resisting moment from the slices, until
' two successive factors differ by no more than the tolerance. All inputs and outputs are
' module-level arrays shared with the rest of Module3, indexed by centre (c_start, n_start) and
' combination number a from 1 to 7. The driving phase stores per-slice and per-item loads in
' Q_Conci, P_Muro, Q1_Muro and Q2_Muro, and later phases read them back, so for each centre the
' driving phase must run first.
Partial Module Module3
    ''' <summary>
    ''' Takes no arguments and returns nothing. Results go to FS_Bishop, Fs_tmp_Bishop, MSTAB_Bishop
    ''' and MRIB_Bishop per centre and combination, and to FsMin_Bishop with i_c_min_bishop and
    ''' j_c_min_bishop per combination. The routine can also set Tutte_Verifiche_Gstab_OK, but only
    ''' to False. Slice geometry (NCONCI, XCONCI, Y1CONCI, Ntratti_Concio, Peso_Tratto, Uc,
    ''' R_Centro) and Centro_Valido must be filled for the whole Nro_Centri_X by Nro_Centri_Y grid
    ''' before the call, because they are only read here.
    ''' </summary>
    Sub Calcola_FS_BISHOP()

        ' a is the combination number, and c_start and n_start index the centre grid from 0.
        ' i_concio is reused as slice, wall item and soil area index, and i_strato as stratum and
        ' external force index, so their meaning depends on the loop they sit in.
        Dim a, c_start, n_start As Integer
        Dim coesione, phi As Single

        Dim n_res, peso_concio, kd, kp, coeff_w As Single
        Dim alfa, larghezza_concio As Single
        Dim peso_tratto_c, kd_tratto, kp_tratto, ascissa, ordinata As Single
        Dim resist_Sc, Sommatoria_Alfa As Single
        Dim kh, kV As Single
        Dim i_concio As Integer
        Dim tanteta As Single
        Dim i_tratto As Integer
        Dim i_strato As Integer
        Dim D_FY As Single

        Dim Fy_Orizz_tirante, Resi_orizz As Single
        Dim Sum_resi_Micro As Single
        Dim alfa_intera As Single

        Dim D_Losenne, NL As Single
        Dim x12 As Single
        Dim yy1 As Single
        Dim Q_max As Single
        Dim j_c As Integer
        Dim larg_x As Single
        Dim y_Fx_int As Single
        Dim FS_temp As Single
        Dim toll_FS As Single
        Dim Sov_1_2, PO1_2, Q1, Q2, qo, sommatoria_R As Single
        Dim Rlat As Single


        ' toll_FS is the absolute gap between two successive factors below which the iteration
        ' stops. With 0.001, passes giving 1.3472 and then 1.3468 stop, because the gap of 0.0004
        ' is within it.
        toll_FS = Tolleranza_Fs_Gstab
        ' FS_temp is set to 1 only here, once per call. Each later centre and combination
        ' therefore starts its iteration from the factor the previous one converged to, not from
        ' 1.
        FS_temp = 1
        ' Throughout, combinations 1 to 3 use the plain weight, 4 and 6 use weight×(1−kV), and 5
        ' and 7 use weight×(1+kV); in 4 to 7, kH×weight is added as a horizontal force.
        kH = kH_Gstab
        kV = kV_Gstab
        ' Chooses which combination numbers run. With Vedi_TUTTE_Comb_GSTAB False, NTC08 gives 2,
        ' 6 and 7, and NTC18 gives 2, 4 and 5. Any other Normativa string leaves the collection
        ' empty, so no factor is computed and the final check cannot clear
        ' Tutte_Verifiche_Gstab_OK. With the flag True, all seven run.
        Dim Totale_Combinazioni_Sismiche As New Collection
        If Vedi_TUTTE_Comb_GSTAB = False Then
            If Normativa = "NTC08" Then
                Totale_Combinazioni_Sismiche.Add(2)
                Totale_Combinazioni_Sismiche.Add(6)
                Totale_Combinazioni_Sismiche.Add(7)
            End If
            If Normativa = "NTC18" Then
                Totale_Combinazioni_Sismiche.Add(2)
                Totale_Combinazioni_Sismiche.Add(4)
                Totale_Combinazioni_Sismiche.Add(5)
            End If
        Else
            Totale_Combinazioni_Sismiche.Add(1)
            Totale_Combinazioni_Sismiche.Add(2)
            Totale_Combinazioni_Sismiche.Add(3)
            Totale_Combinazioni_Sismiche.Add(4)
            Totale_Combinazioni_Sismiche.Add(5)
            Totale_Combinazioni_Sismiche.Add(6)
            Totale_Combinazioni_Sismiche.Add(7)
        End If

        ' a is Integer, so each boxed item from the Collection converts back to a number from 1 to
        ' 7. Every array indexed by a below must accept index 7 when all combinations are
        ' selected.
        For Each a In Totale_Combinazioni_Sismiche
            If a < 4 Then
                alfa_intera = 0
            End If
            If a = 4 Or a = 6 Then
                alfa_intera = Math.Atan(kH / (1 - kV))
            End If
            If a = 5 Or a = 7 Then
                alfa_intera = Math.Atan(kH / (1 + kV))
            End If

            ' Centres form a grid scanned with n_start varying fastest. A centre flagged invalid
            ' keeps whatever FS_Bishop it already had and is skipped again in the minimum search.
            For c_start = 0 To Nro_Centri_X - 1
                For n_start = 0 To Nro_Centri_Y - 1
                    If Centro_Valido(c_start, n_start) = False Then
                        GoTo prossimo_centro
                    End If

                    ' Sommatoria_Alfa is the driving moment about the centre. It is reset per
                    ' centre and combination but not inside the Reitera loop, so it is built once
                    ' here and reused unchanged on every pass.
                    Sommatoria_Alfa = 0

                    For i_concio = 1 To NCONCI(c_start, n_start) 'peso fisso componenti verticali
                        For i_tratto = 1 To Ntratti_Concio(c_start, n_start, i_concio)
                            ' Each slice segment adds its vertical load times its horizontal arm
                            ' (Xg − X_Centro, positive to the right), plus its horizontal seismic
                            ' load times its vertical arm (Y_Centro − Yg). Segments left of the
                            ' centre subtract. Example for a = 4 with weight 50, arms 3 and 8, kH
                            ' 0.1 and kV 0.05: 50×0.95×3 = 142.5, plus 50×0.1×8 = 40, gives 182.5.
                            ascissa = Xg_Tratto(c_start, n_start, i_concio, i_tratto) - X_Centro(c_start, n_start)
                            ordinata = Y_Centro(c_start, n_start) - Yg_Tratto(c_start, n_start, i_concio, i_tratto)
                            ' kp_tratto here is the horizontal seismic part, which is 0 in
                            ' combinations 1 to 3; no load coefficient is applied to slice
                            ' segments.
                            If a < 4 Then
                                peso_tratto_c = Peso_Tratto(c_start, n_start, i_concio, i_tratto)
                                kp_tratto = 0
                            End If
                            If a = 4 Or a = 6 Then
                                peso_tratto_c = Peso_Tratto(c_start, n_start, i_concio, i_tratto) * (1 - kV)
                                kp_tratto = Peso_Tratto(c_start, n_start, i_concio, i_tratto) * kH
                            End If
                            If a = 5 Or a = 7 Then
                                peso_tratto_c = Peso_Tratto(c_start, n_start, i_concio, i_tratto) * (1 + kV)
                                kp_tratto = Peso_Tratto(c_start, n_start, i_concio, i_tratto) * kH
                            End If
                            Sommatoria_Alfa = Sommatoria_Alfa + peso_tratto_c * ascissa
                            Sommatoria_Alfa = Sommatoria_Alfa + kp_tratto * ordinata
                        Next i_tratto
                    Next i_concio
                    ' Applies surcharge to slices whose left edge XCONCI(i−1) lies at or beyond
                    ' the end of the last profile segment, x2_Segm(N_Segmenti), within Tolleranza.
                    If Sovra <> 0 Then
                        For i_concio = 1 To NCONCI(c_start, n_start)
                            If XCONCI(c_start, n_start, i_concio - 1) >= x2_Segm(N_Segmenti) - Tolleranza Then
                                larghezza_concio = XCONCI(c_start, n_start, i_concio) - XCONCI(c_start, n_start, i_concio - 1)
                                ascissa = (XCONCI(c_start, n_start, i_concio) + XCONCI(c_start, n_start, i_concio - 1)) / 2 - X_Centro(c_start, n_start)
                                ordinata = Y_Centro(c_start, n_start) - (Y2CONCI(c_start, n_start, i_concio) + Y2CONCI(c_start, n_start, i_concio - 1)) / 2
                                ' This first, unfactored load and moment are used only for the
                                ' sign of kd_tratto, which picks the coefficient. Both values are
                                ' rebuilt with the coefficient a few lines below.
                                kp_tratto = Sovra * larghezza_concio
                                kd_tratto = kp_tratto * ascissa
                                ' coeff_w starts at the group default (A1_6 here) for a Tipo_Sovra
                                ' that matches none of Tipo_Forza(1..4). A matching type takes the
                                ' even-numbered member when the moment is zero or positive and the
                                ' odd-numbered one when it is negative; for example, Tipo_Forza(2)
                                ' gives A1_4 or A1_3.
                                If a = 1 Then
                                    coeff_w = A1_6
                                    If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = A1_2
                                    If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = A1_4
                                    If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = A1_6
                                    If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = A1_8
                                    If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = A1_1
                                    If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = A1_3
                                    If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = A1_5
                                    If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = A1_7
                                End If

                                ' Combinations 2 and 3 follow the same even/odd pattern with the
                                ' A2_ and EQU_ sets, with defaults A2_6 and EQU_6.
                                If a = 2 Then
                                    coeff_w = A2_6
                                    If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = A2_2
                                    If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = A2_4
                                    If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = A2_6
                                    If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = A2_8
                                    If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = A2_1
                                    If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = A2_3
                                    If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = A2_5
                                    If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = A2_7
                                End If
                                If a = 3 Then
                                    coeff_w = EQU_6
                                    If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = EQU_2
                                    If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = EQU_4
                                    If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = EQU_6
                                    If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = EQU_8
                                    If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = EQU_1
                                    If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = EQU_3
                                    If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = EQU_5
                                    If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = EQU_7

                                End If
                                ' In the seismic combinations every matching type uses Csi2_Sovra,
                                ' except Tipo_Forza(3) with a negative moment, which uses 0 and so
                                ' drops this surcharge. An unmatched type uses Csi2(3).
                                If a >= 4 Then
                                    coeff_w = Csi2(3)
                                    If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                    If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                    If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                    If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                    If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = Csi2_Sovra
                                    If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = Csi2_Sovra
                                    If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = 0
                                    If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = Csi2_Sovra
                                End If

                                ' The factored load is rebuilt with seismic scaling. For example,
                                ' Sovra 10, coeff_w 1.5, width 2 and a = 5 with kV 0.05 and kH 0.1
                                ' give a vertical 31.5 and a horizontal 3.
                                If a < 4 Then
                                    kp_tratto = Sovra * coeff_w * larghezza_concio
                                    kd_tratto = 0
                                End If
                                If a = 4 Or a = 6 Then
                                    kp_tratto = Sovra * coeff_w * larghezza_concio * (1 - kV)
                                    kd_tratto = Sovra * coeff_w * larghezza_concio * kH
                                End If
                                If a = 5 Or a = 7 Then
                                    kp_tratto = Sovra * coeff_w * larghezza_concio * (1 + kV)
                                    kd_tratto = Sovra * coeff_w * larghezza_concio * kH
                                End If

                                ' Q_Conci keeps the factored but unscaled surcharge per slice and
                                ' combination. The Reitera loop reads it back for the same slices
                                ' and applies kV itself, so it must be written here first.
                                Q_Conci(c_start, n_start, i_concio, a) = Sovra * coeff_w * larghezza_concio
                                Sommatoria_Alfa = Sommatoria_Alfa + kp_tratto * ascissa
                                Sommatoria_Alfa = Sommatoria_Alfa + kd_tratto * ordinata

                            End If
                        Next i_concio
                    End If
                    ' For wall items, i_concio is the item number from 1 to Nummat, with centroid
                    ' (Xg_mat, Yg_mat) and weight Peso_mat. The coefficient follows the same
                    ' even/odd rule on the moment sign as the surcharge, but the defaults are
                    ' A1_2, A2_2 and EQU_2.
                    For i_concio = 1 To Nummat
                        ascissa = Xg_mat(i_concio) - X_Centro(c_start, n_start)
                        ordinata = Y_Centro(c_start, n_start) - Yg_mat(i_concio)
                        kp = Peso_mat(i_concio)
                        kd = kp * ascissa
                        If a = 1 Then
                            coeff_w = A1_2
                            If Tipo_Mat(i_concio) = Tipo_Forza(1) And kd >= 0 Then coeff_w = A1_2
                            If Tipo_Mat(i_concio) = Tipo_Forza(2) And kd >= 0 Then coeff_w = A1_4
                            If Tipo_Mat(i_concio) = Tipo_Forza(3) And kd >= 0 Then coeff_w = A1_6
                            If Tipo_Mat(i_concio) = Tipo_Forza(4) And kd >= 0 Then coeff_w = A1_8
                            If Tipo_Mat(i_concio) = Tipo_Forza(1) And kd < 0 Then coeff_w = A1_1
                            If Tipo_Mat(i_concio) = Tipo_Forza(2) And kd < 0 Then coeff_w = A1_3
                            If Tipo_Mat(i_concio) = Tipo_Forza(3) And kd < 0 Then coeff_w = A1_5
                            If Tipo_Mat(i_concio) = Tipo_Forza(4) And kd < 0 Then coeff_w = A1_7

                        End If

                        If a = 2 Then
                            coeff_w = A2_2
                            If Tipo_Mat(i_concio) = Tipo_Forza(1) And kd >= 0 Then coeff_w = A2_2
                            If Tipo_Mat(i_concio) = Tipo_Forza(2) And kd >= 0 Then coeff_w = A2_4
                            If Tipo_Mat(i_concio) = Tipo_Forza(3) And kd >= 0 Then coeff_w = A2_6
                            If Tipo_Mat(i_concio) = Tipo_Forza(4) And kd >= 0 Then coeff_w = A2_8
                            If Tipo_Mat(i_concio) = Tipo_Forza(1) And kd < 0 Then coeff_w = A2_1
                            If Tipo_Mat(i_concio) = Tipo_Forza(2) And kd < 0 Then coeff_w = A2_3
                            If Tipo_Mat(i_concio) = Tipo_Forza(3) And kd < 0 Then coeff_w = A2_5
                            If Tipo_Mat(i_concio) = Tipo_Forza(4) And kd < 0 Then coeff_w = A2_7

                        End If
                        If a = 3 Then
                            coeff_w = EQU_2
                            If Tipo_Mat(i_concio) = Tipo_Forza(1) And kd >= 0 Then coeff_w = EQU_2
                            If Tipo_Mat(i_concio) = Tipo_Forza(2) And kd >= 0 Then coeff_w = EQU_4
                            If Tipo_Mat(i_concio) = Tipo_Forza(3) And kd >= 0 Then coeff_w = EQU_6
                            If Tipo_Mat(i_concio) = Tipo_Forza(4) And kd >= 0 Then coeff_w = EQU_8
                            If Tipo_Mat(i_concio) = Tipo_Forza(1) And kd < 0 Then coeff_w = EQU_1
                            If Tipo_Mat(i_concio) = Tipo_Forza(2) And kd < 0 Then coeff_w = EQU_3
                            If Tipo_Mat(i_concio) = Tipo_Forza(3) And kd < 0 Then coeff_w = EQU_5
                            If Tipo_Mat(i_concio) = Tipo_Forza(4) And kd < 0 Then coeff_w = EQU_7
                        End If

                        ' Seismic coefficients for wall items come from Csi2 indexed by type, with
                        ' default Csi2(1). Tipo_Forza(3) with a negative moment uses 0, which
                        ' removes the item from the driving moment and, through P_Muro, from the
                        ' span load as well.
                        If a >= 4 Then
                            coeff_w = Csi2(1)
                            If Tipo_Mat(i_concio) = Tipo_Forza(1) And kd >= 0 Then coeff_w = Csi2(1)
                            If Tipo_Mat(i_concio) = Tipo_Forza(2) And kd >= 0 Then coeff_w = Csi2(2)
                            If Tipo_Mat(i_concio) = Tipo_Forza(3) And kd >= 0 Then coeff_w = Csi2(3)
                            If Tipo_Mat(i_concio) = Tipo_Forza(4) And kd >= 0 Then coeff_w = Csi2(4)
                            If Tipo_Mat(i_concio) = Tipo_Forza(1) And kd < 0 Then coeff_w = Csi2(1)
                            If Tipo_Mat(i_concio) = Tipo_Forza(2) And kd < 0 Then coeff_w = Csi2(2)
                            If Tipo_Mat(i_concio) = Tipo_Forza(3) And kd < 0 Then coeff_w = 0
                            If Tipo_Mat(i_concio) = Tipo_Forza(4) And kd < 0 Then coeff_w = Csi2(4)
                        End If

                        ' Combinations 1 to 3 have no horizontal part, so only the factored weight
                        ' acts, at the horizontal arm.
                        If a < 4 Then
                            kp = Peso_mat(i_concio) * coeff_w
                            kd = 0
                        End If
                        If a = 4 Or a = 6 Then
                            kp = Peso_mat(i_concio) * coeff_w * (1 - kV)
                            kd = Peso_mat(i_concio) * coeff_w * kH
                        End If
                        If a = 5 Or a = 7 Then
                            kp = Peso_mat(i_concio) * coeff_w * (1 + kV)
                            kd = Peso_mat(i_concio) * coeff_w * kH
                        End If

                        P_Muro(c_start, n_start, i_concio, a) = Peso_mat(i_concio) * coeff_w
                        Sommatoria_Alfa = Sommatoria_Alfa + kp * ascissa
                        Sommatoria_Alfa = Sommatoria_Alfa + kd * ordinata


                    Next i_concio
                    ' Soil areas carry no load coefficient; only the seismic scaling applies, so
                    ' their share changes between combinations only through kH and kV.
                    For i_concio = 1 To Num_Aree_Terreno
                        ascissa = Xg_massa_Terreno(i_concio) - X_Centro(c_start, n_start)
                        ordinata = Y_Centro(c_start, n_start) - Yg_Massa_Terreno(i_concio)

                        If a < 4 Then
                            kp = Massa_Terreno(i_concio)
                            kd = 0
                        End If
                        If a = 4 Or a = 6 Then
                            kp = Massa_Terreno(i_concio) * (1 - kV)
                            kd = Massa_Terreno(i_concio) * kH
                        End If
                        If a = 5 Or a = 7 Then
                            kp = Massa_Terreno(i_concio) * (1 + kV)
                            kd = Massa_Terreno(i_concio) * kH
                        End If

                        Sommatoria_Alfa = Sommatoria_Alfa + kp * ascissa
                        Sommatoria_Alfa = Sommatoria_Alfa + kd * ordinata
                    Next i_concio
                    If Considera_Terreno_Anteriore = True And Considera_Terreno_Su_Fondazione = True Then
                        For i_concio = 1 To Num_Aree_TerrenoA
                            ascissa = Xg_massa_TerrenoA(i_concio) - X_Centro(c_start, n_start)
                            ordinata = Y_Centro(c_start, n_start) - Yg_Massa_TerrenoA(i_concio)

                            If a < 4 Then
                                kp = Massa_TerrenoA(i_concio)
                                kd = 0
                            End If
                            If a = 4 Or a = 6 Then
                                kp = Massa_TerrenoA(i_concio) * (1 - kV)
                                kd = Massa_TerrenoA(i_concio) * kH
                            End If
                            If a = 5 Or a = 7 Then
                                kp = Massa_TerrenoA(i_concio) * (1 + kV)
                                kd = Massa_TerrenoA(i_concio) * kH
                            End If

                            Sommatoria_Alfa = Sommatoria_Alfa + kp * ascissa
                            Sommatoria_Alfa = Sommatoria_Alfa + kd * ordinata
                        Next i_concio
                    End If
                    ' Handles the surcharge strip between the left end of the top layer,
                    ' Estremo_SX_Strato(Numstrati), and the end of the last profile segment; yy1
                    ' holds an abscissa here. A strip narrower than Tolleranza jumps to
                    ' salta_sovrac, and Q1_Muro and Q2_Muro are then not written for this centre
                    ' and combination.
                    If Sovra <> 0 Then
                        yy1 = Estremo_SX_Strato(Numstrati).X
                        x12 = x2_Segm(N_Segmenti)
                        If Math.Abs(yy1 - x12) <= Tolleranza Then GoTo salta_sovrac
                        ' The strip is handled as one piece when it lies wholly right of the
                        ' centre (left end ≥ X_Centro) or wholly left of it (right end ≤
                        ' X_Centro), within Tolleranza. Its arm is taken at the strip midpoint and
                        ' its height as the mean of the two end heights. Only Q1_Muro is written
                        ' on this path.
                        If yy1 >= X_Centro(c_start, n_start) - Tolleranza Or x12 <= X_Centro(c_start, n_start) + Tolleranza Then
                            larghezza_concio = x12 - yy1
                            ascissa = (x12 + yy1) / 2 - X_Centro(c_start, n_start)
                            ordinata = Y_Centro(c_start, n_start) - (Estremo_SX_Strato(Numstrati).Y + y2_Segm(N_Segmenti)) / 2
                            ' As in the slice surcharge, this first moment only sets the sign used
                            ' to pick coeff_w.
                            kp_tratto = Sovra * larghezza_concio
                            kd_tratto = kp_tratto * ascissa
                            If a = 1 Then
                                coeff_w = A1_6
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = A1_2
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = A1_4
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = A1_6
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = A1_8
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = A1_1
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = A1_3
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = A1_5
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = A1_7

                            End If

                            If a = 2 Then
                                coeff_w = A2_6
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = A2_2
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = A2_4
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = A2_6
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = A2_8
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = A2_1
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = A2_3
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = A2_5
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = A2_7

                            End If
                            If a = 3 Then
                                coeff_w = EQU_6
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = EQU_2
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = EQU_4
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = EQU_6
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = EQU_8
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = EQU_1
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = EQU_3
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = EQU_5
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = EQU_7
                            End If
                            If a >= 4 Then
                                coeff_w = Csi2(3)
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = 0
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = Csi2_Sovra
                            End If
                            If a < 4 Then
                                kp_tratto = Sovra * coeff_w * larghezza_concio
                                kd_tratto = 0
                            End If
                            If a = 4 Or a = 6 Then
                                kp_tratto = Sovra * coeff_w * larghezza_concio * (1 - kV)
                                kd_tratto = Sovra * coeff_w * larghezza_concio * kH
                            End If
                            If a = 5 Or a = 7 Then
                                kp_tratto = Sovra * coeff_w * larghezza_concio * (1 + kV)
                                kd_tratto = Sovra * coeff_w * larghezza_concio * kH
                            End If

                            Q1_Muro(c_start, n_start, a) = Sovra * coeff_w * larghezza_concio
                            Sommatoria_Alfa = Sommatoria_Alfa + kp_tratto * ascissa
                            Sommatoria_Alfa = Sommatoria_Alfa + kd_tratto * ordinata

                        End If
                        ' A strip that straddles the centre is split at X_Centro, so each piece
                        ' has one moment sign and its own coefficient. For example, yy1 = 2, x12 =
                        ' 8 and X_Centro = 5 give two pieces of width 3 with arms −1.5 and +1.5;
                        ' the first is stored in Q1_Muro, the second in Q2_Muro.
                        If yy1 < X_Centro(c_start, n_start) - Tolleranza And x12 > X_Centro(c_start, n_start) + Tolleranza Then
                            larghezza_concio = X_Centro(c_start, n_start) - yy1
                            ascissa = (X_Centro(c_start, n_start) + yy1) / 2 - X_Centro(c_start, n_start)
                            ' The surface height at X_Centro is projected from the layer's left
                            ' end along Alpha_Strato, in degrees. With a left height of 4, a
                            ' distance of 3 and 10°, it is 4 + 3×0.1763 ≈ 4.53. The piece's mean
                            ' height is then (4.53 + 4)/2 ≈ 4.26, which is subtracted from
                            ' Y_Centro.
                            ordinata = Estremo_SX_Strato(Numstrati).Y + larghezza_concio * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)
                            ordinata = (ordinata + Estremo_SX_Strato(Numstrati).Y) / 2
                            ordinata = Y_Centro(c_start, n_start) - ordinata
                            kp_tratto = Sovra * larghezza_concio
                            kd_tratto = kp_tratto * ascissa
                            If a = 1 Then
                                coeff_w = A1_6
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = A1_2
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = A1_4
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = A1_6
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = A1_8
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = A1_1
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = A1_3
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = A1_5
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = A1_7

                            End If

                            If a = 2 Then
                                coeff_w = A2_6
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = A2_2
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = A2_4
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = A2_6
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = A2_8
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = A2_1
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = A2_3
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = A2_5
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = A2_7

                            End If
                            If a = 3 Then
                                coeff_w = EQU_6
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = EQU_2
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = EQU_4
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = EQU_6
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = EQU_8
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = EQU_1
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = EQU_3
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = EQU_5
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = EQU_7
                            End If
                            If a >= 4 Then
                                coeff_w = Csi2(3)
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = 0
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = Csi2_Sovra
                            End If

                            If a < 4 Then
                                kp_tratto = Sovra * coeff_w * larghezza_concio
                                kd_tratto = 0
                            End If
                            If a = 4 Or a = 6 Then
                                kp_tratto = Sovra * coeff_w * larghezza_concio * (1 - kV)
                                kd_tratto = Sovra * coeff_w * larghezza_concio * kH
                            End If
                            If a = 5 Or a = 7 Then
                                kp_tratto = Sovra * coeff_w * larghezza_concio * (1 + kV)
                                kd_tratto = Sovra * coeff_w * larghezza_concio * kH
                            End If

                            Q1_Muro(c_start, n_start, a) = Sovra * coeff_w * larghezza_concio
                            Sommatoria_Alfa = Sommatoria_Alfa + kp_tratto * ascissa
                            Sommatoria_Alfa = Sommatoria_Alfa + kd_tratto * ordinata

                            'secondo pezzo
                            larghezza_concio = x12 - X_Centro(c_start, n_start)
                            ' The second piece runs from X_Centro to x12. It uses the same
                            ' projected height at X_Centro, averaged with the segment end height
                            ' y2_Segm(N_Segmenti).
                            ascissa = (X_Centro(c_start, n_start) + x12) / 2 - X_Centro(c_start, n_start)
                            ordinata = Estremo_SX_Strato(Numstrati).Y + (X_Centro(c_start, n_start) - yy1) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)
                            ordinata = (ordinata + y2_Segm(N_Segmenti)) / 2
                            ordinata = Y_Centro(c_start, n_start) - ordinata
                            kp_tratto = Sovra * larghezza_concio
                            kd_tratto = kp_tratto * ascissa
                            If a = 1 Then
                                coeff_w = A1_6
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = A1_2
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = A1_4
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = A1_6
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = A1_8
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = A1_1
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = A1_3
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = A1_5
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = A1_7

                            End If

                            If a = 2 Then
                                coeff_w = A2_6
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = A2_2
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = A2_4
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = A2_6
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = A2_8
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = A2_1
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = A2_3
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = A2_5
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = A2_7

                            End If
                            If a = 3 Then
                                coeff_w = EQU_6
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = EQU_2
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = EQU_4
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = EQU_6
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = EQU_8
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = EQU_1
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = EQU_3
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = EQU_5
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = EQU_7
                            End If
                            If a >= 4 Then
                                coeff_w = Csi2(3)
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto >= 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(1) And kd_tratto < 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) And kd_tratto < 0 Then coeff_w = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) And kd_tratto < 0 Then coeff_w = 0
                                If Tipo_Sovra = Tipo_Forza(4) And kd_tratto < 0 Then coeff_w = Csi2_Sovra
                            End If
                            If a < 4 Then
                                kp_tratto = Sovra * coeff_w * larghezza_concio
                                kd_tratto = 0
                            End If
                            If a = 4 Or a = 6 Then
                                kp_tratto = Sovra * coeff_w * larghezza_concio * (1 - kV)
                                kd_tratto = Sovra * coeff_w * larghezza_concio * kH
                            End If
                            If a = 5 Or a = 7 Then
                                kp_tratto = Sovra * coeff_w * larghezza_concio * (1 + kV)
                                kd_tratto = Sovra * coeff_w * larghezza_concio * kH
                            End If

                            ' Q2_Muro holds the second piece's factored load; the span load adds
                            ' it together with Q1_Muro whenever Sovra is nonzero.
                            Q2_Muro(c_start, n_start, a) = Sovra * coeff_w * larghezza_concio
                            Sommatoria_Alfa = Sommatoria_Alfa + kp_tratto * ascissa
                            Sommatoria_Alfa = Sommatoria_Alfa + kd_tratto * ordinata
                        End If
                    End If

salta_sovrac:
                    If Num_FX > 0 Then 'Forze esterne FX
                        For i_strato = 1 To Num_FX
                            If FX(i_strato) = 0 Then
                                GoTo trasc_fx2
                            End If
                            y_Fx_int = Y_Centro(c_start, n_start) - y_FX(i_strato)
                            If FX(i_strato) * y_Fx_int <= 0 Then 'stabilizzante
                                ' For these forces the coefficient is the even-numbered member by
                                ' type, with the _6 member as default; for a > 3 it is the force's
                                ' own Csi2_FX.
                                If a = 1 Then
                                    coeff_w = A1_6
                                    If Tipo_FX(i_strato) = Tipo_Forza(1) Then coeff_w = A1_2
                                    If Tipo_FX(i_strato) = Tipo_Forza(2) Then coeff_w = A1_4
                                    If Tipo_FX(i_strato) = Tipo_Forza(3) Then coeff_w = A1_6
                                    If Tipo_FX(i_strato) = Tipo_Forza(4) Then coeff_w = A1_8
                                End If

                                If a = 2 Then
                                    coeff_w = A2_6
                                    If Tipo_FX(i_strato) = Tipo_Forza(1) Then coeff_w = A2_2
                                    If Tipo_FX(i_strato) = Tipo_Forza(2) Then coeff_w = A2_4
                                    If Tipo_FX(i_strato) = Tipo_Forza(3) Then coeff_w = A2_6
                                    If Tipo_FX(i_strato) = Tipo_Forza(4) Then coeff_w = A2_8
                                End If
                                If a = 3 Then
                                    coeff_w = EQU_6
                                    If Tipo_FX(i_strato) = Tipo_Forza(1) Then coeff_w = EQU_2
                                    If Tipo_FX(i_strato) = Tipo_Forza(2) Then coeff_w = EQU_4
                                    If Tipo_FX(i_strato) = Tipo_Forza(3) Then coeff_w = EQU_6
                                    If Tipo_FX(i_strato) = Tipo_Forza(4) Then coeff_w = EQU_8
                                End If
                                If a > 3 Then coeff_w = Csi2_FX(i_strato)
                                ' Only coeff_w scales external forces; the kH and kV factors never
                                ' touch them.
                                Sommatoria_Alfa = Sommatoria_Alfa + (Math.Abs(FX(i_strato) * y_Fx_int)) * coeff_w
                            End If
trasc_fx2:              Next i_strato
                    End If
                    If Num_FY > 0 Then ' Forze esterne FY
                        For i_strato = 1 To Num_FY
                            If FY(i_strato) = 0 Then
                                GoTo trasc_fy
                            End If
                            ascissa = x_FY(i_strato) - X_Centro(c_start, n_start)

                            If FY(i_strato) * ascissa <= 0 Then 'stabilizzante
                                If a = 1 Then
                                    coeff_w = A1_6
                                    If Tipo_FY(i_strato) = Tipo_Forza(1) Then coeff_w = A1_2
                                    If Tipo_FY(i_strato) = Tipo_Forza(2) Then coeff_w = A1_4
                                    If Tipo_FY(i_strato) = Tipo_Forza(3) Then coeff_w = A1_6
                                    If Tipo_FY(i_strato) = Tipo_Forza(4) Then coeff_w = A1_8
                                End If

                                If a = 2 Then
                                    coeff_w = A2_6
                                    If Tipo_FY(i_strato) = Tipo_Forza(1) Then coeff_w = A2_2
                                    If Tipo_FY(i_strato) = Tipo_Forza(2) Then coeff_w = A2_4
                                    If Tipo_FY(i_strato) = Tipo_Forza(3) Then coeff_w = A2_6
                                    If Tipo_FY(i_strato) = Tipo_Forza(4) Then coeff_w = A2_8
                                End If
                                If a = 3 Then
                                    coeff_w = EQU_6
                                    If Tipo_FY(i_strato) = Tipo_Forza(1) Then coeff_w = EQU_2
                                    If Tipo_FY(i_strato) = Tipo_Forza(2) Then coeff_w = EQU_4
                                    If Tipo_FY(i_strato) = Tipo_Forza(3) Then coeff_w = EQU_6
                                    If Tipo_FY(i_strato) = Tipo_Forza(4) Then coeff_w = EQU_8
                                End If
                                If a > 3 Then coeff_w = Csi2_FY(i_strato)

                                Sommatoria_Alfa = Sommatoria_Alfa + Math.Abs(FY(i_strato) * ascissa) * coeff_w
                            End If
trasc_fy:               Next i_strato
                    End If
                    If Num_Ce > 0 Then ' Forze esterne Cedimenti= Componente verticale
                        For i_strato = 1 To Num_Ce
                            If Ce(i_strato) = 0 Then
                                GoTo Salta_Ces
                            End If
                            If Ce(i_strato) >= 0 Then 'EFFETTO SOLO STABILIZZANTE altrimenti lo ignoro
                                If a = 1 Then
                                    coeff_w = A1_6
                                    If Tipo_Ce(i_strato) = Tipo_Forza(1) Then coeff_w = A1_2
                                    If Tipo_Ce(i_strato) = Tipo_Forza(2) Then coeff_w = A1_4
                                    If Tipo_Ce(i_strato) = Tipo_Forza(3) Then coeff_w = A1_6
                                    If Tipo_Ce(i_strato) = Tipo_Forza(4) Then coeff_w = A1_8
                                End If

                                If a = 2 Then
                                    coeff_w = A2_6
                                    If Tipo_Ce(i_strato) = Tipo_Forza(1) Then coeff_w = A2_2
                                    If Tipo_Ce(i_strato) = Tipo_Forza(2) Then coeff_w = A2_4
                                    If Tipo_Ce(i_strato) = Tipo_Forza(3) Then coeff_w = A2_6
                                    If Tipo_Ce(i_strato) = Tipo_Forza(4) Then coeff_w = A2_8
                                End If
                                If a = 3 Then
                                    coeff_w = EQU_6
                                    If Tipo_Ce(i_strato) = Tipo_Forza(1) Then coeff_w = EQU_2
                                    If Tipo_Ce(i_strato) = Tipo_Forza(2) Then coeff_w = EQU_4
                                    If Tipo_Ce(i_strato) = Tipo_Forza(3) Then coeff_w = EQU_6
                                    If Tipo_Ce(i_strato) = Tipo_Forza(4) Then coeff_w = EQU_8
                                End If
                                If a > 3 Then coeff_w = Csi2_Ce(i_strato)
                                Sommatoria_Alfa = Sommatoria_Alfa + Math.Abs(Ce(i_strato)) * coeff_w
                            End If
Salta_Ces:              Next i_strato
                    End If
                    Sov_1_2 = 0
                    larg_x = X(1, 2) - X(1, 1)
                    If i_micro = 1 Then
                    Else
                        ' Every wall item is summed whatever its position, using P_Muro stored for
                        ' this same combination and rescaled for kV.
                        For j_c = 1 To Nummat 'Peso muro

                            PO1_2 = P_Muro(c_start, n_start, j_c, a)
                            If a = 4 Or a = 6 Then PO1_2 = PO1_2 * (1 - kV)
                            If a = 5 Or a = 7 Then PO1_2 = PO1_2 * (1 + kV)

                            Sov_1_2 = Sov_1_2 + PO1_2
                        Next j_c
                        ' Soil areas enter the span load with only the kV scaling and no
                        ' coefficient, matching how they entered the driving moment.
                        For j_c = 1 To Num_Aree_Terreno  'PESO TERRENO A VALLE
                            If a < 4 Then
                                PO1_2 = Massa_Terreno(j_c)
                            End If
                            If a = 4 Or a = 6 Then
                                PO1_2 = Massa_Terreno(j_c) * (1 - kV)
                            End If

                            If a = 5 Or a = 7 Then
                                PO1_2 = Massa_Terreno(j_c) * (1 + kV)
                            End If

                            Sov_1_2 = Sov_1_2 + PO1_2
                        Next j_c
                        If Considera_Terreno_Anteriore = True And Considera_Terreno_Su_Fondazione = True Then
                            For j_c = 1 To Num_Aree_TerrenoA  'PESO TERRENO A VALLE
                                If a < 4 Then
                                    PO1_2 = Massa_TerrenoA(j_c)
                                End If
                                If a = 4 Or a = 6 Then
                                    PO1_2 = Massa_TerrenoA(j_c) * (1 - kV)
                                End If

                                If a = 5 Or a = 7 Then
                                    PO1_2 = Massa_TerrenoA(j_c) * (1 + kV)
                                End If

                                Sov_1_2 = Sov_1_2 + PO1_2
                            Next j_c
                        End If
                        ' Adds both surcharge pieces as stored in Q1_Muro and Q2_Muro for this
                        ' centre and combination, each rescaled for kV.
                        If Sovra <> 0 Then
                            Q1 = Q1_Muro(c_start, n_start, a)
                            If a = 4 Or a = 6 Then Q1 = Q1 * (1 - kV)
                            If a = 5 Or a = 7 Then Q1 = Q1 * (1 + kV)
                            Sov_1_2 = Sov_1_2 + Q1

                            Q2 = Q2_Muro(c_start, n_start, a)
                            If a = 4 Or a = 6 Then Q2 = Q2 * (1 - kV)
                            If a = 5 Or a = 7 Then Q2 = Q2 * (1 + kV)
                            Sov_1_2 = Sov_1_2 + Q2
                        End If

                        ' Vertical forces change the span load. When FY×arm ≥ 0 the coefficient
                        ' comes from the odd-numbered set (0 for Tipo_Forza(3) in seismic
                        ' combinations); when it is negative, it comes from the even-numbered set.
                        ' FY×coeff_w is then subtracted, so a positive FY lowers Sov_1_2 and a
                        ' negative one raises it.
                        If Num_FY > 0 Then ' Forze esterne FY
                            For i_strato = 1 To Num_FY
                                If FY(i_strato) = 0 Then
                                    GoTo Trascura_FY_CP
                                End If
                                D_FY = x_FY(i_strato) - X_Centro(c_start, n_start)
                                If FY(i_strato) * D_FY >= 0 Then
                                    If a = 1 Then
                                        coeff_w = A1_5
                                        If Tipo_FY(i_strato) = Tipo_Forza(1) Then coeff_w = A1_1
                                        If Tipo_FY(i_strato) = Tipo_Forza(2) Then coeff_w = A1_3
                                        If Tipo_FY(i_strato) = Tipo_Forza(3) Then coeff_w = A1_5
                                        If Tipo_FY(i_strato) = Tipo_Forza(4) Then coeff_w = A1_7
                                    End If

                                    If a = 2 Then
                                        coeff_w = A2_5
                                        If Tipo_FY(i_strato) = Tipo_Forza(1) Then coeff_w = A2_1
                                        If Tipo_FY(i_strato) = Tipo_Forza(2) Then coeff_w = A2_3
                                        If Tipo_FY(i_strato) = Tipo_Forza(3) Then coeff_w = A2_5
                                        If Tipo_FY(i_strato) = Tipo_Forza(4) Then coeff_w = A2_7
                                    End If
                                    If a = 3 Then
                                        coeff_w = EQU_5
                                        If Tipo_FY(i_strato) = Tipo_Forza(1) Then coeff_w = EQU_1
                                        If Tipo_FY(i_strato) = Tipo_Forza(2) Then coeff_w = EQU_3
                                        If Tipo_FY(i_strato) = Tipo_Forza(3) Then coeff_w = EQU_5
                                        If Tipo_FY(i_strato) = Tipo_Forza(4) Then coeff_w = EQU_7
                                    End If
                                    If a > 3 Then
                                        coeff_w = Csi2_FY(i_strato)
                                        If Tipo_FY(i_strato) = Tipo_Forza(3) Then coeff_w = 0
                                    End If

                                End If
                                If FY(i_strato) * D_FY < 0 Then
                                    If a = 1 Then
                                        coeff_w = A1_6
                                        If Tipo_FY(i_strato) = Tipo_Forza(1) Then coeff_w = A1_2
                                        If Tipo_FY(i_strato) = Tipo_Forza(2) Then coeff_w = A1_4
                                        If Tipo_FY(i_strato) = Tipo_Forza(3) Then coeff_w = A1_6
                                        If Tipo_FY(i_strato) = Tipo_Forza(4) Then coeff_w = A1_8
                                    End If

                                    If a = 2 Then
                                        coeff_w = A2_6
                                        If Tipo_FY(i_strato) = Tipo_Forza(1) Then coeff_w = A2_2
                                        If Tipo_FY(i_strato) = Tipo_Forza(2) Then coeff_w = A2_4
                                        If Tipo_FY(i_strato) = Tipo_Forza(3) Then coeff_w = A2_6
                                        If Tipo_FY(i_strato) = Tipo_Forza(4) Then coeff_w = A2_8
                                    End If
                                    If a = 3 Then
                                        coeff_w = EQU_6
                                        If Tipo_FY(i_strato) = Tipo_Forza(1) Then coeff_w = EQU_2
                                        If Tipo_FY(i_strato) = Tipo_Forza(2) Then coeff_w = EQU_4
                                        If Tipo_FY(i_strato) = Tipo_Forza(3) Then coeff_w = EQU_6
                                        If Tipo_FY(i_strato) = Tipo_Forza(4) Then coeff_w = EQU_8
                                    End If
                                    If a > 3 Then
                                        coeff_w = Csi2_FY(i_strato)
                                    End If
                                End If

                                ' FY is nonzero here, so one of the two branches above has set
                                ' coeff_w for this force.
                                Fy_Orizz_tirante = FY(i_strato) * coeff_w
                                Sov_1_2 = Sov_1_2 - Fy_Orizz_tirante
Trascura_FY_CP:             Next i_strato
                        End If    'Fy compresi eventuali tiranti
                    End If
                    ' N_Iterazione counts passes for this centre and combination only. Reitera
                    ' re-enters below this reset, so the count grows across passes.
                    N_Iterazione = 0
Reitera:
                    N_Iterazione = N_Iterazione + 1
                    sommatoria_R = 0
                    For i_concio = 1 To NCONCI(c_start, n_start)
                        ' For a slice, ascissa is its width and ordinata the rise of its base
                        ' along Y1CONCI, so alfa is the base inclination and larghezza_concio the
                        ' base length. For example, a width of 1 and a rise of 0.364 give alfa ≈
                        ' 20° and a length ≈ 1.064.
                        ascissa = XCONCI(c_start, n_start, i_concio) - XCONCI(c_start, n_start, i_concio - 1)
                        ordinata = Y1CONCI(c_start, n_start, i_concio) - Y1CONCI(c_start, n_start, i_concio - 1)
                        alfa = Math.Atan(ordinata / ascissa)
                        larghezza_concio = ascissa / Math.Cos(alfa)
                        ' Strength comes from the stratum of the slice's first segment.
                        ' Combinations 1, 4 and 5, and combination 3 when Normativa is NTC18, use
                        ' the D1 set; all others use D2.
                        i_strato = N_Strato_Tratto(c_start, n_start, i_concio, 1)
                        If (a = 1) Or (a = 3 And Normativa = "NTC18") Or a = 4 Or a = 5 Then
                            If i_strato > 0 Then
                                phi = Phi_Strato_D1(i_strato)
                                coesione = Coe_Strato_D1(i_strato)
                            Else
                                ' A stratum index of 0 or below falls back to the base values,
                                ' reducing the friction angle through its tangent. For example,
                                ' Phi_Base 30° and M1_1 1.25 give atan(0.5774/1.25) ≈ 24.8°;
                                ' cohesion is simply divided by M1_2.
                                phi = Math.Atan(Math.Tan(Phi_Base * Math.PI / 180) / M1_1) * 180 / Math.PI
                                coesione = Coe_Base / M1_2
                            End If
                        Else
                            If i_strato > 0 Then
                                phi = Phi_Strato_D2(i_strato)
                                coesione = Coe_Strato_D2(i_strato)
                            Else
                                phi = Math.Atan(Math.Tan(Phi_Base * Math.PI / 180) / M2_1) * 180 / Math.PI
                                coesione = Coe_Base / M2_2
                            End If

                        End If
                        tanteta = Math.Tan(phi * Math.PI / 180) * Math.Tan(alfa)
                        tanteta = 1 + tanteta / FS_temp
                        tanteta = tanteta * Math.Cos(alfa)
                        ' peso_concio comes from Uc for the slice and is scaled like a weight. It
                        ' is subtracted inside the normal-force and friction terms below, while
                        ' peso_tratto_c drives the normal force.
                        peso_concio = Uc(c_start, n_start, i_concio)

                        If a = 4 Or a = 6 Then peso_concio = peso_concio * (1 - kV)
                        If a = 5 Or a = 7 Then peso_concio = peso_concio * (1 + kV)
                        peso_tratto_c = 0
                        'SOMMO PESO TRATTI
                        For i_tratto = 1 To Ntratti_Concio(c_start, n_start, i_concio)
                            ' peso_tratto_c sums every segment's Peso_Tratto in the slice and then
                            ' gets the same kV scaling; no kH term enters the slice equation.
                            peso_tratto_c = peso_tratto_c + Peso_Tratto(c_start, n_start, i_concio, i_tratto)
                        Next
                        If a = 4 Or a = 6 Then peso_tratto_c = peso_tratto_c * (1 - kV)
                        If a = 5 Or a = 7 Then peso_tratto_c = peso_tratto_c * (1 + kV)

                        ' qo is the extra vertical load on the slice. Up to three sources can set
                        ' it, and each later one replaces the earlier: the Q_Conci surcharge, then
                        ' the span load, then QValle.
                        qo = 0
                        If Sovra = 0 Then
                        Else
                            ' Q_Conci holds the unscaled factored load, so kV is applied here for
                            ' the slices that received surcharge before the loop.
                            If XCONCI(c_start, n_start, i_concio - 1) >= x2_Segm(N_Segmenti) - Tolleranza Then
                                kp = Q_Conci(c_start, n_start, i_concio, a)
                                If a = 4 Or a = 6 Then kp = kp * (1 - kV)
                                If a = 5 Or a = 7 Then kp = kp * (1 + kV)
                                qo = kp
                            End If
                        End If
                        ' A slice lying wholly inside the span takes a share of Sov_1_2 in
                        ' proportion to its width. For example, Sov_1_2 = 120 over larg_x = 3
                        ' gives 40 per unit width, so a 0.5-wide slice gets qo = 20.
                        If XCONCI(c_start, n_start, i_concio - 1) >= X(1, 1) - Tolleranza And _
                          XCONCI(c_start, n_start, i_concio) <= X(1, 2) + Tolleranza Then
                            qo = Sov_1_2 / larg_x * ascissa
                        End If

                        ' QValle coefficients run the opposite way to the surcharge. A negative
                        ' QValle uses the even-numbered member and a positive one the odd-numbered
                        ' member; the default is the _5 member for combinations 1 to 3 and Csi2(3)
                        ' for the others.
                        If QValle = 0 Then
                        Else

                            If a = 1 Then
                                coeff_w = A1_5
                                If QValle < 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then coeff_w = A1_2
                                    If Tipo_QValle = Tipo_Forza(2) Then coeff_w = A1_4
                                    If Tipo_QValle = Tipo_Forza(3) Then coeff_w = A1_6
                                    If Tipo_QValle = Tipo_Forza(4) Then coeff_w = A1_8

                                End If
                                If QValle > 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then coeff_w = A1_1
                                    If Tipo_QValle = Tipo_Forza(2) Then coeff_w = A1_3
                                    If Tipo_QValle = Tipo_Forza(3) Then coeff_w = A1_5
                                    If Tipo_QValle = Tipo_Forza(4) Then coeff_w = A1_7
                                End If
                            End If

                            If a = 2 Then
                                coeff_w = A2_5
                                If QValle < 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then coeff_w = A2_2
                                    If Tipo_QValle = Tipo_Forza(2) Then coeff_w = A2_4
                                    If Tipo_QValle = Tipo_Forza(3) Then coeff_w = A2_6
                                    If Tipo_QValle = Tipo_Forza(4) Then coeff_w = A2_8
                                End If
                                If QValle > 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then coeff_w = A2_1
                                    If Tipo_QValle = Tipo_Forza(2) Then coeff_w = A2_3
                                    If Tipo_QValle = Tipo_Forza(3) Then coeff_w = A2_5
                                    If Tipo_QValle = Tipo_Forza(4) Then coeff_w = A2_7
                                End If
                            End If
                            If a = 3 Then
                                coeff_w = EQU_5
                                If QValle < 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then coeff_w = EQU_2
                                    If Tipo_QValle = Tipo_Forza(2) Then coeff_w = EQU_4
                                    If Tipo_QValle = Tipo_Forza(3) Then coeff_w = EQU_6
                                    If Tipo_QValle = Tipo_Forza(4) Then coeff_w = EQU_8
                                End If
                                If QValle > 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then coeff_w = EQU_1
                                    If Tipo_QValle = Tipo_Forza(2) Then coeff_w = EQU_3
                                    If Tipo_QValle = Tipo_Forza(3) Then coeff_w = EQU_5
                                    If Tipo_QValle = Tipo_Forza(4) Then coeff_w = EQU_7
                                End If
                            End If
                            ' In seismic combinations a matching type uses Csi2_QValle, except
                            ' that a positive QValle of Tipo_Forza(3) gets 0.
                            If a > 3 Then
                                coeff_w = Csi2(3)
                                If QValle < 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then coeff_w = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(2) Then coeff_w = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(3) Then coeff_w = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(4) Then coeff_w = Csi2_QValle
                                End If
                                If QValle > 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then coeff_w = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(2) Then coeff_w = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(3) Then coeff_w = 0
                                    If Tipo_QValle = Tipo_Forza(4) Then coeff_w = Csi2_QValle
                                End If
                            End If
                            ' In seismic combinations the coefficient itself carries the vertical
                            ' scaling, chosen by the sign of QValle. For a = 4 or 6, a positive
                            ' QValle takes (1 − kV) and a negative one (1 + kV); combinations 5
                            ' and 7 do the reverse.
                            If a = 4 Or a = 6 Then
                                If QValle > 0 Then coeff_w = coeff_w * (1 - kV)
                                If QValle < 0 Then coeff_w = coeff_w * (1 + kV)
                            End If
                            If a = 5 Or a = 7 Then
                                If QValle > 0 Then coeff_w = coeff_w * (1 + kV)
                                If QValle < 0 Then coeff_w = coeff_w * (1 - kV)
                            End If
                            ' A zero coefficient jumps straight to the slice equation, keeping
                            ' whatever qo was set above.
                            If coeff_w = 0 Then GoTo trascura_qvalle
                            If XCONCI(c_start, n_start, i_concio) <= X(1, 1) + Tolleranza Then
                                ascissa = XCONCI(c_start, n_start, i_concio) - XCONCI(c_start, n_start, i_concio - 1)

                                qo = QValle * coeff_w * ascissa
                                Q_Conci(c_start, n_start, i_concio, a) = qo
                            End If
                        End If
' Normal force: (peso_tratto_c + qo − width×tan(alfa)/FS_temp×(cohesion −
' peso_concio×tan(phi)))/tanteta. ascissa still holds the slice width at this point.
trascura_qvalle:        n_res = peso_tratto_c + qo
                        n_res = n_res - ascissa * Math.Tan(alfa) / FS_temp * (coesione - peso_concio * Math.Tan(phi * Math.PI / 180))
                        n_res = n_res / tanteta
                        ' The slice's resisting moment is friction on (normal force − peso_concio
                        ' × base length), plus cohesion × base length, all times the circle radius
                        ' R_Centro.
                        resist_Sc = ((n_res - peso_concio * larghezza_concio) * Math.Tan(phi * Math.PI / 180) + coesione * larghezza_concio) * R_Centro(c_start, n_start)
                        sommatoria_R = sommatoria_R + resist_Sc

                    Next i_concio
                    ' When XA_Centro lies left of 0 by more than Tolleranza, the QValle strip from
                    ' XA_Centro to 0 adds a moment to sommatoria_R, separately from the slices.
                    ' Its coefficient is picked as in the slice loop, but here the vertical
                    ' scaling goes onto Q_max instead of coeff_w.
                    If QValle = 0 Then GoTo trascura_qvalle3

                    If XA_Centro(c_start, n_start) < 0 - Tolleranza Then
                        If a = 1 Then
                            coeff_w = A1_5
                            If QValle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then coeff_w = A1_2
                                If Tipo_QValle = Tipo_Forza(2) Then coeff_w = A1_4
                                If Tipo_QValle = Tipo_Forza(3) Then coeff_w = A1_6
                                If Tipo_QValle = Tipo_Forza(4) Then coeff_w = A1_8
                            End If
                            If QValle > 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then coeff_w = A1_1
                                If Tipo_QValle = Tipo_Forza(2) Then coeff_w = A1_3
                                If Tipo_QValle = Tipo_Forza(3) Then coeff_w = A1_5
                                If Tipo_QValle = Tipo_Forza(4) Then coeff_w = A1_7
                            End If
                        End If

                        If a = 2 Then
                            coeff_w = A2_5
                            If QValle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then coeff_w = A2_2
                                If Tipo_QValle = Tipo_Forza(2) Then coeff_w = A2_4
                                If Tipo_QValle = Tipo_Forza(3) Then coeff_w = A2_6
                                If Tipo_QValle = Tipo_Forza(4) Then coeff_w = A2_8
                            End If
                            If QValle > 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then coeff_w = A2_1
                                If Tipo_QValle = Tipo_Forza(2) Then coeff_w = A2_3
                                If Tipo_QValle = Tipo_Forza(3) Then coeff_w = A2_5
                                If Tipo_QValle = Tipo_Forza(4) Then coeff_w = A2_7
                            End If
                        End If
                        If a = 3 Then
                            coeff_w = EQU_5
                            If QValle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then coeff_w = EQU_2
                                If Tipo_QValle = Tipo_Forza(2) Then coeff_w = EQU_4
                                If Tipo_QValle = Tipo_Forza(3) Then coeff_w = EQU_6
                                If Tipo_QValle = Tipo_Forza(4) Then coeff_w = EQU_8
                            End If
                            If QValle > 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then coeff_w = EQU_1
                                If Tipo_QValle = Tipo_Forza(2) Then coeff_w = EQU_3
                                If Tipo_QValle = Tipo_Forza(3) Then coeff_w = EQU_5
                                If Tipo_QValle = Tipo_Forza(4) Then coeff_w = EQU_7
                            End If
                        End If
                        If a > 3 Then
                            coeff_w = Csi2(3)
                            If QValle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then coeff_w = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then coeff_w = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then coeff_w = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(4) Then coeff_w = Csi2_QValle
                            End If
                            If QValle > 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then coeff_w = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then coeff_w = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then coeff_w = 0
                                If Tipo_QValle = Tipo_Forza(4) Then coeff_w = Csi2_QValle
                            End If
                        End If
                        If coeff_w = 0 Then GoTo trascura_qvalle3
                        Q_max = QValle
                        If a = 4 Or a = 6 Then
                            If QValle > 0 Then Q_max = Q_max * (1 - kV)
                            If QValle < 0 Then Q_max = Q_max * (1 + kV)
                        End If
                        If (a = 5 Or a = 7) Then
                            If QValle > 0 Then Q_max = Q_max * (1 + kV)
                            If QValle < 0 Then Q_max = Q_max * (1 - kV)
                        End If
                        ' The strip width is |XA_Centro|, and its vertical load acts at arm
                        ' X_Centro + width/2. For example, QValle 10, coeff_w 1, XA_Centro −4 and
                        ' X_Centro 3 give 40×5 = 200 added in combinations 1 to 3.
                        larghezza_concio = Math.Abs(0 - XA_Centro(c_start, n_start))
                        kp_tratto = Q_max * coeff_w * larghezza_concio
                        kd_tratto = 0
                        If a > 3 Then kd_tratto = Math.Abs(QValle * coeff_w * larghezza_concio * kH)
                        ascissa = X_Centro(c_start, n_start) + larghezza_concio / 2
                        ordinata = Y_Centro(c_start, n_start)
                        'Aggiungo al momento stabilizzante
                        sommatoria_R = sommatoria_R + kp_tratto * ascissa
                        sommatoria_R = sommatoria_R - kd_tratto * ordinata
                    End If
                    'FORZE ESTERNE IN X
trascura_qvalle3:   If Num_FX > 0 Then 'Forze esterne FX
                        ' Horizontal forces with FX×arm ≥ 0 add their absolute moment to
                        ' sommatoria_R, using the odd-numbered set with the _5 member as default.
                        ' In seismic combinations Tipo_Forza(3) counts as 0.
                        For i_strato = 1 To Num_FX
                            If FX(i_strato) = 0 Then
                                GoTo trasc_fx3
                            End If
                            y_Fx_int = Y_Centro(c_start, n_start) - y_FX(i_strato)
                            If FX(i_strato) * y_Fx_int >= 0 Then 'instabilizzante
                                If a = 1 Then
                                    coeff_w = A1_5
                                    If Tipo_FX(i_strato) = Tipo_Forza(1) Then coeff_w = A1_1
                                    If Tipo_FX(i_strato) = Tipo_Forza(2) Then coeff_w = A1_3
                                    If Tipo_FX(i_strato) = Tipo_Forza(3) Then coeff_w = A1_5
                                    If Tipo_FX(i_strato) = Tipo_Forza(4) Then coeff_w = A1_7

                                End If

                                If a = 2 Then
                                    coeff_w = A2_5
                                    If Tipo_FX(i_strato) = Tipo_Forza(1) Then coeff_w = A2_1
                                    If Tipo_FX(i_strato) = Tipo_Forza(2) Then coeff_w = A2_3
                                    If Tipo_FX(i_strato) = Tipo_Forza(3) Then coeff_w = A2_5
                                    If Tipo_FX(i_strato) = Tipo_Forza(4) Then coeff_w = A2_7
                                End If
                                If a = 3 Then
                                    coeff_w = EQU_5
                                    If Tipo_FX(i_strato) = Tipo_Forza(1) Then coeff_w = EQU_1
                                    If Tipo_FX(i_strato) = Tipo_Forza(2) Then coeff_w = EQU_3
                                    If Tipo_FX(i_strato) = Tipo_Forza(3) Then coeff_w = EQU_5
                                    If Tipo_FX(i_strato) = Tipo_Forza(4) Then coeff_w = EQU_7
                                End If
                                If a > 3 Then
                                    coeff_w = Csi2_FX(i_strato)
                                    If Tipo_FX(i_strato) = Tipo_Forza(3) Then coeff_w = 0
                                End If
                                sommatoria_R = sommatoria_R + (Math.Abs(FX(i_strato) * y_Fx_int)) * coeff_w
                            End If
trasc_fx3:              Next i_strato
                    End If

                    If Num_FY > 0 Then ' Forze esterne FY
                        ' Vertical forces whose FY×(x_FY − X_Centro) is zero or positive follow
                        ' the same rule.
                        For i_strato = 1 To Num_FY
                            If FY(i_strato) = 0 Then
                                GoTo trasc_fy2
                            End If
                            ascissa = x_FY(i_strato) - X_Centro(c_start, n_start)
                            If FY(i_strato) * ascissa >= 0 Then 'instabilizzante
                                If a = 1 Then
                                    coeff_w = A1_5
                                    If Tipo_FY(i_strato) = Tipo_Forza(1) Then coeff_w = A1_1
                                    If Tipo_FY(i_strato) = Tipo_Forza(2) Then coeff_w = A1_3
                                    If Tipo_FY(i_strato) = Tipo_Forza(3) Then coeff_w = A1_5
                                    If Tipo_FY(i_strato) = Tipo_Forza(4) Then coeff_w = A1_7
                                End If

                                If a = 2 Then
                                    coeff_w = A2_5
                                    If Tipo_FY(i_strato) = Tipo_Forza(1) Then coeff_w = A2_1
                                    If Tipo_FY(i_strato) = Tipo_Forza(2) Then coeff_w = A2_3
                                    If Tipo_FY(i_strato) = Tipo_Forza(3) Then coeff_w = A2_5
                                    If Tipo_FY(i_strato) = Tipo_Forza(4) Then coeff_w = A2_7
                                End If
                                If a = 3 Then
                                    coeff_w = EQU_5
                                    If Tipo_FY(i_strato) = Tipo_Forza(1) Then coeff_w = EQU_1
                                    If Tipo_FY(i_strato) = Tipo_Forza(2) Then coeff_w = EQU_3
                                    If Tipo_FY(i_strato) = Tipo_Forza(3) Then coeff_w = EQU_5
                                    If Tipo_FY(i_strato) = Tipo_Forza(4) Then coeff_w = EQU_7
                                End If
                                If a > 3 Then
                                    coeff_w = Csi2_FY(i_strato)
                                    If Tipo_FY(i_strato) = Tipo_Forza(3) Then coeff_w = 0
                                End If
                                sommatoria_R = sommatoria_R + Math.Abs(FY(i_strato) * ascissa) * coeff_w

                            End If
trasc_fy2:              Next i_strato
                    End If

                    If Num_Ce > 0 Then ' Forze esterne Cedimenti
                        ' Only negative Ce values pass both skips. Their magnitude times the
                        ' odd-numbered coefficient goes into sommatoria_R with no arm.
                        For i_strato = 1 To Num_Ce
                            If Ce(i_strato) = 0 Then
                                GoTo Salta_Ces4
                            End If
                            If Ce(i_strato) > 0 Then
                                GoTo Salta_Ces4
                            End If
                            If a = 1 Then
                                coeff_w = A1_5
                                If Tipo_Ce(i_strato) = Tipo_Forza(1) Then coeff_w = A1_1
                                If Tipo_Ce(i_strato) = Tipo_Forza(2) Then coeff_w = A1_3
                                If Tipo_Ce(i_strato) = Tipo_Forza(3) Then coeff_w = A1_5
                                If Tipo_Ce(i_strato) = Tipo_Forza(4) Then coeff_w = A1_7
                            End If

                            If a = 2 Then
                                coeff_w = A2_5
                                If Tipo_Ce(i_strato) = Tipo_Forza(1) Then coeff_w = A2_1
                                If Tipo_Ce(i_strato) = Tipo_Forza(2) Then coeff_w = A2_3
                                If Tipo_Ce(i_strato) = Tipo_Forza(3) Then coeff_w = A2_5
                                If Tipo_Ce(i_strato) = Tipo_Forza(4) Then coeff_w = A2_7
                            End If
                            If a = 3 Then
                                coeff_w = EQU_5
                                If Tipo_Ce(i_strato) = Tipo_Forza(1) Then coeff_w = EQU_1
                                If Tipo_Ce(i_strato) = Tipo_Forza(2) Then coeff_w = EQU_3
                                If Tipo_Ce(i_strato) = Tipo_Forza(3) Then coeff_w = EQU_5
                                If Tipo_Ce(i_strato) = Tipo_Forza(4) Then coeff_w = EQU_7
                            End If
                            If a > 3 Then
                                coeff_w = Csi2_Ce(i_strato)
                                If Tipo_Ce(i_strato) = Tipo_Forza(3) Then coeff_w = 0
                            End If
                            sommatoria_R = sommatoria_R + Math.Abs(Ce(i_strato)) * coeff_w

Salta_Ces4:             Next i_strato
                    End If
                    'Resistenza del micropalo/gettoinclinato o palo
                    If i_micro = 1 Then

                        ' Rlat depends on the combination: 1, 4 and 5 use Rlat_Pali(1), 2 and 3
                        ' use Rlat_Pali(2), and 6 and 7 use Rlat_Pali(3).
                        If a = 1 Then Rlat = Rlat_Pali(1)
                        If a = 2 Or a = 3 Then Rlat = Rlat_Pali(2)
                        If a = 4 Or a = 5 Then Rlat = Rlat_Pali(1)
                        If a = 6 Or a = 7 Then Rlat = Rlat_Pali(3)

                        ' The force is Rk_Taglio_Palo_Valle/Rlat×(1/iv_Micro + 1/im_Micro), acting
                        ' at height 0, so its arm is Y_Centro. For example, 100/1.3 ≈ 76.9; times
                        ' (1/1 + 1/2) it is ≈ 115.4, and with Y_Centro 10 the moment is ≈ 1154.
                        Sum_resi_Micro = Rk_Taglio_Palo_Valle / Rlat
                        Sum_resi_Micro = Sum_resi_Micro * (1 / iv_Micro + 1 / im_Micro)
                        ordinata = Y_Centro(c_start, n_start) - 0
                        Resi_orizz = Sum_resi_Micro * ordinata
                        sommatoria_R = sommatoria_R + Resi_orizz
                    End If

                    ' The anchor term has the same value in every combination. Rk_Tirante is
                    ' divided by the factor picked through TIPOLOGIA_TIRANTE and by int_Tir, then
                    ' split into components at alpha_Tir degrees, applied at (xo_Tir, yo_Tir).
                    If i_tiranti = 1 Then
                        Dim Rk_TirA, D_Tirabase_res As Single
                        Dim IRC, IRD As Single
                        Dim Sin_ALFA_Tir, Cos_ALFA_Tir As Single
                        Sin_ALFA_Tir = 0
                        Cos_ALFA_Tir = 0
                        Sin_ALFA_Tir = Math.Sin(alpha_Tir * Math.PI / 180)
                        Cos_ALFA_Tir = Math.Cos(alpha_Tir * Math.PI / 180)
                        ' The first row of R_Tiranti applies when TIPOLOGIA_TIRANTE equals
                        ' Tipologie_Tiranti(1), and the second row otherwise; only column 1 is
                        ' read.
                        If TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1) Then
                            Rk_TirA = R_Tiranti(1, 1)
                        Else
                            Rk_TirA = R_Tiranti(2, 1)
                        End If
                        D_Tirabase_res = Rk_Tirante / Rk_TirA
                        'PARALLELI DEI TIRANTI
                        D_Tirabase_res = D_Tirabase_res / int_Tir
                        ' The horizontal component uses the vertical arm NL, and the vertical
                        ' component the horizontal arm D_Losenne. For example, 100/1.2/2.5 ≈ 33.3
                        ' at 15° with NL 6 and D_Losenne 4 gives 33.3×0.966×6 ≈ 193.2 plus
                        ' 33.3×0.259×4 ≈ 34.5.
                        D_Losenne = X_Centro(c_start, n_start) - xo_Tir
                        NL = Y_Centro(c_start, n_start) - yo_Tir
                        IRC = D_Tirabase_res * Cos_ALFA_Tir * NL
                        IRD = D_Tirabase_res * Sin_ALFA_Tir * D_Losenne
                        sommatoria_R = sommatoria_R + (IRC + IRD)
                    End If
                    ' The factor is resisting moment over driving moment, where the driving moment
                    ' is the fixed Sommatoria_Alfa built before Reitera.
                    FS_Bishop(c_start, n_start, a) = sommatoria_R / Sommatoria_Alfa

                    ' The pass limit is checked before convergence, so a pass beyond
                    ' NMax_Iterazioni aborts even if it has just converged. The abort shows a
                    ' message and jumps to Fine_Calcolo, leaving all loops. Later centres and
                    ' combinations are then not computed in this call, and the minimum search
                    ' reads whatever FS_Bishop already holds for them.
                    If N_Iterazione > NMax_Iterazioni Then
                        MsgBox("Metodo di BISHOP - Il processo iterativo di " + _
                                    "ricerca del fattore di sicurezza non converge! Tale " + _
                                    "metodo non risulta applicabile")
                        GoTo Fine_Calcolo
                    End If
                    ' This is the fixed-point step: the new factor becomes the next estimate, and
                    ' the resisting side is recomputed. With toll_FS 0.005, estimates 1.000 →
                    ' 1.320 → 1.351 stop at the pass giving 1.353, since 1.353 − 1.351 = 0.002.
                    If Math.Abs(FS_Bishop(c_start, n_start, a) - FS_temp) > toll_FS Then
                        FS_temp = FS_Bishop(c_start, n_start, a)
                        GoTo Reitera
                    End If
                    ' Fs_tmp_Bishop gets the estimate used on the last pass, which is within
                    ' toll_FS of FS_Bishop. MSTAB_Bishop and MRIB_Bishop keep the two moments from
                    ' that pass.
                    Fs_tmp_Bishop(c_start, n_start, a) = FS_temp
                    MSTAB_Bishop(c_start, n_start, a) = sommatoria_R
                    MRIB_Bishop(c_start, n_start, a) = Sommatoria_Alfa
prossimo_centro:
                Next n_start
            Next c_start

        Next a
' Finds, per combination, the lowest factor among valid centres and its grid indices. Because the
' search starts at 1000000 and uses a strict <, ties keep the first centre in scan order. With no
' valid centre, FsMin_Bishop stays 1000000 and the index arrays keep their earlier values.
Fine_Calcolo:
        For Each a In Totale_Combinazioni_Sismiche
            FsMin_Bishop(a) = 1000000
            For c_start = 0 To (Nro_Centri_X - 1)
                For n_start = 0 To (Nro_Centri_Y - 1)
                    If Centro_Valido(c_start, n_start) = False Then
                        GoTo prossimo_centro_gstab6
                    End If
                    If FS_Bishop(c_start, n_start, a) < FsMin_Bishop(a) Then
                        i_c_min_bishop(a) = c_start
                        j_c_min_bishop(a) = n_start
                        FsMin_Bishop(a) = FS_Bishop(c_start, n_start, a)
                    End If
prossimo_centro_gstab6: Next n_start
            Next c_start
        Next a
        ' Any selected combination below Fs_Gstab clears Tutte_Verifiche_Gstab_OK. Nothing here
        ' sets it True, so it keeps any False set before this call.
        For Each a In Totale_Combinazioni_Sismiche
            If FsMin_Bishop(a) < Fs_Gstab Then Tutte_Verifiche_Gstab_OK = False
        Next a

    End Sub


End Module
