' Computes a factor of safety for every selected load combination and every valid trial centre,
' using an iterative Janbu slice balance, and records the lowest value for each combination. For
' each centre it first totals a vertical load, Forza_Verticale_P, from the materials, soil areas,
' strip surcharge and point forces. Each of these is scaled by a combination-dependent partial
' factor and, in combinations 4 to 7, by 1−Kv or 1+Kv. That total is then shared among the slices
' lying between X(1,1) and X(1,2), while the slice loop sums driving terms into Sommaf and
' resisting terms into Sommafps; horizontal forces, micropiles and tie-backs are added afterwards.
' The ratio of the two sums becomes the next trial value Coeff, and the loop repeats until two
' successive ratios agree within the tolerance. Results go into shared arrays indexed by centre
' and combination, and a final pass clears Tutte_Verifiche_GStab_OK when any selected minimum
' falls below Fs_Gstab.
Option Strict Off
Option Explicit On
Partial Module Module3
    ''' <summary>
    ''' Takes no arguments and returns nothing. It reads the geometry, slice data and factors from
    ''' module-level state and writes FS_Janbu, Fs_tmp_Janbu, FSTAB_Janbu, FSCIV_Janbu, P_Muro,
    ''' Q1_Muro, Q2_Muro, Q_Conci, FsMin_Janbu and the minimum-centre indices. The slice arrays
    ''' XCONCI, Y1CONCI, Uc, Peso_Tratto, Ntratti_Concio and N_Strato_Tratto must already hold data
    ''' for every valid centre, since XCONCI and Y1CONCI are read from index 0 upward.
    ''' </summary>
    Public Sub Calcola_FS_JANBU()
        '   Calcolo del FS con il Metodo di JANBU
        '    utilizzato sia per valutare la stabilita' del muro con tiranti e/o micropali
        '    per l'equilibrio del concio di monte (e per le combinazioni di carico ove necessario)
        '    ***
        '    utilizzato anche per GSTAB per verificare la stabilita' con il metodo di JANBU
        '    (per tutte o alcune delle combinazioni scelte)
        '
        Dim a1, i1, j1, k_iniz, Ic, j, nvert, N_Strato_rt As Integer
        ' K is a scratch value reused for many quantities: a factored weight, a strip load, a
        ' moment base and a horizontal-force base. Read it only right after the line that assigns
        ' it.
        Dim K, Kv, Kp, AngInt, Gam_FF, Pmob As Single
        Dim Dx_c, Dx_ls_corretto, Forza_Verticale_P As Single
        Dim Estremo_SX, Estremo_DX, Ltratto, Denom1 As Single
        Dim DY1, ang_Conci, Ds_ls, DxP As Single
        Dim D_D1, c_D1, SigmaH, SommaFymP, Qdelta, SommaF_Concio As Single
        ' Coeff is the current trial factor of safety that divides the tangent terms of the slice
        ' balance. Sommaf collects the driving terms and Sommafps the resisting ones, and their
        ' ratio is the result.
        Dim Sommaf, Sommafps, Coeff, Fs_gstab_toll As Single
        Dim qd, qe, Ncol, qs_ls As Single

        ' Iteration stops once the ratio changes by no more than this amount between two passes.
        Fs_gstab_toll = Tolleranza_Fs_Gstab

        ' Coeff is set to 1 only here, once per call, and is never reset per centre or
        ' combination. Each centre's iteration therefore starts from the value the previous centre
        ' converged to, which changes how many passes it takes.
        Coeff = 1
        ' Kv scales the vertical loads and Kp turns weights into horizontal driving terms, but
        ' only in combinations 4 to 7.
        Kv = kV_GSTAB
        Kp = kH_GSTAB

        ' Selects which of the seven combination numbers are evaluated; every later write and the
        ' minimum search cover only these.
        Dim combinazioni_da_controllare As New Collection
        ' If Vedi_TUTTE_Comb_GSTAB is False and Normativa equals neither "NTC08" nor "NTC18", the
        ' collection stays empty and the routine leaves every result and the OK flag untouched.
        If Vedi_TUTTE_Comb_GSTAB = False Then
            If Normativa = "NTC08" Then
                combinazioni_da_controllare.Add(2)
                combinazioni_da_controllare.Add(6)
                combinazioni_da_controllare.Add(7)
            End If
            If Normativa = "NTC18" Then
                combinazioni_da_controllare.Add(2)
                combinazioni_da_controllare.Add(4)
                combinazioni_da_controllare.Add(5)
            End If
        Else
            combinazioni_da_controllare.Add(1)
            combinazioni_da_controllare.Add(2)
            combinazioni_da_controllare.Add(3)
            combinazioni_da_controllare.Add(4)
            combinazioni_da_controllare.Add(5)
            combinazioni_da_controllare.Add(6)
            combinazioni_da_controllare.Add(7)
        End If

        ' a1 is the combination number. Values 1, 2 and 3 pick the A1_, A2_ and EQU_ factor sets,
        ' and 4 to 7 use the CSI2 and Csi2_ values. In 4 and 6 vertical loads are multiplied by
        ' 1−Kv, and in 5 and 7 by 1+Kv.
        For Each a1 In combinazioni_da_controllare
            If a1 < 4 Then AngInt = 0
            If a1 = 4 Or a1 = 6 Then AngInt = System.Math.Atan(Kp / (1 - Kv))
            If a1 = 5 Or a1 = 7 Then AngInt = System.Math.Atan(Kp / (1 + Kv))


            ' Walks the grid of centres. A centre flagged False in Centro_Valido is skipped
            ' entirely and receives no new result.
            For i1 = 0 To Nro_Centri_X - 1
                For j1 = 0 To Nro_Centri_Y - 1
                    If Centro_Valido(i1, j1) = False Then GoTo 111
                    ' The vertical total restarts at zero for every centre. Dx_c is the width from
                    ' X(1,1) to X(1,2), over which that total is later shared among slices in
                    ' proportion to their widths.
                    Forza_Verticale_P = 0
                    Dx_c = X(1, 2) - X(1, 1)

                    ' Each material's partial factor depends on the sign of Pmob, its unfactored
                    ' weight times its lever arm about the centre's x. Example: Peso_mat 50 with
                    ' its centroid at x 3 and the centre at x 5 gives Pmob −100, so combination 1
                    ' with Tipo_Forza(1) uses A1_1 instead of A1_2.
                    For k_iniz = 1 To Nummat
                        Dx_ls_corretto = Xg_mat(k_iniz) - X_Centro(i1, j1)
                        K = Peso_mat(k_iniz)
                        Pmob = K * Dx_ls_corretto

                        ' The default assigned first is kept when Tipo_Mat matches none of the
                        ' four Tipo_Forza entries; each later test can only override it.
                        If a1 = 1 Then
                            Gam_FF = A1_2
                            If Tipo_Mat(k_iniz) = Tipo_Forza(1) And Pmob >= 0 Then Gam_FF = A1_2
                            If Tipo_Mat(k_iniz) = Tipo_Forza(2) And Pmob >= 0 Then Gam_FF = A1_4
                            If Tipo_Mat(k_iniz) = Tipo_Forza(3) And Pmob >= 0 Then Gam_FF = A1_6
                            If Tipo_Mat(k_iniz) = Tipo_Forza(4) And Pmob >= 0 Then Gam_FF = A1_8


                            If Tipo_Mat(k_iniz) = Tipo_Forza(1) And Pmob < 0 Then Gam_FF = A1_1
                            If Tipo_Mat(k_iniz) = Tipo_Forza(2) And Pmob < 0 Then Gam_FF = A1_3
                            If Tipo_Mat(k_iniz) = Tipo_Forza(3) And Pmob < 0 Then Gam_FF = A1_5
                            If Tipo_Mat(k_iniz) = Tipo_Forza(4) And Pmob < 0 Then Gam_FF = A1_7

                        End If

                        If a1 = 2 Then

                            Gam_FF = A2_2

                            If Tipo_Mat(k_iniz) = Tipo_Forza(1) And Pmob >= 0 Then Gam_FF = A2_2
                            If Tipo_Mat(k_iniz) = Tipo_Forza(2) And Pmob >= 0 Then Gam_FF = A2_4
                            If Tipo_Mat(k_iniz) = Tipo_Forza(3) And Pmob >= 0 Then Gam_FF = A2_6
                            If Tipo_Mat(k_iniz) = Tipo_Forza(4) And Pmob >= 0 Then Gam_FF = A2_8


                            If Tipo_Mat(k_iniz) = Tipo_Forza(1) And Pmob < 0 Then Gam_FF = A2_1
                            If Tipo_Mat(k_iniz) = Tipo_Forza(2) And Pmob < 0 Then Gam_FF = A2_3
                            If Tipo_Mat(k_iniz) = Tipo_Forza(3) And Pmob < 0 Then Gam_FF = A2_5
                            If Tipo_Mat(k_iniz) = Tipo_Forza(4) And Pmob < 0 Then Gam_FF = A2_7

                        End If
                        If a1 = 3 Then

                            Gam_FF = EQU_2

                            If Tipo_Mat(k_iniz) = Tipo_Forza(1) And Pmob >= 0 Then Gam_FF = EQU_2
                            If Tipo_Mat(k_iniz) = Tipo_Forza(2) And Pmob >= 0 Then Gam_FF = EQU_4
                            If Tipo_Mat(k_iniz) = Tipo_Forza(3) And Pmob >= 0 Then Gam_FF = EQU_6
                            If Tipo_Mat(k_iniz) = Tipo_Forza(4) And Pmob >= 0 Then Gam_FF = EQU_8


                            If Tipo_Mat(k_iniz) = Tipo_Forza(1) And Pmob < 0 Then Gam_FF = EQU_1
                            If Tipo_Mat(k_iniz) = Tipo_Forza(2) And Pmob < 0 Then Gam_FF = EQU_3
                            If Tipo_Mat(k_iniz) = Tipo_Forza(3) And Pmob < 0 Then Gam_FF = EQU_5
                            If Tipo_Mat(k_iniz) = Tipo_Forza(4) And Pmob < 0 Then Gam_FF = EQU_7

                        End If


                        ' For combinations 4 to 7 the factor comes from CSI2 by type, whatever the
                        ' sign, with one exception. A material of type Tipo_Forza(3) on the
                        ' negative side of the centre gets 0 and drops out of the vertical total.
                        If a1 >= 4 Then

                            Gam_FF = CSI2(1)

                            If Tipo_Mat(k_iniz) = Tipo_Forza(1) And Pmob >= 0 Then Gam_FF = CSI2(1)
                            If Tipo_Mat(k_iniz) = Tipo_Forza(2) And Pmob >= 0 Then Gam_FF = CSI2(2)
                            If Tipo_Mat(k_iniz) = Tipo_Forza(3) And Pmob >= 0 Then Gam_FF = CSI2(3)
                            If Tipo_Mat(k_iniz) = Tipo_Forza(4) And Pmob >= 0 Then Gam_FF = CSI2(4)


                            If Tipo_Mat(k_iniz) = Tipo_Forza(1) And Pmob < 0 Then Gam_FF = CSI2(1)
                            If Tipo_Mat(k_iniz) = Tipo_Forza(2) And Pmob < 0 Then Gam_FF = CSI2(2)
                            If Tipo_Mat(k_iniz) = Tipo_Forza(3) And Pmob < 0 Then Gam_FF = 0
                            If Tipo_Mat(k_iniz) = Tipo_Forza(4) And Pmob < 0 Then Gam_FF = CSI2(4)

                        End If

                        ' The weight added to the total carries the seismic factor. Example:
                        ' weight 100, Gam_FF 1 and Kv 0.1 add 90 in combinations 4 and 6, 110 in 5
                        ' and 7, and 100 in 1 to 3.
                        If a1 < 4 Then
                            K = Peso_mat(k_iniz) * Gam_FF
                        End If
                        If a1 = 4 Or a1 = 6 Then
                            K = Peso_mat(k_iniz) * Gam_FF * (1 - Kv)
                        End If
                        If a1 = 5 Or a1 = 7 Then
                            K = Peso_mat(k_iniz) * Gam_FF * (1 + Kv)
                        End If
                        ' P_Muro keeps the factored weight without the seismic multiplier, per
                        ' material, centre and combination.
                        P_Muro(i1, j1, k_iniz, a1) = Peso_mat(k_iniz) * Gam_FF
                        Forza_Verticale_P = Forza_Verticale_P + K
                    Next

                    ' Soil areas are added with the seismic multiplier only, with no partial
                    ' factor.
                    For Ic = 1 To Num_Aree_Terreno
                        If a1 < 4 Then
                            K = Massa_Terreno(Ic)
                        End If
                        If a1 = 4 Or a1 = 6 Then
                            K = Massa_Terreno(Ic) * (1 - Kv)
                        End If
                        If a1 = 5 Or a1 = 7 Then
                            K = Massa_Terreno(Ic) * (1 + Kv)
                        End If

                        Forza_Verticale_P = Forza_Verticale_P + K
                    Next
                    ' The front soil areas are included only when both Considera_Terreno_Anteriore
                    ' and Considera_Terreno_Su_Fondazione are True.
                    If Considera_Terreno_Anteriore = True And Considera_Terreno_Su_Fondazione = True Then
                        For Ic = 1 To Num_Aree_TerrenoA
                            If a1 < 4 Then
                                K = Massa_TerrenoA(Ic)
                            End If
                            If a1 = 4 Or a1 = 6 Then
                                K = Massa_TerrenoA(Ic) * (1 - Kv)
                            End If
                            If a1 = 5 Or a1 = 7 Then
                                K = Massa_TerrenoA(Ic) * (1 + Kv)
                            End If

                            Forza_Verticale_P = Forza_Verticale_P + K
                        Next
                    End If

                    ' The strip surcharge runs from Estremo_SX_Strato(Numstrati).X to
                    ' x2_Segm(N_Segmenti). It is skipped when Sovra is 0.
                    If Sovra = 0 Then GoTo Fine_sovra

                    Estremo_SX = Estremo_SX_Strato(Numstrati).X
                    Estremo_DX = x2_Segm(N_Segmenti)

                    ' A strip whose two ends lie within Tolleranza of each other adds nothing and
                    ' leaves Q1_Muro and Q2_Muro unwritten for this centre.
                    If Math.Abs(Estremo_SX - Estremo_DX) <= Tolleranza Then GoTo Fine_sovra

                    ' A strip that extends past the centre's x on both sides by more than
                    ' Tolleranza jumps ahead to be split at the centre, so each half takes the
                    ' factor matching its own moment sign. Otherwise the whole strip is treated as
                    ' one load acting at its midpoint.
                    If Estremo_SX < X_Centro(i1, j1) - Tolleranza And Estremo_DX > X_Centro(i1, j1) + Tolleranza Then GoTo 1234

                    Ltratto = Estremo_DX - Estremo_SX
                    ' Denom1 is the signed moment of the unfactored strip load about the centre,
                    ' used only for its sign. Example: a strip from 6 to 10 with the centre at 5
                    ' gives length 4 and arm 3; with Sovra 10, Denom1 is 120, which is ≥ 0.
                    Dx_ls_corretto = (Estremo_DX + Estremo_SX) / 2 - X_Centro(i1, j1)
                    K = Sovra * Ltratto
                    Denom1 = K * Dx_ls_corretto
                    '  ---
                    ' coeff per sovraccarico...
                    If a1 = 1 Then
                        ' The surcharge default for combination 1 is A1_6, not the A1_2 used for
                        ' materials, so an unmatched Tipo_Sovra gets A1_6; combinations 2 and 3
                        ' likewise default to A2_6 and EQU_6.
                        Gam_FF = A1_6
                        If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = A1_2
                        If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = A1_4
                        If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = A1_6
                        If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = A1_8

                        If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = A1_1
                        If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = A1_3
                        If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = A1_5
                        If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = A1_7

                    End If
                    If a1 = 2 Then
                        Gam_FF = A2_6
                        If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = A2_2
                        If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = A2_4
                        If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = A2_6
                        If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = A2_8

                        If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = A2_1
                        If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = A2_3
                        If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = A2_5
                        If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = A2_7

                    End If
                    If a1 = 3 Then
                        Gam_FF = EQU_6

                        If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = EQU_2
                        If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = EQU_4
                        If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = EQU_6
                        If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = EQU_8

                        If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = EQU_1
                        If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = EQU_3
                        If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = EQU_5
                        If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = EQU_7

                    End If
                    ' For combinations 4 to 7 every type and sign uses Csi2_Sovra, except
                    ' Tipo_Forza(3) with a negative moment, which gets 0. CSI2(3) survives only
                    ' when Tipo_Sovra matches no Tipo_Forza entry.
                    If a1 >= 4 Then

                        Gam_FF = CSI2(3)

                        If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra
                        If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra
                        If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra
                        If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra


                        If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = Csi2_Sovra
                        If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = Csi2_Sovra
                        If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = 0
                        If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = Csi2_Sovra

                    End If
                    ' ---

                    If a1 < 4 Then
                        ' Same seismic scaling as the weights: the factored load
                        ' Sovra·Gam_FF·length is multiplied by 1−Kv or 1+Kv in combinations 4 to
                        ' 7.
                        K = Sovra * Gam_FF * Ltratto
                    End If
                    If a1 = 4 Or a1 = 6 Then
                        K = Sovra * Gam_FF * Ltratto * (1 - Kv)
                    End If
                    If a1 = 5 Or a1 = 7 Then
                        K = Sovra * Gam_FF * Ltratto * (1 + Kv)
                    End If
                    ' Q1_Muro stores the factored strip load without the seismic multiplier.
                    Q1_Muro(i1, j1, a1) = Sovra * Gam_FF * Ltratto
                    Forza_Verticale_P = Forza_Verticale_P + K

1234:
                    ' Control reaches here both after the whole-strip case and through the jump.
                    ' Repeating the straddle test lets the whole-strip case fall through without
                    ' adding the load twice.
                    If Estremo_SX < X_Centro(i1, j1) - Tolleranza And Estremo_DX > X_Centro(i1, j1) + Tolleranza Then
                        ' taglio
                        ' tratto a sx
                        Ltratto = X_Centro(i1, j1) - Estremo_SX
                        ' The left piece runs from the strip's left end to the centre. Example:
                        ' ends 2 and 8 with the centre at 5 give length 3 and arm (5+2)/2−5 =
                        ' −1.5, so the moment is negative and the odd-numbered factors apply.
                        Dx_ls_corretto = (X_Centro(i1, j1) + Estremo_SX) / 2 - X_Centro(i1, j1)
                        K = Sovra * Ltratto
                        Denom1 = K * Dx_ls_corretto
                        If a1 = 1 Then

                            Gam_FF = A1_6

                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = A1_2
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = A1_4
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = A1_6
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = A1_8


                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = A1_1
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = A1_3
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = A1_5
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = A1_7

                        End If
                        If a1 = 2 Then
                            Gam_FF = A2_6
                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = A2_2
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = A2_4
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = A2_6
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = A2_8


                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = A2_1
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = A2_3
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = A2_5
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = A2_7

                        End If
                        If a1 = 3 Then

                            Gam_FF = EQU_6
                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = EQU_2
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = EQU_4
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = EQU_6
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = EQU_8


                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = EQU_1
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = EQU_3
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = EQU_5
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = EQU_7

                        End If
                        If a1 >= 4 Then
                            Gam_FF = CSI2(3)
                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra


                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = 0
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = Csi2_Sovra

                        End If

                        If a1 < 4 Then
                            K = Sovra * Gam_FF * Ltratto
                        End If
                        If a1 = 4 Or a1 = 6 Then
                            K = Sovra * Gam_FF * Ltratto * (1 - Kv)
                        End If
                        If a1 = 5 Or a1 = 7 Then
                            K = Sovra * Gam_FF * Ltratto * (1 + Kv)
                        End If
                        ' The left piece is recorded in Q1_Muro and the right piece in Q2_Muro, so
                        ' the two halves stay separate.
                        Q1_Muro(i1, j1, a1) = Sovra * Gam_FF * Ltratto
                        Forza_Verticale_P = Forza_Verticale_P + K

                        ' tratto a dx
                        Ltratto = Estremo_DX - X_Centro(i1, j1)
                        ' The right piece mirrors the left one. With ends 2 and 8 and the centre
                        ' at 5 it has length 3 and arm +1.5, so the even-numbered factors apply.
                        Dx_ls_corretto = (X_Centro(i1, j1) + Estremo_DX) / 2 - X_Centro(i1, j1)

                        K = Sovra * Ltratto
                        Denom1 = K * Dx_ls_corretto
                        If a1 = 1 Then

                            Gam_FF = A1_6

                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = A1_2
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = A1_4
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = A1_6
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = A1_8


                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = A1_1
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = A1_3
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = A1_5
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = A1_7

                        End If
                        If a1 = 2 Then
                            Gam_FF = A2_6

                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = A2_2
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = A2_4
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = A2_6
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = A2_8


                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = A2_1
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = A2_3
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = A2_5
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = A2_7

                        End If
                        If a1 = 3 Then
                            Gam_FF = EQU_6

                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = EQU_2
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = EQU_4
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = EQU_6
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = EQU_8


                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = EQU_1
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = EQU_3
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = EQU_5
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = EQU_7

                        End If
                        If a1 >= 4 Then
                            Gam_FF = CSI2(3)
                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra


                            If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = 0
                            If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = Csi2_Sovra

                        End If
                        If a1 < 4 Then
                            K = Sovra * Gam_FF * Ltratto
                        End If
                        If a1 = 4 Or a1 = 6 Then
                            K = Sovra * Gam_FF * Ltratto * (1 - Kv)
                        End If
                        If a1 = 5 Or a1 = 7 Then
                            K = Sovra * Gam_FF * Ltratto * (1 + Kv)
                        End If
                        Q2_Muro(i1, j1, a1) = Sovra * Gam_FF * Ltratto
                        Forza_Verticale_P = Forza_Verticale_P + K

                    End If
Fine_sovra:
                    ' Point vertical loads: zero entries are skipped. The factor is chosen from
                    ' the sign of FY times its arm, and a product ≥ 0 uses the odd-numbered names
                    ' here (A1_1, A1_3 and so on), the reverse of the materials' pattern.
                    If Num_FY > 0 Then
                        For nvert = 1 To Num_FY
                            If FY(nvert) = 0 Then GoTo 11
                            ' Dx_ls_corretto è la distanza del punto dal centro della circonferenza
                            Dx_ls_corretto = x_FY(nvert) - X_Centro(i1, j1)
                            If FY(nvert) * Dx_ls_corretto >= 0 Then
                                If a1 = 1 Then
                                    Gam_FF = A1_5
                                    If Tipo_FY(nvert) = Tipo_Forza(1) Then Gam_FF = A1_1
                                    If Tipo_FY(nvert) = Tipo_Forza(2) Then Gam_FF = A1_3
                                    If Tipo_FY(nvert) = Tipo_Forza(3) Then Gam_FF = A1_5
                                    If Tipo_FY(nvert) = Tipo_Forza(4) Then Gam_FF = A1_7
                                End If
                                '
                                If a1 = 2 Then
                                    Gam_FF = A2_5
                                    If Tipo_FY(nvert) = Tipo_Forza(1) Then Gam_FF = A2_1
                                    If Tipo_FY(nvert) = Tipo_Forza(2) Then Gam_FF = A2_3
                                    If Tipo_FY(nvert) = Tipo_Forza(3) Then Gam_FF = A2_5
                                    If Tipo_FY(nvert) = Tipo_Forza(4) Then Gam_FF = A2_7
                                End If
                                '
                                If a1 = 3 Then
                                    Gam_FF = EQU_5
                                    If Tipo_FY(nvert) = Tipo_Forza(1) Then Gam_FF = EQU_1
                                    If Tipo_FY(nvert) = Tipo_Forza(2) Then Gam_FF = EQU_3
                                    If Tipo_FY(nvert) = Tipo_Forza(3) Then Gam_FF = EQU_5
                                    If Tipo_FY(nvert) = Tipo_Forza(4) Then Gam_FF = EQU_7
                                End If
                                '
                                If a1 > 3 Then
                                    ' For combinations 4 to 7 each force uses its own Csi2_FY
                                    ' entry, zeroed for Tipo_Forza(3) only on this non-negative
                                    ' side.
                                    Gam_FF = Csi2_FY(nvert)
                                    If Tipo_FY(nvert) = Tipo_Forza(3) Then Gam_FF = 0
                                End If
                            End If

                            ' On the negative side the even-numbered factors apply. For
                            ' combinations 4 to 7 Csi2_FY is used with no zeroing for any type.
                            If FY(nvert) * Dx_ls_corretto < 0 Then
                                If a1 = 1 Then
                                    Gam_FF = A1_6
                                    If Tipo_FY(nvert) = Tipo_Forza(1) Then Gam_FF = A1_2
                                    If Tipo_FY(nvert) = Tipo_Forza(2) Then Gam_FF = A1_4
                                    If Tipo_FY(nvert) = Tipo_Forza(3) Then Gam_FF = A1_6
                                    If Tipo_FY(nvert) = Tipo_Forza(4) Then Gam_FF = A1_8
                                End If
                                '
                                If a1 = 2 Then
                                    Gam_FF = A2_6
                                    If Tipo_FY(nvert) = Tipo_Forza(1) Then Gam_FF = A2_2
                                    If Tipo_FY(nvert) = Tipo_Forza(2) Then Gam_FF = A2_4
                                    If Tipo_FY(nvert) = Tipo_Forza(3) Then Gam_FF = A2_6
                                    If Tipo_FY(nvert) = Tipo_Forza(4) Then Gam_FF = A2_8
                                End If
                                '
                                If a1 = 3 Then
                                    Gam_FF = EQU_6
                                    If Tipo_FY(nvert) = Tipo_Forza(1) Then Gam_FF = EQU_2
                                    If Tipo_FY(nvert) = Tipo_Forza(2) Then Gam_FF = EQU_4
                                    If Tipo_FY(nvert) = Tipo_Forza(3) Then Gam_FF = EQU_6
                                    If Tipo_FY(nvert) = Tipo_Forza(4) Then Gam_FF = EQU_8
                                End If
                                '
                                If a1 > 3 Then
                                    Gam_FF = Csi2_FY(nvert)
                                End If
                            End If

                            ' The factored value is subtracted, so a positive FY lowers the total.
                            ' Example: FY 20 with factor 1.5 removes 30.
                            K = FY(nvert) * Gam_FF
                            Forza_Verticale_P = Forza_Verticale_P - K

11:
                        Next
                    End If
                    '

13:                 If i_micro = 1 Then
                        ' si considera solo in diminuz dell'ingomb verticale che non i mom dest ...
                        Forza_Verticale_P = 0
                    End If

                    ' When i_micro is 1 the total has just been zeroed, so slices between X(1,1)
                    ' and X(1,2) receive no share of it. P_Muro, Q1_Muro and Q2_Muro still keep
                    ' what was computed. N_Iterazione counts passes for this centre only.
                    N_Iterazione = 0
122:
                    ' Each jump back here redoes only the slice sums and the terms that follow
                    ' them, reusing the vertical total already built for this centre.
                    N_Iterazione = N_Iterazione + 1
                    Sommaf = 0
                    Sommafps = 0
                    ' Slice Ic spans XCONCI(Ic−1) to XCONCI(Ic). Its base inclination comes from
                    ' rise over width, and the base length is width / cos. Example: width 1 and
                    ' rise 0.364 give 20 degrees and Ds_ls 1/0.9397 ≈ 1.064.
                    For Ic = 1 To NCONCI(i1, j1)
                        Ltratto = XCONCI(i1, j1, Ic) - XCONCI(i1, j1, Ic - 1)
                        DY1 = Y1CONCI(i1, j1, Ic) - Y1CONCI(i1, j1, Ic - 1)
                        ang_Conci = System.Math.Atan(DY1 / Ltratto)
                        Ds_ls = Ltratto / System.Math.Cos(ang_Conci)
                        N_Strato_rt = N_Strato_Tratto(i1, j1, Ic, 1)

                        ' Combinations 1, 4 and 5, plus 3 when Normativa is "NTC18", read the D1
                        ' strength values; all other cases read D2. Layer index 0 means the base
                        ' material, whose angle is reduced through its tangent. Example: Phi_Base
                        ' 30 with M1_1 1.25 gives atan(0.5774/1.25) ≈ 24.8 degrees, and cohesion
                        ' is divided by M1_2 (or M2_2).
                        If a1 = 1 Or (a1 = 3 And Normativa = "NTC18") Or a1 = 4 Or a1 = 5 Then
                            If N_Strato_rt > 0 Then
                                D_D1 = Phi_Strato_D1(N_Strato_rt)
                                c_D1 = Coe_Strato_D1(N_Strato_rt)
                            Else
                                D_D1 = System.Math.Atan(Math.Tan(Phi_Base * Math.PI / 180) / M1_1) * (180 / Math.PI)
                                c_D1 = Coe_Base / M1_2
                            End If
                        Else
                            If N_Strato_rt > 0 Then
                                D_D1 = Phi_Strato_D2(N_Strato_rt)
                                c_D1 = Coe_Strato_D2(N_Strato_rt)
                            Else
                                D_D1 = System.Math.Atan(Math.Tan(Phi_Base * Math.PI / 180) / M2_1) * (180 / Math.PI)
                                c_D1 = Coe_Base / M2_2
                            End If
                        End If
                        ' 
                        DxP = Math.Tan(D_D1 * Math.PI / 180) * Math.Tan(ang_Conci)
                        DxP = 1 + DxP / Coeff
                        DxP = DxP * Math.Cos(ang_Conci)

                        ' SigmaH is read per slice from Uc and, in combinations 4 to 7, scaled
                        ' like the weights.
                        SigmaH = Uc(i1, j1, Ic)


                        If a1 = 4 Or a1 = 6 Then SigmaH = SigmaH * (1 - Kv)
                        If a1 = 5 Or a1 = 7 Then SigmaH = SigmaH * (1 + Kv)

                        ' The slice weight is the sum of its Ntratti_Concio pieces from
                        ' Peso_Tratto, then scaled by the seismic multiplier.
                        SommaFymP = 0

                        For j = 1 To Ntratti_Concio(i1, j1, Ic)
                            SommaFymP = SommaFymP + Peso_Tratto(i1, j1, Ic, j)
                        Next

                        If a1 = 4 Or a1 = 6 Then SommaFymP = SommaFymP * (1 - Kv)
                        If a1 = 5 Or a1 = 7 Then SommaFymP = SommaFymP * (1 + Kv)

                        ' SOVRA DIST
                        Qdelta = 0
                        ' Qdelta is the extra vertical load on this slice. It resets for each
                        ' slice and is set, in order, by the surcharge, the share of the vertical
                        ' total and QValle, each later one replacing the earlier.
                        If Sovra = 0 Then GoTo Fine_sovra1

                        ' Strip surcharge applies to slices whose left edge is at or beyond
                        ' x2_Segm(N_Segmenti) minus Tolleranza. The factor follows the sign of the
                        ' moment about the centre of the slice's midpoint, and Q_Conci stores the
                        ' load without the seismic multiplier.
                        If XCONCI(i1, j1, Ic - 1) >= x2_Segm(N_Segmenti) - Tolleranza Then

                            Ltratto = XCONCI(i1, j1, Ic) - XCONCI(i1, j1, Ic - 1)
                            Dx_ls_corretto = (XCONCI(i1, j1, Ic) + XCONCI(i1, j1, Ic - 1)) / 2 - X_Centro(i1, j1)
                            K = Sovra * Ltratto
                            Denom1 = K * Dx_ls_corretto

                            If a1 = 1 Then
                                Gam_FF = A1_6
                                If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = A1_2
                                If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = A1_4
                                If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = A1_6
                                If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = A1_8


                                If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = A1_1
                                If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = A1_3
                                If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = A1_5
                                If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = A1_7
                            End If

                            If a1 = 2 Then
                                Gam_FF = A2_6
                                If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = A2_2
                                If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = A2_4
                                If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = A2_6
                                If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = A2_8


                                If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = A2_1
                                If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = A2_3
                                If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = A2_5
                                If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = A2_7
                            End If
                            If a1 = 3 Then
                                Gam_FF = EQU_6
                                If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = EQU_2
                                If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = EQU_4
                                If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = EQU_6
                                If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = EQU_8


                                If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = EQU_1
                                If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = EQU_3
                                If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = EQU_5
                                If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = EQU_7
                            End If

                            If a1 >= 4 Then
                                Gam_FF = CSI2(3)

                                If Tipo_Sovra = Tipo_Forza(1) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(4) And Denom1 >= 0 Then Gam_FF = Csi2_Sovra


                                If Tipo_Sovra = Tipo_Forza(1) And Denom1 < 0 Then Gam_FF = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) And Denom1 < 0 Then Gam_FF = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) And Denom1 < 0 Then Gam_FF = 0
                                If Tipo_Sovra = Tipo_Forza(4) And Denom1 < 0 Then Gam_FF = Csi2_Sovra
                            End If

                            If a1 < 4 Then
                                K = Sovra * Gam_FF * Ltratto
                            End If
                            If a1 = 4 Or a1 = 6 Then
                                K = Sovra * Gam_FF * Ltratto * (1 - Kv)
                            End If
                            If a1 = 5 Or a1 = 7 Then
                                K = Sovra * Gam_FF * Ltratto * (1 + Kv)
                            End If
                            Q_Conci(i1, j1, Ic, a1) = Sovra * Gam_FF * Ltratto
                            Qdelta = K
                        End If
Fine_sovra1:
                        ' Slices inside X(1,1) to X(1,2), give or take Tolleranza, take their
                        ' width share of the vertical total instead. Example: total 600, Dx_c 3
                        ' and width 0.5 give 100. Ltratto equals the slice width at this point in
                        ' both paths.
                        If XCONCI(i1, j1, Ic - 1) >= X(1, 1) - Tolleranza And XCONCI(i1, j1, Ic) <= X(1, 2) + Tolleranza Then Qdelta = (Forza_Verticale_P / Dx_c) * Ltratto

                        ' QValle applies to slices whose right edge is at or left of
                        ' X(1,1)+Tolleranza and replaces Qdelta. For combinations 1 to 3, a
                        ' negative QValle uses even-numbered factors and a positive one
                        ' odd-numbered. A QValle whose Tipo_QValle matches no Tipo_Forza entry
                        ' keeps the default assigned first.
                        If QValle <> 0 And XCONCI(i1, j1, Ic) <= X(1, 1) + Tolleranza Then
                            If a1 = 1 Then
                                Gam_FF = A1_5
                                If QValle < 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = A1_2
                                    If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = A1_4
                                    If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = A1_6
                                    If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = A1_8
                                End If
                                If QValle > 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = A1_1
                                    If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = A1_3
                                    If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = A1_5
                                    If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = A1_7
                                End If
                            End If
                            If a1 = 2 Then
                                Gam_FF = A2_5
                                If QValle < 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = A2_2
                                    If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = A2_4
                                    If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = A2_6
                                    If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = A2_8
                                End If
                                If QValle > 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = A2_1
                                    If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = A2_3
                                    If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = A2_5
                                    If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = A2_7
                                End If
                            End If
                            If a1 = 3 Then
                                Gam_FF = EQU_5
                                If QValle < 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = EQU_2
                                    If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = EQU_4
                                    If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = EQU_6
                                    If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = EQU_8
                                End If
                                If QValle > 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = EQU_1
                                    If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = EQU_3
                                    If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = EQU_5
                                    If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = EQU_7
                                End If
                            End If
                            ' For combinations 4 to 7 Csi2_QValle applies, except a positive
                            ' QValle of type Tipo_Forza(3), which gets 0.
                            If a1 > 3 Then
                                Gam_FF = CSI2(3)
                                If QValle < 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = Csi2_QValle
                                End If
                                If QValle > 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = 0
                                    If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = Csi2_QValle
                                End If
                            End If
                            Ltratto = XCONCI(i1, j1, Ic) - XCONCI(i1, j1, Ic - 1)
                            Qdelta = QValle * Gam_FF * Ltratto
                            ' Q_Conci keeps the value before seismic scaling. A positive QValle is
                            ' then multiplied by 1−Kv in combinations 4 and 6 and by 1+Kv in 5 and
                            ' 7, and a negative one the other way round.
                            Q_Conci(i1, j1, Ic, a1) = Qdelta
                            If a1 = 4 Or a1 = 6 Then
                                If QValle > 0 Then Qdelta = Qdelta * (1 - Kv)
                                If QValle < 0 Then Qdelta = Qdelta * (1 + Kv)
                            End If
                            If a1 = 5 Or a1 = 7 Then
                                If QValle > 0 Then Qdelta = Qdelta * (1 + Kv)
                                If QValle < 0 Then Qdelta = Qdelta * (1 - Kv)
                            End If
                        End If

                        ' Slice force = (W + Q − width·tan(a)/Coeff·(c − SigmaH·tanφ)) / DxP. Its
                        ' product with sin(a) goes into the driving sum, so slices whose base
                        ' slopes the other way lower Sommaf.
                        SommaF_Concio = SommaFymP + Qdelta
                        '  
                        SommaF_Concio = SommaF_Concio - Ltratto * Math.Tan(ang_Conci) / Coeff * (c_D1 - SigmaH * Math.Tan(D_D1 * Math.PI / 180))
                        SommaF_Concio = SommaF_Concio / DxP
                        Sommaf = Sommaf + SommaF_Concio * Math.Sin(ang_Conci)
                        ' Seismic horizontal term for combinations 4 to 7. Dividing by the same
                        ' 1∓Kv used on the weights recovers the load before vertical scaling, and
                        ' Kp then multiplies it. Example: weight 100 with Kv 0.1 in combination 5
                        ' gives SommaFymP 110, which divided by 1.1 is 100, so 100·Kp is added.
                        If a1 = 4 Or a1 = 6 Then
                            K = SommaFymP + Qdelta
                            K = K / (1 - Kv)
                            Sommaf = Sommaf + K * Kp
                        End If
                        If a1 = 5 Or a1 = 7 Then
                            K = SommaFymP + Qdelta
                            K = K / (1 + Kv)
                            Sommaf = Sommaf + K * Kp
                        End If
                        ' Resisting term = ((N − SigmaH·Ds_ls)·tanφ + c·Ds_ls)·cos(a). Example: N
                        ' 50, SigmaH 5, Ds_ls 1.064, φ 30, c 2 and a 20 give (50−5.32)·0.5774 =
                        ' 25.80, plus 2.128 = 27.93, times 0.9397 ≈ 26.24.
                        Sommafps = Sommafps + ((SommaF_Concio - SigmaH * Ds_ls) * Math.Tan(D_D1 * Math.PI / 180) + c_D1 * Ds_ls) * Math.Cos(ang_Conci)
                    Next

                    ' A QValle load spread from XA_Centro to x 0 adds a driving term only when
                    ' XA_Centro lies left of 0 by more than Tolleranza. It adds only in
                    ' combinations 4 to 7; for 1 to 3 Msv stays 0, so the factor chosen below has
                    ' no effect on the result.
                    If QValle = 0 Then GoTo 41

                    If XA_Centro(i1, j1) >= 0 - Tolleranza Then GoTo 41


                    If a1 = 1 Then
                        Gam_FF = A1_5

                        If QValle < 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = A1_2
                            If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = A1_4
                            If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = A1_6
                            If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = A1_8
                        End If
                        If QValle > 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = A1_1
                            If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = A1_3
                            If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = A1_5
                            If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = A1_7
                        End If

                    End If
                    If a1 = 2 Then
                        Gam_FF = A2_5


                        If QValle < 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = A2_2
                            If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = A2_4
                            If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = A2_6
                            If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = A2_8
                        End If
                        If QValle > 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = A2_1
                            If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = A2_3
                            If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = A2_5
                            If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = A2_7
                        End If
                    End If

                    If a1 = 3 Then
                        Gam_FF = EQU_5
                        If QValle < 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = EQU_2
                            If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = EQU_4
                            If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = EQU_6
                            If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = EQU_8
                        End If
                        If QValle > 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = EQU_1
                            If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = EQU_3
                            If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = EQU_5
                            If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = EQU_7
                        End If
                    End If
                    If a1 > 3 Then
                        Gam_FF = CSI2(3)

                        If QValle < 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = Csi2_QValle
                        End If
                        If QValle > 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then Gam_FF = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(2) Then Gam_FF = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(3) Then Gam_FF = 0
                            If Tipo_QValle = Tipo_Forza(4) Then Gam_FF = Csi2_QValle
                        End If

                    End If
                    '  
                    If Gam_FF = 0 Then GoTo 41

                    ' The term is |QValle·Gam_FF·distance·Kp|. Example: XA_Centro −4, QValle 10,
                    ' Gam_FF 1 and Kp 0.1 give K 40 and Msv 4.
                    Ltratto = Math.Abs(0 - XA_Centro(i1, j1))
                    K = QValle * Gam_FF * Ltratto
                    Dim Msv As Single
                    Msv = 0
                    If a1 > 3 Then Msv = Math.Abs(K * Kp)
                    Sommaf = Sommaf + Msv
41:                 ' 
                    ' Horizontal forces: only the magnitude enters, and the sign decides the sum.
                    ' A non-negative FX uses odd-numbered factors and adds |FX|·Gam_FF to the
                    ' resisting sum. A negative FX uses even-numbered ones and adds to the driving
                    ' sum.
                    If Num_FX > 0 Then
                        For nvert = 1 To Num_FX
                            If FX(nvert) >= 0 Then
                                If a1 = 1 Then
                                    Gam_FF = A1_5
                                    If Tipo_FX(nvert) = Tipo_Forza(1) Then Gam_FF = A1_1
                                    If Tipo_FX(nvert) = Tipo_Forza(2) Then Gam_FF = A1_3
                                    If Tipo_FX(nvert) = Tipo_Forza(3) Then Gam_FF = A1_5
                                    If Tipo_FX(nvert) = Tipo_Forza(4) Then Gam_FF = A1_7
                                End If
                                '
                                If a1 = 2 Then
                                    Gam_FF = A2_5
                                    If Tipo_FX(nvert) = Tipo_Forza(1) Then Gam_FF = A2_1
                                    If Tipo_FX(nvert) = Tipo_Forza(2) Then Gam_FF = A2_3
                                    If Tipo_FX(nvert) = Tipo_Forza(3) Then Gam_FF = A2_5
                                    If Tipo_FX(nvert) = Tipo_Forza(4) Then Gam_FF = A2_7
                                End If
                                '
                                If a1 = 3 Then
                                    Gam_FF = EQU_5
                                    If Tipo_FX(nvert) = Tipo_Forza(1) Then Gam_FF = EQU_1
                                    If Tipo_FX(nvert) = Tipo_Forza(2) Then Gam_FF = EQU_3
                                    If Tipo_FX(nvert) = Tipo_Forza(3) Then Gam_FF = EQU_5
                                    If Tipo_FX(nvert) = Tipo_Forza(4) Then Gam_FF = EQU_7
                                End If
                                '
                                If a1 > 3 Then
                                    ' For combinations 4 to 7 each force uses its own Csi2_FX
                                    ' entry, zeroed only for a non-negative force of type
                                    ' Tipo_Forza(3).
                                    Gam_FF = Csi2_FX(nvert)
                                    If Tipo_FX(nvert) = Tipo_Forza(3) Then Gam_FF = 0
                                End If
                                '
                                Sommafps = Sommafps + Math.Abs(FX(nvert)) * Gam_FF
                            Else
                                If a1 = 1 Then
                                    Gam_FF = A1_6
                                    If Tipo_FX(nvert) = Tipo_Forza(1) Then Gam_FF = A1_2
                                    If Tipo_FX(nvert) = Tipo_Forza(2) Then Gam_FF = A1_4
                                    If Tipo_FX(nvert) = Tipo_Forza(3) Then Gam_FF = A1_6
                                    If Tipo_FX(nvert) = Tipo_Forza(4) Then Gam_FF = A1_8
                                End If
                                '
                                If a1 = 2 Then
                                    Gam_FF = A2_6
                                    If Tipo_FX(nvert) = Tipo_Forza(1) Then Gam_FF = A2_2
                                    If Tipo_FX(nvert) = Tipo_Forza(2) Then Gam_FF = A2_4
                                    If Tipo_FX(nvert) = Tipo_Forza(3) Then Gam_FF = A2_6
                                    If Tipo_FX(nvert) = Tipo_Forza(4) Then Gam_FF = A2_8
                                End If
                                '
                                If a1 = 3 Then
                                    Gam_FF = EQU_6
                                    If Tipo_FX(nvert) = Tipo_Forza(1) Then Gam_FF = EQU_2
                                    If Tipo_FX(nvert) = Tipo_Forza(2) Then Gam_FF = EQU_4
                                    If Tipo_FX(nvert) = Tipo_Forza(3) Then Gam_FF = EQU_6
                                    If Tipo_FX(nvert) = Tipo_Forza(4) Then Gam_FF = EQU_8
                                End If
                                If a1 > 3 Then
                                    Gam_FF = Csi2_FX(nvert)
                                End If
                                '

                                Sommaf = Sommaf + Math.Abs(FX(nvert)) * Gam_FF

                            End If

                        Next nvert
                    End If
                    ' --------------------------------------------
                    If i_micro = 1 Then
                        ' stato limite ultimo per micro:
                        If a1 = 1 Then qd = Rlat_Pali(1)
                        ' Together with the test just before it, picks the divisor qd from
                        ' Rlat_Pali by combination: entry 1 for combinations 1, 4 and 5, entry 2
                        ' for 2 and 3, and entry 3 for 6 and 7.
                        If a1 = 2 Or a1 = 3 Then qd = Rlat_Pali(2)
                        If a1 = 4 Or a1 = 5 Then qd = Rlat_Pali(1)
                        If a1 = 6 Or a1 = 7 Then qd = Rlat_Pali(3)
                        ' 
                        qe = Rk_Taglio_Palo_Valle / qd
                        ' Example: Rk_Taglio_Palo_Valle 200, qd 1.3, iv_Micro 1 and im_Micro 0.5
                        ' give 153.85·(1+2) ≈ 461.5, added to the resisting sum.
                        qe = qe * (1 / iv_Micro + (1 / im_Micro))
                        Sommafps = Sommafps + qe
                    End If

                    If i_tiranti = 1 Then
                        Dim sin_i_tir As Single, cos_i_tir As Single
                        sin_i_tir = 0
                        cos_i_tir = 0
                        sin_i_tir = Math.Sin(alpha_Tir * Math.PI / 180)
                        cos_i_tir = Math.Cos(alpha_Tir * Math.PI / 180)

                        ' Ncol comes from row 1 of R_Tiranti when TIPOLOGIA_TIRANTE equals
                        ' Tipologie_Tiranti(1), and from row 2 otherwise. Only the cosine of
                        ' alpha_Tir is used afterwards.
                        If TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1) Then
                            Ncol = R_Tiranti(1, 1)
                        Else
                            Ncol = R_Tiranti(2, 1)
                        End If
                        ' Example: Rk_Tirante 300, Ncol 1.2, int_Tir 2 and alpha_Tir 20 give 250,
                        ' then 125, then 125·0.9397 ≈ 117.5. This value is the same in every
                        ' combination and every pass.
                        qs_ls = Rk_Tirante / Ncol
                        qs_ls = qs_ls / int_Tir
                        qs_ls = qs_ls * cos_i_tir
                        Sommafps = Sommafps + qs_ls
                    End If


                    ' The ratio is stored on every pass, so after the loop ends FS_Janbu holds the
                    ' value of the last pass.
                    FS_Janbu(i1, j1, a1) = Sommafps / Sommaf

                    ' Past NMax_Iterazioni passes a message box is shown and control leaves all
                    ' three loops at once. The centres and combinations not yet reached get no new
                    ' values in this call, while the minimum search still runs.
                    If N_Iterazione > NMax_Iterazioni Then
                        MsgBox("Metodo di JANBU - Il processo iterativo di ricerca del fattore di sicurezza non converge! Tale metodo non risulta applicabile")
                        GoTo 44
                    End If


                    ' Example: Coeff 1 and ratio 1.32 with tolerance 0.01 lead to a rerun with
                    ' 1.32. A ratio of 1.35 reruns again, and 1.352 differs by 0.002, so it is
                    ' accepted.
                    If System.Math.Abs(FS_Janbu(i1, j1, a1) - Coeff) > Fs_gstab_toll Then
                        Coeff = FS_Janbu(i1, j1, a1)
                        GoTo 122
                    End If

                    ' Fs_tmp_Janbu keeps the trial value used in the last pass, which lies within
                    ' tolerance of FS_Janbu. FSTAB_Janbu and FSCIV_Janbu keep that pass's
                    ' resisting and driving sums.
                    Fs_tmp_Janbu(i1, j1, a1) = Coeff
                    FSTAB_Janbu(i1, j1, a1) = Sommafps
                    FSCIV_Janbu(i1, j1, a1) = Sommaf
111:            Next
            Next
        Next
44:

        ' The minimum starts at 1,000,000. The strict comparison keeps the first centre found on
        ' ties, in order of i1 then j1. With no valid centre the minimum stays 1,000,000 and the
        ' index arrays are not written.
        For Each a1 In combinazioni_da_controllare
            FsMin_Janbu(a1) = 1000000
            For i1 = 0 To Nro_Centri_X - 1
                For j1 = 0 To Nro_Centri_Y - 1
                    If Centro_Valido(i1, j1) = False Then GoTo 555
                    If FS_Janbu(i1, j1, a1) < FsMin_Janbu(a1) Then
                        i_c_min_janbu(a1) = i1
                        j_c_min_janbu(a1) = j1
                        FsMin_Janbu(a1) = FS_Janbu(i1, j1, a1)
                    End If
555:            Next
            Next
        Next
        ' This routine only ever sets Tutte_Verifiche_GStab_OK to False; it never sets it back to
        ' True.
        For Each a1 In combinazioni_da_controllare
            If FsMin_Janbu(a1) < Fs_Gstab Then Tutte_Verifiche_GStab_OK = False
        Next

    End Sub
End Module
