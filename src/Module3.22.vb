' Computes a Fellenius-style safety factor for every valid trial circle centre under each selected
' load combination, as the ratio of a resisting moment to an overturning moment about that centre,
' and then keeps the smallest factor for each combination. All geometry, weights, loads and
' partial coefficients are read from module-level arrays and scalars, and all results go back into
' module-level arrays (FS_Fellenius, MSTAB_Fellenius, MRIB_Fellenius, FsMin_Fellenius and the
' indices of the minimum centre). For each centre the overturning pass must run before the
' resisting pass, because it stores factored loads in Q_Conci, P_Muro, Q1_Muro and Q2_Muro, and
' the resisting pass reads them back. The final check can only clear Tutte_Verifiche_GStab_OK, so
' the caller has to set that flag beforehand.
Option Strict Off
Option Explicit On

Partial Module Module3

    ''' <summary>
    ''' Takes no arguments and returns nothing, because every input and output is shared module
    ''' state. Combinations are handled one at a time and, within each, every centre flagged by
    ''' Centro_Valido. Centres not flagged keep whatever FS_Fellenius value they already held and
    ''' are skipped by the minimum search at the end.
    ''' </summary>
    Sub Calcola_FS_FELLENIUS()
        '==================================
        'CALCOLO FS CON METODO DI FELLENIUS
        '==================================
        Dim X0 As Single, Y0 As Single
        ' i and j are reused as slice, strip, material, area and load counters in turn. Each loop
        ' reassigns them, so no value carries from one block to the next.
        Dim i As Integer, j As Integer

        ' csi1 holds the partial coefficient of the load being processed and is reassigned before
        ' every use; csi2_Mat plays the same role for wall materials. Each selection block starts
        ' by giving them a default, so a type matching none of Tipo_Forza(1..4) still gets a
        ' defined coefficient.
        Dim csi1 As Single, csi2_Mat As Single
        Dim U_W As Single
        ' ISTAB is the combination number taken from Lista_Comb, always 1 to 7 here. Although
        ' named like slice and strip counters, i_conci and j_tratti run over the Nro_Centri_X by
        ' Nro_Centri_Y grid of trial centres.
        Dim ISTAB As Integer, i_conci As Integer, j_tratti As Integer

        ' PHI is kept in degrees and only converted to radians where its tangent is taken; Coeff
        ' is the cohesion paired with it for the current slice base.
        Dim PHI As Single, Coeff As Single, Ntratto As Integer
        Dim Nstrato As Integer
        Dim WTSTAB As Single
        Dim WSTAB As Single
        ' QSTAB is the moment of the unfactored surcharge about the centre. It is used only for
        ' its sign, which picks the coefficient.
        Dim QSTAB As Single, T1 As Single, T2 As Single, A_Tratto As Single
        ' AALFA is the inclination, in radians, of the slice base, and S is the length of that
        ' base along its slope.
        Dim AALFA As Single, S As Single
        Dim WS As Single, WT As Single
        Dim WQ As Single
        Dim PASSO As Single
        Dim PCF As Single
        ' Mstab and Ribalt accumulate the resisting and overturning moments for one centre and one
        ' combination. Ribalt is reset at the start of each centre and Mstab at the start of the
        ' resisting pass.
        Dim Mstab As Single, Ribalt As Single
        Dim Kh_Comb As Single, Kv_Comb As Single
        ' Q_Conci_Dis is a scratch value reused for distributed loads, first while summing FEQUIL
        ' and then for the valley surcharge left of the origin.
        Dim Q_Conci_Dis As Single
        ' FEQUIL is the total vertical load that the resisting pass spreads evenly over the slices
        ' lying under the foundation.
        Dim FEQUIL As Single
        Dim VxStrato As Single, VyStrato As Single
        ' PSIS is the inclination of the seismic resultant, in radians, and is zero for the static
        ' combinations. TPILA and TSTAB are the base normal force and the resisting moment of a
        ' single slice.
        Dim PSIS As Single, TPILA As Single, TSTAB As Single, Rlat As Single
        ' Holds the combination numbers to verify. It is read by the main loop, by the minimum
        ' search and by the final check, so all three cover the same set.
        Dim Lista_Comb As New Collection

        ' The seismic coefficients are copied once and used unchanged for every combination; only
        ' the sign applied to Kv_Comb differs between the seismic pairs.
        Kh_Comb = kH_GSTAB
        Kv_Comb = kV_GSTAB

        ' Unless all combinations are requested, only three are checked, chosen by the Normativa
        ' string: 2, 6 and 7 for "NTC08", and 2, 4 and 5 for "NTC18". Any other string leaves the
        ' list empty, so nothing is computed and the verification flag is not touched.
        If Not Vedi_TUTTE_Comb_GSTAB Then
            If Normativa = "NTC08" Then
                Lista_Comb.Add(2)
                Lista_Comb.Add(6)
                Lista_Comb.Add(7)
            End If
            If Normativa = "NTC18" Then
                Lista_Comb.Add(2)
                Lista_Comb.Add(4)
                Lista_Comb.Add(5)
            End If
        Else
            '*********************************************
            'VERIFICO TUTTE LE COMBINAZIONI DI MODELLO GSTAB
            '**********************************************
            Lista_Comb.Add(1)
            ' With every combination requested, numbers 1 to 7 are all added in order, so the
            ' minimum search and the final check cover all seven.
            Lista_Comb.Add(2)
            Lista_Comb.Add(3)
            Lista_Comb.Add(4)
            Lista_Comb.Add(5)
            Lista_Comb.Add(6)
            Lista_Comb.Add(7)
        End If

        ' Numbers 1 to 3 are static. Numbers 4 and 6 reduce vertical actions by (1 − Kv_Comb), and
        ' 5 and 7 increase them by (1 + Kv_Comb). Both seismic groups add a horizontal action
        ' Kh_Comb times the weight. This three-way grouping is repeated for every load below. The
        ' element is converted to Integer implicitly, which Option Strict Off allows.
        For Each ISTAB In Lista_Comb
            'INCLINAZIONE DELLA RISULTANTE SISMICA
            If ISTAB < 4 Then PSIS = 0
            ' For example, Kh_Comb = 0.1 and Kv_Comb = 0.05 give atan(0.1 / 0.95) ≈ 0.1049 rad for
            ' combinations 4 and 6. With the same coefficients, combinations 5 and 7 give atan(0.1
            ' / 1.05) ≈ 0.0949 rad.
            If ISTAB = 4 Or ISTAB = 6 Then PSIS = Math.Atan(Kh_Comb / (1 - Kv_Comb))
            If ISTAB = 5 Or ISTAB = 7 Then PSIS = Math.Atan(Kh_Comb / (1 + Kv_Comb))

            ' Every grid position is visited, but only those with Centro_Valido set are computed.
            For i_conci = 0 To Nro_Centri_X - 1
                For j_tratti = 0 To Nro_Centri_Y - 1
                    If Centro_Valido(i_conci, j_tratti) Then

                        ' Must be cleared for each centre, because every block below adds into
                        ' Ribalt rather than assigning it.
                        Ribalt = 0

                        '*******************************************
                        'CALCOLO PESI DEI TRATTI DEI CONCI
                        '*******************************************
                        For i = 1 To NCONCI(i_conci, j_tratti)
                            ' Each slice i is split into Ntratti_Concio strips. Each strip's
                            ' weight acts at its own centroid (XG_Tratto, YG_Tratto), so layered
                            ' slices are handled strip by strip.
                            For j = 1 To Ntratti_Concio(i_conci, j_tratti, i)

                                ' X0 is positive for a strip to the right of the centre; Y0 is
                                ' positive for a strip below it, since the subtraction is centre
                                ' minus point in y.
                                X0 = XG_Tratto(i_conci, j_tratti, i, j) - X_Centro(i_conci, j_tratti)
                                Y0 = Y_Centro(i_conci, j_tratti) - YG_Tratto(i_conci, j_tratti, i, j)
                                '-----------------------------------------------
                                '                               PESI
                                '-----------------------------------------------
                                'PRIMA CONDIZIONE (STATICA)
                                If ISTAB < 4 Then
                                    ' Static combinations use the strip weight with no partial
                                    ' coefficient and no horizontal action.
                                    WT = Peso_Tratto(i_conci, j_tratti, i, j)
                                    WS = 0
                                End If
                                'SECONDA CONDIZIONE (COMBINAT. SISMICA1)
                                If ISTAB = 4 Or ISTAB = 6 Then
                                    ' For example, a weight of 50 with Kh_Comb = 0.1 and Kv_Comb =
                                    ' 0.05 gives WT = 47.5 and WS = 5. Combinations 5 and 7 would
                                    ' give WT = 52.5 instead.
                                    WT = Peso_Tratto(i_conci, j_tratti, i, j) * (1 - Kv_Comb)
                                    WS = Peso_Tratto(i_conci, j_tratti, i, j) * Kh_Comb
                                End If
                                'TERZA CONDIZIONE (COMBINAT. SISMICA2)
                                If ISTAB = 5 Or ISTAB = 7 Then
                                    WT = Peso_Tratto(i_conci, j_tratti, i, j) * (1 + Kv_Comb)
                                    WS = Peso_Tratto(i_conci, j_tratti, i, j) * Kh_Comb
                                End If
                                ' Contributions are summed with their sign. A strip left of the
                                ' centre has a negative X0 and therefore lowers Ribalt instead of
                                ' being set aside.
                                Ribalt = Ribalt + WT * X0
                                Ribalt = Ribalt + WS * Y0
                            Next j
                        Next i

                        '*******************************************
                        'SOVRACCARICO ACCIDENTALE A MONTE
                        '*******************************************
                        If Sovra = 0 Then GoTo 86
                        ' Reached only when Sovra is non-zero, since a zero Sovra jumps straight
                        ' to the wall weights. The slice edges XCONCI run from index 0 to NCONCI,
                        ' so slice j spans XCONCI(j − 1) to XCONCI(j).
                        Ntratto = NCONCI(i_conci, j_tratti)
                        For j = 1 To Ntratto
                            ' Only slices whose left edge lies at or beyond x2_Segm(N_Segmenti) −
                            ' Tolleranza carry the surcharge. The resisting pass applies the same
                            ' test before reading Q_Conci, so the two passes agree on which slices
                            ' are loaded.
                            If XCONCI(i_conci, j_tratti, j - 1) >= x2_Segm(N_Segmenti) - Tolleranza Then
                                '*******************************************
                                A_Tratto = XCONCI(i_conci, j_tratti, j) - XCONCI(i_conci, j_tratti, j - 1)
                                ' Arms are measured at the slice midpoint. The vertical arm uses
                                ' the mean of the Y2CONCI values at the two slice edges.
                                X0 = (XCONCI(i_conci, j_tratti, j) + XCONCI(i_conci, j_tratti, j - 1)) / 2 - X_Centro(i_conci, j_tratti)
                                Y0 = Y_Centro(i_conci, j_tratti) - (Y2CONCI(i_conci, j_tratti, j) + Y2CONCI(i_conci, j_tratti, j - 1)) / 2
                                ' This unfactored load is only needed for the sign of QSTAB; WQ is
                                ' recomputed with its coefficient below.
                                WQ = Sovra * A_Tratto
                                QSTAB = WQ * X0

                                ' Every selection block follows this pattern. A non-negative
                                ' moment picks the even-suffixed coefficient of the matching type
                                ' (2, 4, 6 or 8), and a negative moment picks the odd one (1, 3, 5
                                ' or 7). For example, Tipo_Sovra = Tipo_Forza(2) with QSTAB = −3
                                ' gives A1_3. A type matching none of the four keeps the default
                                ' A1_6 whatever the sign.
                                If ISTAB = 1 Then
                                    csi1 = A1_6
                                    If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = A1_2
                                    If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = A1_4
                                    If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = A1_6
                                    If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = A1_8
                                    If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = A1_1
                                    If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = A1_3
                                    If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = A1_5
                                    If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = A1_7
                                End If
                                ' Same sign-and-type choice as above, drawn from the A2_
                                ' coefficients, with A2_6 as the fallback.
                                If ISTAB = 2 Then
                                    csi1 = A2_6
                                    If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = A2_2
                                    If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = A2_4
                                    If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = A2_6
                                    If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = A2_8
                                    If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = A2_1
                                    If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = A2_3
                                    If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = A2_5
                                    If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = A2_7
                                End If
                                ' Same choice again from the EQU_ coefficients, with EQU_6 as the
                                ' fallback.
                                If ISTAB = 3 Then
                                    csi1 = EQU_6
                                    If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = EQU_2
                                    If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = EQU_4
                                    If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = EQU_6
                                    If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = EQU_8
                                    If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = EQU_1
                                    If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = EQU_3
                                    If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = EQU_5
                                    If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = EQU_7
                                End If
                                ' Seismic combinations use Csi2_Sovra for every matched type and
                                ' sign, except Tipo_Forza(3) with a negative moment, which gets 0.
                                ' That case removes the surcharge from both WQ and WS. CSI2(3) is
                                ' kept only when the type matches none of the four.
                                If ISTAB >= 4 Then
                                    csi1 = CSI2(3)
                                    If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                    If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                    If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                    If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                    If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = Csi2_Sovra
                                    If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = Csi2_Sovra
                                    If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = 0
                                    If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = Csi2_Sovra
                                End If
                                '-----------------------------------------------
                                '                             PESI
                                '------------------------------------------------
                                'PRIMA CONDIZIONE (STATICA)
                                If ISTAB < 4 Then
                                    ' WQ is replaced here by the factored value; the unfactored
                                    ' value computed above has served its purpose.
                                    WQ = Sovra * csi1 * A_Tratto
                                    WS = 0
                                End If
                                'SECONDA CONDIZIONE (COMBINAT. SISMICA1)
                                If ISTAB = 4 Or ISTAB = 6 Then
                                    WQ = Sovra * csi1 * A_Tratto * (1 - Kv_Comb)
                                    WS = Sovra * csi1 * A_Tratto * Kh_Comb
                                End If
                                'TERZA CONDIZIONE (COMBINAT. SISMICA2)
                                If ISTAB = 5 Or ISTAB = 7 Then
                                    WQ = Sovra * csi1 * A_Tratto * (1 + Kv_Comb)
                                    WS = Sovra * csi1 * A_Tratto * Kh_Comb
                                End If
                                ' Stores the factored load of slice j for this combination without
                                ' the seismic scaling. The resisting pass reads it back and
                                ' applies (1 ± Kv_Comb) itself, so the value must be stored
                                ' unscaled.
                                Q_Conci(i_conci, j_tratti, j, ISTAB) = Sovra * csi1 * A_Tratto
                                ' Both the vertical and the horizontal surcharge components add to
                                ' the overturning moment with their signs, as the strip weights
                                ' do.
                                Ribalt = Ribalt + WQ * X0
                                Ribalt = Ribalt + WS * Y0
                            End If
                        Next j

86:
                        '**********************
                        '          PESI MURO
                        '**********************
                        For j = 1 To Nummat
                            'PESI MATERIALE COMPONENTE MURO DI SOSTEGNO
                            X0 = Xg_mat(j) - X_Centro(i_conci, j_tratti)
                            ' Each material's weight acts at its centroid (Xg_mat, Yg_mat), and
                            ' the arms use the same sign convention as the strips.
                            Y0 = Y_Centro(i_conci, j_tratti) - Yg_mat(j)
                            ' WTSTAB is first the unfactored weight, used only to get the sign of
                            ' PCF. It is overwritten with the factored value further down.
                            WTSTAB = Peso_mat(j)
                            PCF = WTSTAB * X0
                            ' The selection matches the surcharge case, except that the fallback
                            ' for an unmatched Tipo_Mat is A1_2 instead of A1_6.
                            If ISTAB = 1 Then
                                csi2_Mat = A1_2
                                If Tipo_Mat(j) = Tipo_Forza(1) And PCF >= 0 Then csi2_Mat = A1_2
                                If Tipo_Mat(j) = Tipo_Forza(2) And PCF >= 0 Then csi2_Mat = A1_4
                                If Tipo_Mat(j) = Tipo_Forza(3) And PCF >= 0 Then csi2_Mat = A1_6
                                If Tipo_Mat(j) = Tipo_Forza(4) And PCF >= 0 Then csi2_Mat = A1_8
                                If Tipo_Mat(j) = Tipo_Forza(1) And PCF < 0 Then csi2_Mat = A1_1
                                If Tipo_Mat(j) = Tipo_Forza(2) And PCF < 0 Then csi2_Mat = A1_3
                                If Tipo_Mat(j) = Tipo_Forza(3) And PCF < 0 Then csi2_Mat = A1_5
                                If Tipo_Mat(j) = Tipo_Forza(4) And PCF < 0 Then csi2_Mat = A1_7
                            End If
                            ' Same selection drawn from the A2_ coefficients, with A2_2 as the
                            ' fallback.
                            If ISTAB = 2 Then
                                csi2_Mat = A2_2
                                If Tipo_Mat(j) = Tipo_Forza(1) And PCF >= 0 Then csi2_Mat = A2_2
                                If Tipo_Mat(j) = Tipo_Forza(2) And PCF >= 0 Then csi2_Mat = A2_4
                                If Tipo_Mat(j) = Tipo_Forza(3) And PCF >= 0 Then csi2_Mat = A2_6
                                If Tipo_Mat(j) = Tipo_Forza(4) And PCF >= 0 Then csi2_Mat = A2_8
                                If Tipo_Mat(j) = Tipo_Forza(1) And PCF < 0 Then csi2_Mat = A2_1
                                If Tipo_Mat(j) = Tipo_Forza(2) And PCF < 0 Then csi2_Mat = A2_3
                                If Tipo_Mat(j) = Tipo_Forza(3) And PCF < 0 Then csi2_Mat = A2_5
                                If Tipo_Mat(j) = Tipo_Forza(4) And PCF < 0 Then csi2_Mat = A2_7
                            End If
                            ' Same selection drawn from the EQU_ coefficients, with EQU_2 as the
                            ' fallback.
                            If ISTAB = 3 Then
                                csi2_Mat = EQU_2
                                If Tipo_Mat(j) = Tipo_Forza(1) And PCF >= 0 Then csi2_Mat = EQU_2
                                If Tipo_Mat(j) = Tipo_Forza(2) And PCF >= 0 Then csi2_Mat = EQU_4
                                If Tipo_Mat(j) = Tipo_Forza(3) And PCF >= 0 Then csi2_Mat = EQU_6
                                If Tipo_Mat(j) = Tipo_Forza(4) And PCF >= 0 Then csi2_Mat = EQU_8
                                If Tipo_Mat(j) = Tipo_Forza(1) And PCF < 0 Then csi2_Mat = EQU_1
                                If Tipo_Mat(j) = Tipo_Forza(2) And PCF < 0 Then csi2_Mat = EQU_3
                                If Tipo_Mat(j) = Tipo_Forza(3) And PCF < 0 Then csi2_Mat = EQU_5
                                If Tipo_Mat(j) = Tipo_Forza(4) And PCF < 0 Then csi2_Mat = EQU_7
                            End If
                            ' Seismic combinations take CSI2(1) to CSI2(4) according to the
                            ' material type whatever the sign. The one exception is Tipo_Forza(3)
                            ' with a negative moment, which gets 0 and so drops out of both
                            ' components.
                            If ISTAB >= 4 Then
                                csi2_Mat = CSI2(1)
                                If Tipo_Mat(j) = Tipo_Forza(1) And PCF >= 0 Then csi2_Mat = CSI2(1)
                                If Tipo_Mat(j) = Tipo_Forza(2) And PCF >= 0 Then csi2_Mat = CSI2(2)
                                If Tipo_Mat(j) = Tipo_Forza(3) And PCF >= 0 Then csi2_Mat = CSI2(3)
                                If Tipo_Mat(j) = Tipo_Forza(4) And PCF >= 0 Then csi2_Mat = CSI2(4)
                                If Tipo_Mat(j) = Tipo_Forza(1) And PCF < 0 Then csi2_Mat = CSI2(1)
                                If Tipo_Mat(j) = Tipo_Forza(2) And PCF < 0 Then csi2_Mat = CSI2(2)
                                If Tipo_Mat(j) = Tipo_Forza(3) And PCF < 0 Then csi2_Mat = 0
                                If Tipo_Mat(j) = Tipo_Forza(4) And PCF < 0 Then csi2_Mat = CSI2(4)
                            End If
                            'PRIMA CONDIZIONE (STATICA)
                            If ISTAB < 4 Then
                                ' For example, Peso_mat = 200 with a coefficient of 1.3 gives
                                ' WTSTAB = 260 and no horizontal part in the static case.
                                WTSTAB = Peso_mat(j) * csi2_Mat
                                WSTAB = 0
                            End If
                            'SECONDA CONDIZIONE (COMBINAT. SISMICA1)
                            If ISTAB = 4 Or ISTAB = 6 Then
                                WTSTAB = Peso_mat(j) * csi2_Mat * (1 - Kv_Comb)
                                WSTAB = Peso_mat(j) * csi2_Mat * Kh_Comb
                            End If
                            'TERZA CONDIZIONE (COMBINAT. SISMICA2)
                            If ISTAB = 5 Or ISTAB = 7 Then
                                WTSTAB = Peso_mat(j) * csi2_Mat * (1 + Kv_Comb)
                                WSTAB = Peso_mat(j) * csi2_Mat * Kh_Comb
                            End If
                            ' The factored, unscaled weight is kept per centre, material and
                            ' combination. The foundation-load sum below reads it, so this loop
                            ' has to run first.
                            P_Muro(i_conci, j_tratti, j, ISTAB) = Peso_mat(j) * csi2_Mat
                            Ribalt = Ribalt + WTSTAB * X0
                            Ribalt = Ribalt + WSTAB * Y0
                        Next j

                        '**********************
                        'PESI PARZ. IN TERRENO
                        '**********************
                        For j = 1 To Num_Aree_Terreno
                            ' Soil areas get no partial coefficient; only the seismic scaling
                            ' changes their weight.
                            X0 = Xg_massa_Terreno(j) - X_Centro(i_conci, j_tratti)
                            Y0 = Y_Centro(i_conci, j_tratti) - Yg_Massa_Terreno(j)
                            'PRIMA CONDIZIONE (STATICA)
                            If ISTAB < 4 Then
                                ' The static case uses the area's weight as it is, with no
                                ' horizontal action.
                                WTSTAB = Massa_Terreno(j)
                                WSTAB = 0
                            End If
                            'SECONDA CONDIZIONE (COMBINAT. SISMICA1)
                            If ISTAB = 4 Or ISTAB = 6 Then
                                WTSTAB = Massa_Terreno(j) * (1 - Kv_Comb)
                                WSTAB = Massa_Terreno(j) * Kh_Comb
                            End If
                            'TERZA CONDIZIONE (COMBINAT. SISMICA2)
                            If ISTAB = 5 Or ISTAB = 7 Then
                                WTSTAB = Massa_Terreno(j) * (1 + Kv_Comb)
                                WSTAB = Massa_Terreno(j) * Kh_Comb
                            End If
                            Ribalt = Ribalt + WTSTAB * X0
                            Ribalt = Ribalt + WSTAB * Y0
                        Next j
                        'PESI PARZ. IN TERRENO ANTERIORE
                        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
                            ' Included only when both flags are set. The foundation-load sum uses
                            ' the same two flags, so the overturning and distribution steps
                            ' include the front soil together or not at all.
                            For j = 1 To Num_Aree_TerrenoA
                                X0 = Xg_massa_TerrenoA(j) - X_Centro(i_conci, j_tratti)
                                Y0 = Y_Centro(i_conci, j_tratti) - Yg_Massa_TerrenoA(j)
                                'PRIMA CONDIZIONE (STATICA)
                                If ISTAB < 4 Then
                                    WTSTAB = Massa_TerrenoA(j)
                                    WSTAB = 0
                                End If
                                'SECONDA CONDIZIONE (COMBINAT. SISMICA1)
                                If ISTAB = 4 Or ISTAB = 6 Then
                                    WTSTAB = Massa_TerrenoA(j) * (1 - Kv_Comb)
                                    WSTAB = Massa_TerrenoA(j) * Kh_Comb
                                End If
                                'TERZA CONDIZIONE (COMBINAT. SISMICA2)
                                If ISTAB = 5 Or ISTAB = 7 Then
                                    WTSTAB = Massa_TerrenoA(j) * (1 + Kv_Comb)
                                    WSTAB = Massa_TerrenoA(j) * Kh_Comb
                                End If
                                Ribalt = Ribalt + WTSTAB * X0
                                Ribalt = Ribalt + WSTAB * Y0
                            Next j
                        End If

                        '********************************************
                        'PESI PARZ. SOVRACCARICO STRISCIA DI TERRENO
                        '********************************************
                        If Sovra = 0 Then GoTo 90
                        '*******************************************
                        VxStrato = Estremo_SX_Strato(Numstrati).X
                        ' VxStrato and VyStrato both hold x coordinates. They are the left end of
                        ' layer Numstrati and the end of the last segment, and they bound the
                        ' surcharge strip.
                        VyStrato = x2_Segm(N_Segmenti)
                        ' A strip narrower than Tolleranza is skipped entirely, so neither Q1_Muro
                        ' nor Q2_Muro is written for this centre and combination.
                        If Math.Abs(VxStrato - VyStrato) <= Tolleranza Then GoTo 90

                        ' Taken when the strip's left end is at or right of the centre, or its
                        ' right end is at or left of it, within Tolleranza. The whole strip then
                        ' acts as one load at its midpoint. The split branch further down tests
                        ' the exact negation, so exactly one of the two runs.
                        If VxStrato >= X_Centro(i_conci, j_tratti) - Tolleranza Or VyStrato <= X_Centro(i_conci, j_tratti) + Tolleranza Then
                            '*******************************************
                            A_Tratto = VyStrato - VxStrato
                            ' The horizontal arm is taken at the strip midpoint. The vertical arm
                            ' uses the mean of the layer's left-end elevation and the last
                            ' segment's end elevation.
                            X0 = (VyStrato + VxStrato) / 2 - X_Centro(i_conci, j_tratti)
                            Y0 = Y_Centro(i_conci, j_tratti) - (Estremo_SX_Strato(Numstrati).Y + y2_Segm(N_Segmenti)) / 2
                            WQ = Sovra * A_Tratto
                            ' Again only the sign matters. For a positive Sovra it follows the
                            ' side of the centre on which the strip midpoint lies.
                            QSTAB = WQ * X0

                            ' Same coefficient selection as for the slice surcharge above, reused
                            ' for the strip as a whole.
                            If ISTAB = 1 Then
                                csi1 = A1_6
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = A1_2
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = A1_4
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = A1_6
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = A1_8
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = A1_1
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = A1_3
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = A1_5
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = A1_7
                            End If
                            If ISTAB = 2 Then
                                csi1 = A2_6
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = A2_2
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = A2_4
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = A2_6
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = A2_8
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = A2_1
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = A2_3
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = A2_5
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = A2_7
                            End If
                            If ISTAB = 3 Then
                                csi1 = EQU_6
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = EQU_2
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = EQU_4
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = EQU_6
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = EQU_8
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = EQU_1
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = EQU_3
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = EQU_5
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = EQU_7
                            End If
                            ' Seismic combinations reuse the slice-surcharge rule, with Csi2_Sovra
                            ' for every matched case except Tipo_Forza(3) with a negative moment,
                            ' which gets 0.
                            If ISTAB >= 4 Then
                                csi1 = CSI2(3)
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = 0
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = Csi2_Sovra
                            End If
                            '-----------------------------------------------
                            '           PESI
                            '------------------------------------------------
                            'PRIMA CONDIZIONE (STATICA)
                            If ISTAB < 4 Then
                                ' The factored strip load replaces the unfactored one; the static
                                ' case has no horizontal part.
                                WQ = Sovra * csi1 * A_Tratto
                                WS = 0
                            End If
                            'SECONDA CONDIZIONE (COMBINAT. SISMICA1)
                            If ISTAB = 4 Or ISTAB = 6 Then
                                WQ = Sovra * csi1 * A_Tratto * (1 - Kv_Comb)
                                WS = Sovra * csi1 * A_Tratto * Kh_Comb
                            End If
                            'TERZA CONDIZIONE (COMBINAT. SISMICA2)
                            If ISTAB = 5 Or ISTAB = 7 Then
                                WQ = Sovra * csi1 * A_Tratto * (1 + Kv_Comb)
                                WS = Sovra * csi1 * A_Tratto * Kh_Comb
                            End If
                            ' Q1_Muro keeps the factored strip load, without seismic scaling, for
                            ' the foundation-load sum of this same combination.
                            Q1_Muro(i_conci, j_tratti, ISTAB) = Sovra * csi1 * A_Tratto
                            Ribalt = Ribalt + WQ * X0
                            Ribalt = Ribalt + WS * Y0
                        End If

                        '******************************************
                        'CASO c<xl e d>xm: STRISCIA DIVISA DALLA VERTICALE DEL CENTRO
                        '******************************************
                        If VxStrato < X_Centro(i_conci, j_tratti) - Tolleranza And VyStrato > X_Centro(i_conci, j_tratti) + Tolleranza Then
                            ' The strip crosses the centre vertical, so it is split there into a
                            ' left part and a right part. Each part gets its own moment sign and
                            ' hence its own coefficient. For example, VxStrato = 2, VyStrato = 8
                            ' and X_Centro = 5 give two parts of width 3 with X0 = −1.5 and +1.5.
                            A_Tratto = X_Centro(i_conci, j_tratti) - VxStrato

                            ' This reduces to half of (VxStrato − X_Centro), which is always
                            ' negative in this branch.
                            X0 = (X_Centro(i_conci, j_tratti) + VxStrato) / 2 - X_Centro(i_conci, j_tratti)
                            ' Gives the elevation of the layer surface directly above the centre,
                            ' rising at Alpha_Strato degrees from the left end, then averages it
                            ' with the left-end elevation. For example, Y = 10, A_Tratto = 3 and
                            ' 20° give 10 + 3 × 0.364 ≈ 11.09, and a mean of about 10.55.
                            Y0 = Estremo_SX_Strato(Numstrati).Y + A_Tratto * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)
                            Y0 = (Y0 + Estremo_SX_Strato(Numstrati).Y) / 2
                            Y0 = Y_Centro(i_conci, j_tratti) - Y0
                            WQ = Sovra * A_Tratto
                            ' With a positive Sovra this left-hand moment is negative, so the
                            ' odd-suffixed coefficients are the ones picked.
                            QSTAB = WQ * X0
                            '*************************
                            If ISTAB = 1 Then
                                csi1 = A1_6
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = A1_2
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = A1_4
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = A1_6
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = A1_8
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = A1_1
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = A1_3
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = A1_5
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = A1_7
                            End If
                            If ISTAB = 2 Then
                                csi1 = A2_6
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = A2_2
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = A2_4
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = A2_6
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = A2_8
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = A2_1
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = A2_3
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = A2_5
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = A2_7
                            End If
                            If ISTAB = 3 Then
                                csi1 = EQU_6
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = EQU_2
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = EQU_4
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = EQU_6
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = EQU_8
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = EQU_1
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = EQU_3
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = EQU_5
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = EQU_7
                            End If
                            If ISTAB >= 4 Then
                                csi1 = CSI2(3)
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = 0
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = Csi2_Sovra
                            End If
                            '-----------------------------------------------
                            '                     PESI
                            '------------------------------------------------
                            'PRIMA CONDIZIONE (STATICA)
                            If ISTAB < 4 Then
                                WQ = Sovra * csi1 * A_Tratto
                                WS = 0
                            End If
                            'SECONDA CONDIZIONE (COMBINAT. SISMICA1)
                            If ISTAB = 4 Or ISTAB = 6 Then
                                WQ = Sovra * csi1 * A_Tratto * (1 - Kv_Comb)
                                WS = Sovra * csi1 * A_Tratto * Kh_Comb
                            End If
                            'TERZA CONDIZIONE (COMBINAT. SISMICA2)
                            If ISTAB = 5 Or ISTAB = 7 Then
                                WQ = Sovra * csi1 * A_Tratto * (1 + Kv_Comb)
                                WS = Sovra * csi1 * A_Tratto * Kh_Comb
                            End If
                            ' Writes the same Q1_Muro element as the one-sided branch. Only one
                            ' branch runs, so the left part takes the place of the whole strip in
                            ' the foundation-load sum.
                            Q1_Muro(i_conci, j_tratti, ISTAB) = Sovra * csi1 * A_Tratto
                            Ribalt = Ribalt + WQ * X0
                            Ribalt = Ribalt + WS * Y0

                            '******************************************
                            'TRATTO A DESTRA DEL CENTRO
                            '******************************************
                            A_Tratto = VyStrato - X_Centro(i_conci, j_tratti)
                            ' This reduces to half of (VyStrato − X_Centro), positive in this
                            ' branch.
                            X0 = (X_Centro(i_conci, j_tratti) + VyStrato) / 2 - X_Centro(i_conci, j_tratti)
                            ' The elevation above the centre is recomputed the same way as for the
                            ' left part, then averaged with the last segment's end elevation to
                            ' give the right part's vertical arm.
                            Y0 = Estremo_SX_Strato(Numstrati).Y + (X_Centro(i_conci, j_tratti) - VxStrato) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)
                            Y0 = (Y0 + y2_Segm(N_Segmenti)) / 2
                            Y0 = Y_Centro(i_conci, j_tratti) - Y0
                            WQ = Sovra * A_Tratto
                            ' With a positive Sovra this moment is positive, so the even-suffixed
                            ' coefficients are picked for the right-hand part.
                            QSTAB = WQ * X0

                            '**************************
                            If ISTAB = 1 Then
                                csi1 = A1_6
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = A1_2
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = A1_4
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = A1_6
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = A1_8
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = A1_1
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = A1_3
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = A1_5
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = A1_7
                            End If
                            If ISTAB = 2 Then
                                csi1 = A2_6
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = A2_2
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = A2_4
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = A2_6
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = A2_8
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = A2_1
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = A2_3
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = A2_5
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = A2_7
                            End If
                            If ISTAB = 3 Then
                                csi1 = EQU_6
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = EQU_2
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = EQU_4
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = EQU_6
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = EQU_8
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = EQU_1
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = EQU_3
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = EQU_5
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = EQU_7
                            End If
                            If ISTAB >= 4 Then
                                csi1 = CSI2(3)
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB >= 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(1) And QSTAB < 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) And QSTAB < 0 Then csi1 = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) And QSTAB < 0 Then csi1 = 0
                                If Tipo_Sovra = Tipo_Forza(4) And QSTAB < 0 Then csi1 = Csi2_Sovra
                            End If
                            '-----------------------------------------------
                            '                     PESI
                            '------------------------------------------------
                            'PRIMA CONDIZIONE (STATICA)
                            If ISTAB < 4 Then
                                WQ = Sovra * csi1 * A_Tratto
                                WS = 0
                            End If
                            'SECONDA CONDIZIONE (COMBINAT. SISMICA1)
                            If ISTAB = 4 Or ISTAB = 6 Then
                                WQ = Sovra * csi1 * A_Tratto * (1 - Kv_Comb)
                                WS = Sovra * csi1 * A_Tratto * Kh_Comb
                            End If
                            'TERZA CONDIZIONE (COMBINAT. SISMICA2)
                            If ISTAB = 5 Or ISTAB = 7 Then
                                WQ = Sovra * csi1 * A_Tratto * (1 + Kv_Comb)
                                WS = Sovra * csi1 * A_Tratto * Kh_Comb
                            End If
                            ' Q2_Muro is written only in this split branch. The foundation-load
                            ' sum adds it alongside Q1_Muro.
                            Q2_Muro(i_conci, j_tratti, ISTAB) = Sovra * csi1 * A_Tratto
                            Ribalt = Ribalt + WQ * X0
                            Ribalt = Ribalt + WS * Y0
                        End If
90:

                        '********************************************************
                        'CARICHI CONCENTRATI ORIZZONTALI FX (MOMENTO RIBALTANTE)
                        '********************************************************
                        If Num_FX > 0 Then
                            ' Each non-zero FX(j) enters either this overturning sum or the
                            ' resisting sum further down, according to the sign of FX(j) × Y0.
                            For j = 1 To Num_FX
                                If FX(j) = 0 Then GoTo 131
                                Y0 = Y_Centro(i_conci, j_tratti) - y_FX(j)
                                ' Entries with FX(j) × Y0 greater than zero are left to the
                                ' resisting pass, which in turn skips products below zero. A zero
                                ' arm lets an entry through both tests, but it adds nothing to
                                ' either sum.
                                If FX(j) * Y0 > 0 Then GoTo 131

                                ' The coefficient depends only on the type, not on a moment sign.
                                ' The even-suffixed value is used, with A1_6 when no type matches.
                                If ISTAB = 1 Then
                                    csi1 = A1_6
                                    If Tipo_FX(j) = Tipo_Forza(1) Then csi1 = A1_2
                                    If Tipo_FX(j) = Tipo_Forza(2) Then csi1 = A1_4
                                    If Tipo_FX(j) = Tipo_Forza(3) Then csi1 = A1_6
                                    If Tipo_FX(j) = Tipo_Forza(4) Then csi1 = A1_8
                                End If
                                If ISTAB = 2 Then
                                    csi1 = A2_6
                                    If Tipo_FX(j) = Tipo_Forza(1) Then csi1 = A2_2
                                    If Tipo_FX(j) = Tipo_Forza(2) Then csi1 = A2_4
                                    If Tipo_FX(j) = Tipo_Forza(3) Then csi1 = A2_6
                                    If Tipo_FX(j) = Tipo_Forza(4) Then csi1 = A2_8
                                End If
                                If ISTAB = 3 Then
                                    csi1 = EQU_6
                                    If Tipo_FX(j) = Tipo_Forza(1) Then csi1 = EQU_2
                                    If Tipo_FX(j) = Tipo_Forza(2) Then csi1 = EQU_4
                                    If Tipo_FX(j) = Tipo_Forza(3) Then csi1 = EQU_6
                                    If Tipo_FX(j) = Tipo_Forza(4) Then csi1 = EQU_8
                                End If
                                ' Seismic combinations take each entry's own Csi2_FX(j). Unlike
                                ' the resisting pass, no type is zeroed here.
                                If ISTAB > 3 Then csi1 = Csi2_FX(j)
                                ' The magnitude is added, so every entry reaching this point
                                ' increases Ribalt. For example, FX = −20 with Y0 = 3 and csi1 =
                                ' 1.5 adds 90.
                                Ribalt = Ribalt + Math.Abs(FX(j) * Y0) * csi1
131:
                            Next j
                        End If
                        '*********************************************************
                        'CARICHI CONCENTRATI VERTICALI FY (MOMENTO RIBALTANTE)
                        '*********************************************************
                        If Num_FY > 0 Then
                            ' Handled like the FX entries, but with the horizontal arm X0 measured
                            ' from the centre.
                            For j = 1 To Num_FY
                                If FY(j) = 0 Then GoTo 136
                                X0 = x_FY(j) - X_Centro(i_conci, j_tratti)
                                ' Entries with FY(j) × X0 greater than zero are left to the
                                ' resisting pass; the others add the magnitude of their moment
                                ' here.
                                If FY(j) * X0 > 0 Then GoTo 136
                                If ISTAB = 1 Then
                                    csi1 = A1_6
                                    If Tipo_FY(j) = Tipo_Forza(1) Then csi1 = A1_2
                                    If Tipo_FY(j) = Tipo_Forza(2) Then csi1 = A1_4
                                    If Tipo_FY(j) = Tipo_Forza(3) Then csi1 = A1_6
                                    If Tipo_FY(j) = Tipo_Forza(4) Then csi1 = A1_8
                                End If
                                If ISTAB = 2 Then
                                    csi1 = A2_6
                                    If Tipo_FY(j) = Tipo_Forza(1) Then csi1 = A2_2
                                    If Tipo_FY(j) = Tipo_Forza(2) Then csi1 = A2_4
                                    If Tipo_FY(j) = Tipo_Forza(3) Then csi1 = A2_6
                                    If Tipo_FY(j) = Tipo_Forza(4) Then csi1 = A2_8
                                End If
                                If ISTAB = 3 Then
                                    csi1 = EQU_6
                                    If Tipo_FY(j) = Tipo_Forza(1) Then csi1 = EQU_2
                                    If Tipo_FY(j) = Tipo_Forza(2) Then csi1 = EQU_4
                                    If Tipo_FY(j) = Tipo_Forza(3) Then csi1 = EQU_6
                                    If Tipo_FY(j) = Tipo_Forza(4) Then csi1 = EQU_8
                                End If
                                ' Seismic combinations use the per-entry Csi2_FY(j) without
                                ' exception.
                                If ISTAB > 3 Then csi1 = Csi2_FY(j)
                                Ribalt = Ribalt + Math.Abs(FY(j) * X0) * csi1
136:
                            Next j
                        End If
                        '*****************************************
                        ' CARICHI CONCENTRATI C SU TERRENO
                        '*****************************************
                        If Num_Ce > 0 Then
                            ' Ce(j) entries take no lever arm. Positive ones add their factored
                            ' magnitude to Ribalt here, and negative ones add to Mstab in the
                            ' resisting pass.
                            For j = 1 To Num_Ce
                                If Ce(j) = 0 Then GoTo 138
                                If Ce(j) < 0 Then GoTo 138
                                If ISTAB = 1 Then
                                    csi1 = A1_6
                                    If Tipo_Ce(j) = Tipo_Forza(1) Then csi1 = A1_2
                                    If Tipo_Ce(j) = Tipo_Forza(2) Then csi1 = A1_4
                                    If Tipo_Ce(j) = Tipo_Forza(3) Then csi1 = A1_6
                                    If Tipo_Ce(j) = Tipo_Forza(4) Then csi1 = A1_8
                                End If
                                If ISTAB = 2 Then
                                    csi1 = A2_6
                                    If Tipo_Ce(j) = Tipo_Forza(1) Then csi1 = A2_2
                                    If Tipo_Ce(j) = Tipo_Forza(2) Then csi1 = A2_4
                                    If Tipo_Ce(j) = Tipo_Forza(3) Then csi1 = A2_6
                                    If Tipo_Ce(j) = Tipo_Forza(4) Then csi1 = A2_8
                                End If
                                If ISTAB = 3 Then
                                    csi1 = EQU_6
                                    If Tipo_Ce(j) = Tipo_Forza(1) Then csi1 = EQU_2
                                    If Tipo_Ce(j) = Tipo_Forza(2) Then csi1 = EQU_4
                                    If Tipo_Ce(j) = Tipo_Forza(3) Then csi1 = EQU_6
                                    If Tipo_Ce(j) = Tipo_Forza(4) Then csi1 = EQU_8
                                End If
                                ' Seismic combinations take the per-entry Csi2_Ce(j).
                                If ISTAB > 3 Then csi1 = Csi2_Ce(j)
                                Ribalt = Ribalt + Math.Abs(Ce(j)) * csi1
138:
                            Next j
                        End If

                        '**********************************************************************
                        'DISTRIBUZIONE DEL PESO DEL MURO+STRISCIA SULLA FONDAZIONE
                        '**********************************************************************
                        FEQUIL = 0
                        ' PASSO is X(1, 2) − X(1, 1). FEQUIL is spread over that width, per unit
                        ' length, across the slices lying between those two values.
                        PASSO = X(1, 2) - X(1, 1)
                        '*********************************************************
                        If i_micro = 1 Then GoTo 263

                        ' Reached only when i_micro is not 1. With i_micro = 1, FEQUIL stays 0, so
                        ' slices between X(1, 1) and X(1, 2) get WQ = 0 in the resisting pass.
                        For j = 1 To Nummat
                            ' P_Muro holds this combination's factored material weights from the
                            ' overturning pass; only the vertical seismic scaling is reapplied
                            ' here.
                            Q_Conci_Dis = P_Muro(i_conci, j_tratti, j, ISTAB)
                            If ISTAB = 4 Or ISTAB = 6 Then Q_Conci_Dis = Q_Conci_Dis * (1 - Kv_Comb)
                            If ISTAB = 5 Or ISTAB = 7 Then Q_Conci_Dis = Q_Conci_Dis * (1 + Kv_Comb)
                            FEQUIL = FEQUIL + Q_Conci_Dis
                        Next j

                        For j = 1 To Num_Aree_Terreno
                            ' Soil areas enter FEQUIL with the same unfactored, seismically scaled
                            ' weights that they had in the overturning sum.
                            If ISTAB < 4 Then Q_Conci_Dis = Massa_Terreno(j)
                            If ISTAB = 4 Or ISTAB = 6 Then Q_Conci_Dis = Massa_Terreno(j) * (1 - Kv_Comb)
                            If ISTAB = 5 Or ISTAB = 7 Then Q_Conci_Dis = Massa_Terreno(j) * (1 + Kv_Comb)
                            FEQUIL = FEQUIL + Q_Conci_Dis
                        Next j

                        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
                            For j = 1 To Num_Aree_TerrenoA
                                If ISTAB < 4 Then Q_Conci_Dis = Massa_TerrenoA(j)
                                If ISTAB = 4 Or ISTAB = 6 Then Q_Conci_Dis = Massa_TerrenoA(j) * (1 - Kv_Comb)
                                If ISTAB = 5 Or ISTAB = 7 Then Q_Conci_Dis = Massa_TerrenoA(j) * (1 + Kv_Comb)
                                FEQUIL = FEQUIL + Q_Conci_Dis
                            Next j
                        End If

                        ' Both strip parts are added. Q2_Muro is only written when the strip was
                        ' split at the centre.
                        If Sovra <> 0 Then
                            Q_Conci_Dis = Q1_Muro(i_conci, j_tratti, ISTAB)      'ISTAB è compreso tra 1 e 7
                            If ISTAB = 4 Or ISTAB = 6 Then Q_Conci_Dis = Q_Conci_Dis * (1 - Kv_Comb)
                            If ISTAB = 5 Or ISTAB = 7 Then Q_Conci_Dis = Q_Conci_Dis * (1 + Kv_Comb)
                            FEQUIL = FEQUIL + Q_Conci_Dis

                            Q_Conci_Dis = Q2_Muro(i_conci, j_tratti, ISTAB)      'ISTAB è compreso tra 1 e 7
                            If ISTAB = 4 Or ISTAB = 6 Then Q_Conci_Dis = Q_Conci_Dis * (1 - Kv_Comb)
                            If ISTAB = 5 Or ISTAB = 7 Then Q_Conci_Dis = Q_Conci_Dis * (1 + Kv_Comb)
                            FEQUIL = FEQUIL + Q_Conci_Dis
                        End If
                        If Num_FY > 0 Then
                            ' Each non-zero FY(j) is taken off FEQUIL with a coefficient picked
                            ' from the sign of FY(j) × X0, so a zero arm falls in the first group.
                            For j = 1 To Num_FY
                                If FY(j) = 0 Then GoTo 257
                                X0 = x_FY(j) - X_Centro(i_conci, j_tratti)
                                ' For a non-negative product the odd-suffixed coefficients apply,
                                ' with the *_5 fallback. In seismic combinations, Tipo_Forza(3)
                                ' gets 0 here.
                                If FY(j) * X0 >= 0 Then
                                    If ISTAB = 1 Then
                                        csi1 = A1_5
                                        If Tipo_FY(j) = Tipo_Forza(1) Then csi1 = A1_1
                                        If Tipo_FY(j) = Tipo_Forza(2) Then csi1 = A1_3
                                        If Tipo_FY(j) = Tipo_Forza(3) Then csi1 = A1_5
                                        If Tipo_FY(j) = Tipo_Forza(4) Then csi1 = A1_7
                                    End If
                                    If ISTAB = 2 Then
                                        csi1 = A2_5
                                        If Tipo_FY(j) = Tipo_Forza(1) Then csi1 = A2_1
                                        If Tipo_FY(j) = Tipo_Forza(2) Then csi1 = A2_3
                                        If Tipo_FY(j) = Tipo_Forza(3) Then csi1 = A2_5
                                        If Tipo_FY(j) = Tipo_Forza(4) Then csi1 = A2_7
                                    End If
                                    If ISTAB = 3 Then
                                        csi1 = EQU_5
                                        If Tipo_FY(j) = Tipo_Forza(1) Then csi1 = EQU_1
                                        If Tipo_FY(j) = Tipo_Forza(2) Then csi1 = EQU_3
                                        If Tipo_FY(j) = Tipo_Forza(3) Then csi1 = EQU_5
                                        If Tipo_FY(j) = Tipo_Forza(4) Then csi1 = EQU_7
                                    End If
                                    If ISTAB >= 4 Then
                                        csi1 = Csi2_FY(j)
                                        If Tipo_FY(j) = Tipo_Forza(3) Then csi1 = 0
                                    End If
                                End If
                                ' For a negative product the even-suffixed coefficients apply,
                                ' with the *_6 fallback, and seismic combinations use Csi2_FY(j)
                                ' without exception.
                                If FY(j) * X0 < 0 Then
                                    If ISTAB = 1 Then
                                        csi1 = A1_6
                                        If Tipo_FY(j) = Tipo_Forza(1) Then csi1 = A1_2
                                        If Tipo_FY(j) = Tipo_Forza(2) Then csi1 = A1_4
                                        If Tipo_FY(j) = Tipo_Forza(3) Then csi1 = A1_6
                                        If Tipo_FY(j) = Tipo_Forza(4) Then csi1 = A1_8
                                    End If
                                    If ISTAB = 2 Then
                                        csi1 = A2_6
                                        If Tipo_FY(j) = Tipo_Forza(1) Then csi1 = A2_2
                                        If Tipo_FY(j) = Tipo_Forza(2) Then csi1 = A2_4
                                        If Tipo_FY(j) = Tipo_Forza(3) Then csi1 = A2_6
                                        If Tipo_FY(j) = Tipo_Forza(4) Then csi1 = A2_8
                                    End If
                                    If ISTAB = 3 Then
                                        csi1 = EQU_6
                                        If Tipo_FY(j) = Tipo_Forza(1) Then csi1 = EQU_2
                                        If Tipo_FY(j) = Tipo_Forza(2) Then csi1 = EQU_4
                                        If Tipo_FY(j) = Tipo_Forza(3) Then csi1 = EQU_6
                                        If Tipo_FY(j) = Tipo_Forza(4) Then csi1 = EQU_8
                                    End If
                                    If ISTAB >= 4 Then csi1 = Csi2_FY(j)
                                End If
                                ' The signed value is subtracted, not the magnitude. For example,
                                ' FY = −10 with csi1 = 1.5 raises FEQUIL by 15.
                                Q_Conci_Dis = FY(j) * csi1
                                FEQUIL = FEQUIL - Q_Conci_Dis
257:
                            Next j
                        End If
                        '*********************************************
                        ' MOMENTO RESISTENTE LUNGO LA SUPERFICIE DI SCORRIMENTO
                        '*********************************************
263:
                        ' Resisting pass: each slice adds the moment of its base shear strength
                        ' about the centre.
                        Mstab = 0
                        For j = 1 To NCONCI(i_conci, j_tratti)
                            ' T1 is the slice width and T2 the change of Y1CONCI across it, so
                            ' together they give the slope of the slice base.
                            T1 = XCONCI(i_conci, j_tratti, j) - XCONCI(i_conci, j_tratti, j - 1)
                            T2 = Y1CONCI(i_conci, j_tratti, j) - Y1CONCI(i_conci, j_tratti, j - 1)
                            ' For example, T1 = 2 and T2 = 1 give AALFA = atan(0.5) ≈ 0.4636 rad,
                            ' and a base length S = 2 / cos(0.4636) ≈ 2.236.
                            AALFA = Math.Atan(T2 / T1)
                            S = T1 / Math.Cos(AALFA)
                            ' The strength of the whole slice base is taken from the layer
                            ' recorded for the slice's first strip.
                            Nstrato = N_Strato_Tratto(i_conci, j_tratti, j, 1)

                            '-----------------------------------------------
                            '     DETERMINAZIONE ANGOLO D'ATTRITO E COESIONE
                            '-----------------------------------------------
                            If ISTAB = 1 Or _
                                    (ISTAB = 3 And Normativa = "NTC18") Or _
                                    ISTAB = 4 Or ISTAB = 5 Then
                                ' Combinations 1, 4 and 5, and 3 when Normativa is "NTC18", use
                                ' the D1 strength set; 2, 6, 7, and 3 otherwise, use D2. A
                                ' positive Nstrato takes that layer's stored values. Zero or less
                                ' falls back to the base soil, whose tan(phi) and cohesion are
                                ' divided by M1_1 and M1_2, or by M2_1 and M2_2.
                                If Nstrato > 0 Then
                                    PHI = Phi_Strato_D1(Nstrato)
                                    Coeff = Coe_Strato_D1(Nstrato)
                                Else
                                    ' For example, Phi_Base = 30° and M1_1 = 1.25 give atan(0.5774
                                    ' / 1.25) ≈ 24.8°. The result is converted back to degrees to
                                    ' match the layer values.
                                    PHI = Math.Atan(Math.Tan(Phi_Base * Math.PI / 180) / M1_1) * (180 / Math.PI)
                                    Coeff = Coe_Base / M1_2
                                End If
                            Else
                                If Nstrato > 0 Then
                                    PHI = Phi_Strato_D2(Nstrato)
                                    Coeff = Coe_Strato_D2(Nstrato)
                                Else
                                    PHI = Math.Atan(Math.Tan(Phi_Base * Math.PI / 180) / M2_1) * (180 / Math.PI)
                                    Coeff = Coe_Base / M2_2
                                End If
                            End If

                            'PRESSIONE NEUTRA SUL CONCIO
                            U_W = Uc(i_conci, j_tratti, j)

                            ' The value read from Uc gets the same vertical seismic scaling as the
                            ' weights, so both sides of the normal-force balance use the same
                            ' factor.
                            If ISTAB = 4 Or ISTAB = 6 Then U_W = U_W * (1 - Kv_Comb)
                            If ISTAB = 5 Or ISTAB = 7 Then U_W = U_W * (1 + Kv_Comb)

                            '**********************************************
                            'PESO DEL CONCIO
                            '*********************************************
                            WT = 0
                            ' Sums the strips of slice j. The indices are ordered slice then
                            ' strip, as in the overturning pass, where i and j played those roles
                            ' the other way round.
                            For i = 1 To Ntratti_Concio(i_conci, j_tratti, j)
                                WT = WT + Peso_Tratto(i_conci, j_tratti, j, i)
                            Next

                            ' Only the vertical scaling applies here; the horizontal seismic
                            ' effect enters through PSIS in the normal-force formula.
                            If ISTAB = 4 Or ISTAB = 6 Then WT = WT * (1 - Kv_Comb)
                            If ISTAB = 5 Or ISTAB = 7 Then WT = WT * (1 + Kv_Comb)
                            '******************************************
                            'SOVRACCARICO SUL CONCIO
                            '******************************************
                            WQ = 0
                            ' Q_Conci was stored in the overturning pass of this combination, so
                            ' this read depends on that pass having run for the same centre. Right
                            ' after this block, any slice lying between X(1, 1) and X(1, 2) has WQ
                            ' replaced by FEQUIL / PASSO × T1. For example, FEQUIL = 300, PASSO =
                            ' 3 and T1 = 0.5 give 50.
                            If Sovra <> 0 Then
                                If XCONCI(i_conci, j_tratti, j - 1) >= x2_Segm(N_Segmenti) - Tolleranza Then
                                    WQ = Q_Conci(i_conci, j_tratti, j, ISTAB)
                                    If ISTAB = 4 Or ISTAB = 6 Then WQ = WQ * (1 - Kv_Comb)
                                    If ISTAB = 5 Or ISTAB = 7 Then WQ = WQ * (1 + Kv_Comb)
                                End If
                            End If
                            '*************************************************
                            'DISTRIBUZIONE DEI CARICHI SOTTO LA FONDAZIONE
                            '*************************************************
                            If XCONCI(i_conci, j_tratti, j - 1) >= X(1, 1) - Tolleranza And XCONCI(i_conci, j_tratti, j) <= X(1, 2) + Tolleranza Then WQ = FEQUIL / PASSO * T1

                            '*************************************************
                            'SOVRACCARICO DI VALLE SUL CONCIO
                            '*************************************************
                            If QValle <> 0 Then
                                ' A slice whose right edge is at or left of X(1, 1) + Tolleranza
                                ' takes the valley load as its WQ, overriding any value set above.
                                ' Here a negative QValle picks the even-suffixed coefficients and
                                ' a positive one the odd-suffixed ones, with a *_5 fallback.
                                If XCONCI(i_conci, j_tratti, j) <= X(1, 1) + Tolleranza Then
                                    If ISTAB = 1 Then
                                        csi1 = A1_5
                                        If QValle < 0 Then
                                            If Tipo_QValle = Tipo_Forza(1) Then csi1 = A1_2
                                            If Tipo_QValle = Tipo_Forza(2) Then csi1 = A1_4
                                            If Tipo_QValle = Tipo_Forza(3) Then csi1 = A1_6
                                            If Tipo_QValle = Tipo_Forza(4) Then csi1 = A1_8
                                        End If
                                        If QValle > 0 Then
                                            If Tipo_QValle = Tipo_Forza(1) Then csi1 = A1_1
                                            If Tipo_QValle = Tipo_Forza(2) Then csi1 = A1_3
                                            If Tipo_QValle = Tipo_Forza(3) Then csi1 = A1_5
                                            If Tipo_QValle = Tipo_Forza(4) Then csi1 = A1_7
                                        End If
                                    End If
                                    If ISTAB = 2 Then
                                        csi1 = A2_5
                                        If QValle < 0 Then
                                            If Tipo_QValle = Tipo_Forza(1) Then csi1 = A2_2
                                            If Tipo_QValle = Tipo_Forza(2) Then csi1 = A2_4
                                            If Tipo_QValle = Tipo_Forza(3) Then csi1 = A2_6
                                            If Tipo_QValle = Tipo_Forza(4) Then csi1 = A2_8
                                        End If
                                        If QValle > 0 Then
                                            If Tipo_QValle = Tipo_Forza(1) Then csi1 = A2_1
                                            If Tipo_QValle = Tipo_Forza(2) Then csi1 = A2_3
                                            If Tipo_QValle = Tipo_Forza(3) Then csi1 = A2_5
                                            If Tipo_QValle = Tipo_Forza(4) Then csi1 = A2_7
                                        End If
                                    End If
                                    If ISTAB = 3 Then
                                        csi1 = EQU_5
                                        If QValle < 0 Then
                                            If Tipo_QValle = Tipo_Forza(1) Then csi1 = EQU_2
                                            If Tipo_QValle = Tipo_Forza(2) Then csi1 = EQU_4
                                            If Tipo_QValle = Tipo_Forza(3) Then csi1 = EQU_6
                                            If Tipo_QValle = Tipo_Forza(4) Then csi1 = EQU_8
                                        End If
                                        If QValle > 0 Then
                                            If Tipo_QValle = Tipo_Forza(1) Then csi1 = EQU_1
                                            If Tipo_QValle = Tipo_Forza(2) Then csi1 = EQU_3
                                            If Tipo_QValle = Tipo_Forza(3) Then csi1 = EQU_5
                                            If Tipo_QValle = Tipo_Forza(4) Then csi1 = EQU_7
                                        End If
                                    End If
                                    ' Seismic combinations use Csi2_QValle for every matched type,
                                    ' except Tipo_Forza(3) with a positive QValle, which gets 0.
                                    ' CSI2(3) is kept only when no type matches.
                                    If ISTAB > 3 Then
                                        csi1 = CSI2(3)
                                        If QValle < 0 Then
                                            If Tipo_QValle = Tipo_Forza(1) Then csi1 = Csi2_QValle
                                            If Tipo_QValle = Tipo_Forza(2) Then csi1 = Csi2_QValle
                                            If Tipo_QValle = Tipo_Forza(3) Then csi1 = Csi2_QValle
                                            If Tipo_QValle = Tipo_Forza(4) Then csi1 = Csi2_QValle
                                        End If
                                        If QValle > 0 Then
                                            If Tipo_QValle = Tipo_Forza(1) Then csi1 = Csi2_QValle
                                            If Tipo_QValle = Tipo_Forza(2) Then csi1 = Csi2_QValle
                                            If Tipo_QValle = Tipo_Forza(3) Then csi1 = 0
                                            If Tipo_QValle = Tipo_Forza(4) Then csi1 = Csi2_QValle
                                        End If
                                    End If
                                    ' Recomputes the same slice width as at the top of the loop,
                                    ' so the valley load is per unit length of slice.
                                    T1 = XCONCI(i_conci, j_tratti, j) - XCONCI(i_conci, j_tratti, j - 1)
                                    WQ = QValle * csi1 * T1
                                    ' Stored after this slice's own Q_Conci read above, so it does
                                    ' not change the surcharge value this slice already used.
                                    Q_Conci(i_conci, j_tratti, j, ISTAB) = WQ
                                    ' The direction of the vertical scaling follows the sign of
                                    ' QValle. A positive load is reduced by (1 − Kv_Comb) in 4 and
                                    ' 6 and increased in 5 and 7, and a negative load the other
                                    ' way round.
                                    If ISTAB = 4 Or ISTAB = 6 Then
                                        If QValle > 0 Then WQ = WQ * (1 - Kv_Comb)
                                        If QValle < 0 Then WQ = WQ * (1 + Kv_Comb)
                                    End If
                                    If ISTAB = 5 Or ISTAB = 7 Then
                                        If QValle > 0 Then WQ = WQ * (1 + Kv_Comb)
                                        If QValle < 0 Then WQ = WQ * (1 - Kv_Comb)
                                    End If
                                End If
                            End If

                            '*************************************
                            'FORZA NORMALE ALLA BASE DEL CONCIO
                            '*************************************
                            TPILA = (WT + WQ) * Math.Cos(AALFA + PSIS) / Math.Cos(PSIS)
                            '****************************************
                            'MOMENTO RESISTENTE DEL CONCIO
                            '****************************************
                            TSTAB = ((TPILA - U_W * S) * Math.Tan(PHI * Math.PI / 180) + Coeff * S) * R_Centro(i_conci, j_tratti)
                            ' TPILA is (WT + WQ) · cos(AALFA + PSIS) / cos(PSIS), and TSTAB is
                            ' ((TPILA − U_W·S) · tan PHI + Coeff·S) · R_Centro. For example, with
                            ' a static load of 100, AALFA = 0.4636, U_W = 0, PHI = 30°, Coeff = 0
                            ' and R_Centro = 10, TPILA ≈ 89.44 and TSTAB ≈ 516.4.
                            Mstab = Mstab + TSTAB
                        Next j

                        '**************************************************
                        'SOVRACCARICO DI VALLE A SINISTRA DELL'ORIGINE
                        '**************************************************
                        If QValle = 0 Then GoTo 770
                        ' When XA_Centro lies left of the origin by more than Tolleranza, the
                        ' valley load over that stretch adds a resisting moment. The coefficient
                        ' is chosen the same way as for the valley load on slices.
                        If XA_Centro(i_conci, j_tratti) < 0 - Tolleranza Then
                            If ISTAB = 1 Then
                                csi1 = A1_5
                                If QValle < 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then csi1 = A1_2
                                    If Tipo_QValle = Tipo_Forza(2) Then csi1 = A1_4
                                    If Tipo_QValle = Tipo_Forza(3) Then csi1 = A1_6
                                    If Tipo_QValle = Tipo_Forza(4) Then csi1 = A1_8
                                End If
                                If QValle > 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then csi1 = A1_1
                                    If Tipo_QValle = Tipo_Forza(2) Then csi1 = A1_3
                                    If Tipo_QValle = Tipo_Forza(3) Then csi1 = A1_5
                                    If Tipo_QValle = Tipo_Forza(4) Then csi1 = A1_7
                                End If
                            End If
                            If ISTAB = 2 Then
                                csi1 = A2_5
                                If QValle < 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then csi1 = A2_2
                                    If Tipo_QValle = Tipo_Forza(2) Then csi1 = A2_4
                                    If Tipo_QValle = Tipo_Forza(3) Then csi1 = A2_6
                                    If Tipo_QValle = Tipo_Forza(4) Then csi1 = A2_8
                                End If
                                If QValle > 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then csi1 = A2_1
                                    If Tipo_QValle = Tipo_Forza(2) Then csi1 = A2_3
                                    If Tipo_QValle = Tipo_Forza(3) Then csi1 = A2_5
                                    If Tipo_QValle = Tipo_Forza(4) Then csi1 = A2_7
                                End If
                            End If
                            If ISTAB = 3 Then
                                csi1 = EQU_5
                                If QValle < 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then csi1 = EQU_2
                                    If Tipo_QValle = Tipo_Forza(2) Then csi1 = EQU_4
                                    If Tipo_QValle = Tipo_Forza(3) Then csi1 = EQU_6
                                    If Tipo_QValle = Tipo_Forza(4) Then csi1 = EQU_8
                                End If
                                If QValle > 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then csi1 = EQU_1
                                    If Tipo_QValle = Tipo_Forza(2) Then csi1 = EQU_3
                                    If Tipo_QValle = Tipo_Forza(3) Then csi1 = EQU_5
                                    If Tipo_QValle = Tipo_Forza(4) Then csi1 = EQU_7
                                End If
                            End If
                            If ISTAB >= 4 Then
                                csi1 = CSI2(3)
                                If QValle < 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then csi1 = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(2) Then csi1 = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(3) Then csi1 = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(4) Then csi1 = Csi2_QValle
                                End If
                                If QValle > 0 Then
                                    If Tipo_QValle = Tipo_Forza(1) Then csi1 = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(2) Then csi1 = Csi2_QValle
                                    If Tipo_QValle = Tipo_Forza(3) Then csi1 = 0
                                    If Tipo_QValle = Tipo_Forza(4) Then csi1 = Csi2_QValle
                                End If
                            End If
                            ' A zero coefficient, which is only possible in seismic combinations,
                            ' skips the contribution entirely.
                            If csi1 = 0 Then
                                GoTo 770
                            End If

                            ' WQ starts from QValle and is scaled by sign as for the slices; csi1
                            ' is applied in the next step.
                            WQ = QValle
                            If ISTAB = 4 Or ISTAB = 6 Then
                                If QValle > 0 Then WQ = WQ * (1 - Kv_Comb)
                                If QValle < 0 Then WQ = WQ * (1 + Kv_Comb)
                            End If
                            If ISTAB = 5 Or ISTAB = 7 Then
                                If QValle > 0 Then WQ = WQ * (1 + Kv_Comb)
                                If QValle < 0 Then WQ = WQ * (1 - Kv_Comb)
                            End If

                            '************************************************************
                            T1 = Math.Abs(0 - XA_Centro(i_conci, j_tratti))
                            ' T1 is the length from XA_Centro to the origin. For example, QValle =
                            ' 10, csi1 = 1.3 and XA_Centro = −2 give a static Q_Conci_Dis of 26.
                            Q_Conci_Dis = WQ * csi1 * T1
                            T2 = 0
                            ' In seismic combinations the horizontal part is the magnitude of
                            ' QValle · csi1 · T1 · Kh_Comb, taken from the unscaled QValle.
                            If ISTAB > 3 Then T2 = Math.Abs(QValle * csi1 * T1 * Kh_Comb)
                            ' The vertical part uses the arm X_Centro + T1/2 and adds to Mstab.
                            ' The horizontal part uses Y_Centro as its arm and is subtracted.
                            X0 = X_Centro(i_conci, j_tratti) + T1 / 2
                            Y0 = Y_Centro(i_conci, j_tratti)
                            Mstab = Mstab + Q_Conci_Dis * X0
                            Mstab = Mstab - T2 * Y0
                        End If
770:
                        '**************************************************
                        ' CARICHI ORIZZONTALI FX(j) STABILIZZANTI
                        '**************************************************
                        If Num_FX > 0 Then
                            ' Complements the overturning FX loop: only entries with FX(j) × Y0
                            ' not below zero are counted here.
                            For j = 1 To Num_FX
                                If FX(j) = 0 Then GoTo 771
                                Y0 = Y_Centro(i_conci, j_tratti) - y_FX(j)
                                If FX(j) * Y0 < 0 Then GoTo 771

                                ' Resisting entries take the odd-suffixed coefficients with a *_5
                                ' fallback. In seismic combinations, Tipo_Forza(3) gets 0.
                                If ISTAB = 1 Then
                                    csi1 = A1_5
                                    If Tipo_FX(j) = Tipo_Forza(1) Then csi1 = A1_1
                                    If Tipo_FX(j) = Tipo_Forza(2) Then csi1 = A1_3
                                    If Tipo_FX(j) = Tipo_Forza(3) Then csi1 = A1_5
                                    If Tipo_FX(j) = Tipo_Forza(4) Then csi1 = A1_7
                                End If
                                If ISTAB = 2 Then
                                    csi1 = A2_5
                                    If Tipo_FX(j) = Tipo_Forza(1) Then csi1 = A2_1
                                    If Tipo_FX(j) = Tipo_Forza(2) Then csi1 = A2_3
                                    If Tipo_FX(j) = Tipo_Forza(3) Then csi1 = A2_5
                                    If Tipo_FX(j) = Tipo_Forza(4) Then csi1 = A2_7
                                End If
                                If ISTAB = 3 Then
                                    csi1 = EQU_5
                                    If Tipo_FX(j) = Tipo_Forza(1) Then csi1 = EQU_1
                                    If Tipo_FX(j) = Tipo_Forza(2) Then csi1 = EQU_3
                                    If Tipo_FX(j) = Tipo_Forza(3) Then csi1 = EQU_5
                                    If Tipo_FX(j) = Tipo_Forza(4) Then csi1 = EQU_7
                                End If
                                If ISTAB >= 4 Then
                                    csi1 = Csi2_FX(j)
                                    If Tipo_FX(j) = Tipo_Forza(3) Then csi1 = 0
                                End If

                                ' The magnitude is added, so every entry reaching this point
                                ' raises Mstab by the moment times its coefficient.
                                Mstab = Mstab + Math.Abs(FX(j) * Y0) * csi1
771:
                            Next j
                        End If

                        '*********************************************
                        'CARICHI VERTICALI FY(J) STABILIZZANTI
                        '*********************************************
                        If Num_FY > 0 Then
                            ' Complements the overturning FY loop: only entries with FY(j) × X0
                            ' not below zero add here.
                            For j = 1 To Num_FY
                                If FY(j) = 0 Then GoTo 773
                                X0 = x_FY(j) - X_Centro(i_conci, j_tratti)
                                If FY(j) * X0 < 0 Then GoTo 773
                                If ISTAB = 1 Then
                                    csi1 = A1_5
                                    If Tipo_FY(j) = Tipo_Forza(1) Then csi1 = A1_1
                                    If Tipo_FY(j) = Tipo_Forza(2) Then csi1 = A1_3
                                    If Tipo_FY(j) = Tipo_Forza(3) Then csi1 = A1_5
                                    If Tipo_FY(j) = Tipo_Forza(4) Then csi1 = A1_7
                                End If
                                If ISTAB = 2 Then
                                    csi1 = A2_5
                                    If Tipo_FY(j) = Tipo_Forza(1) Then csi1 = A2_1
                                    If Tipo_FY(j) = Tipo_Forza(2) Then csi1 = A2_3
                                    If Tipo_FY(j) = Tipo_Forza(3) Then csi1 = A2_5
                                    If Tipo_FY(j) = Tipo_Forza(4) Then csi1 = A2_7
                                End If
                                If ISTAB = 3 Then
                                    csi1 = EQU_5
                                    If Tipo_FY(j) = Tipo_Forza(1) Then csi1 = EQU_1
                                    If Tipo_FY(j) = Tipo_Forza(2) Then csi1 = EQU_3
                                    If Tipo_FY(j) = Tipo_Forza(3) Then csi1 = EQU_5
                                    If Tipo_FY(j) = Tipo_Forza(4) Then csi1 = EQU_7
                                End If
                                If ISTAB >= 4 Then
                                    csi1 = Csi2_FY(j)
                                    If Tipo_FY(j) = Tipo_Forza(3) Then csi1 = 0
                                End If

                                ' Added as a magnitude, like the FX entries, with the coefficients
                                ' picked above.
                                Mstab = Mstab + Math.Abs(FY(j) * X0) * csi1
773:
                            Next j
                        End If
                        '*********************************************
                        'CARICHI CONCENTRATI SU TERRENO STABILIZZANTI
                        '*********************************************
                        If Num_Ce > 0 Then
                            ' Only negative Ce(j) entries are counted here, with no lever arm,
                            ' mirroring the positive ones in the overturning sum.
                            For j = 1 To Num_Ce
                                If Ce(j) = 0 Then GoTo 778
                                If Ce(j) > 0 Then GoTo 778
                                If ISTAB = 1 Then
                                    csi1 = A1_5
                                    If Tipo_Ce(j) = Tipo_Forza(1) Then csi1 = A1_1
                                    If Tipo_Ce(j) = Tipo_Forza(2) Then csi1 = A1_3
                                    If Tipo_Ce(j) = Tipo_Forza(3) Then csi1 = A1_5
                                    If Tipo_Ce(j) = Tipo_Forza(4) Then csi1 = A1_7
                                End If
                                If ISTAB = 2 Then
                                    csi1 = A2_5
                                    If Tipo_Ce(j) = Tipo_Forza(1) Then csi1 = A2_1
                                    If Tipo_Ce(j) = Tipo_Forza(2) Then csi1 = A2_3
                                    If Tipo_Ce(j) = Tipo_Forza(3) Then csi1 = A2_5
                                    If Tipo_Ce(j) = Tipo_Forza(4) Then csi1 = A2_7
                                End If
                                If ISTAB = 3 Then
                                    csi1 = EQU_5
                                    If Tipo_Ce(j) = Tipo_Forza(1) Then csi1 = EQU_1
                                    If Tipo_Ce(j) = Tipo_Forza(2) Then csi1 = EQU_3
                                    If Tipo_Ce(j) = Tipo_Forza(3) Then csi1 = EQU_5
                                    If Tipo_Ce(j) = Tipo_Forza(4) Then csi1 = EQU_7
                                End If
                                If ISTAB >= 4 Then
                                    csi1 = Csi2_Ce(j)
                                    If Tipo_Ce(j) = Tipo_Forza(3) Then csi1 = 0
                                End If
                                ' Adds the magnitude, so a negative entry raises Mstab.
                                Mstab = Mstab + Math.Abs(Ce(j)) * csi1
778:
                            Next j
                        End If
                        '*********************************************************
                        'CONTRIBUTO RESISTENTE DEI MICROPALI
                        '*********************************************************
                        If i_micro = 1 Then
                            ' The divisor is picked from Rlat_Pali by combination: index 1 for 1,
                            ' 4 and 5, index 2 for 2 and 3, and index 3 for 6 and 7.
                            If ISTAB = 1 Then Rlat = Rlat_Pali(1)
                            If ISTAB = 2 Or ISTAB = 3 Then Rlat = Rlat_Pali(2)
                            If ISTAB = 4 Or ISTAB = 5 Then Rlat = Rlat_Pali(1)
                            If ISTAB = 6 Or ISTAB = 7 Then Rlat = Rlat_Pali(3)

                            ' Rk_Taglio_Palo_Valle is divided by that value and multiplied by
                            ' (1/iv_Micro + 1/im_Micro). For example, 50 / 1.3 × (1 + 0.5) ≈ 57.7.
                            ' The arm is Y_Centro measured from y = 0.
                            Rlat = Rk_Taglio_Palo_Valle / Rlat
                            Rlat = Rlat * (1 / iv_Micro + 1 / im_Micro)
                            Y0 = Y_Centro(i_conci, j_tratti) - 0
                            TSTAB = Rlat * Y0
                            Mstab = Mstab + TSTAB
                        End If
                        '*********************************************************
                        'CONTRIBUTO RESISTENTE DEI TIRANTI
                        '*********************************************************
                        If i_tiranti = 1 Then
                            ' These locals are scoped to this block and recomputed for every
                            ' centre and combination.
                            Dim SenAlpha_Tir As Single, CosAlpha_Tir As Single, Rtir_Def As Single, RTIRORIZ As Single, TSTAB1 As Single
                            SenAlpha_Tir = 0 : CosAlpha_Tir = 0
                            SenAlpha_Tir = Math.Sin(alpha_Tir * Math.PI / 180)
                            CosAlpha_Tir = Math.Cos(alpha_Tir * Math.PI / 180)
                            ' The divisor depends on whether TIPOLOGIA_TIRANTE matches the first
                            ' entry of Tipologie_Tiranti; any other value uses the second row.
                            If TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1) Then
                                Rtir_Def = R_Tiranti(1, 1)
                            Else
                                Rtir_Def = R_Tiranti(2, 1)
                            End If
                            ' Rk_Tirante is divided by the chosen factor and then by int_Tir,
                            ' giving the force used in the moment below.
                            RTIRORIZ = Rk_Tirante / Rtir_Def 'SOLO TIRO LIMITE
                            RTIRORIZ = RTIRORIZ / int_Tir
                            X0 = X_Centro(i_conci, j_tratti) - xo_Tir
                            Y0 = Y_Centro(i_conci, j_tratti) - yo_Tir
                            ' The two components of that force act with arms taken from (xo_Tir,
                            ' yo_Tir). For example, a force of 100 at 15° with Y0 = 4 and X0 = 1
                            ' gives 96.59 × 4 + 25.88 × 1 ≈ 412.2.
                            TSTAB1 = RTIRORIZ * CosAlpha_Tir * Y0 + RTIRORIZ * SenAlpha_Tir * X0
                            Mstab = Mstab + TSTAB1
                        End If
                        ' A negative Ribalt gives a negative factor, which the minimum search will
                        ' then pick. A zero Ribalt gives an infinite or NaN result in Single
                        ' arithmetic, not an exception.
                        FS_Fellenius(i_conci, j_tratti, ISTAB) = Mstab / Ribalt
                        MSTAB_Fellenius(i_conci, j_tratti, ISTAB) = Mstab
                        MRIB_Fellenius(i_conci, j_tratti, ISTAB) = Ribalt
                    End If
                Next j_tratti
            Next i_conci
        Next

        'RICERCA DEL FS MINIMO PER OGNI COMBINAZIONE
        For Each ISTAB In Lista_Comb
            ' Starts from 1,000,000, so a combination whose valid centres all reach that value or
            ' more keeps the sentinel and leaves the minimum centre indices unchanged.
            FsMin_Fellenius(ISTAB) = 1000000
            For i_conci = 0 To Nro_Centri_X - 1
                For j_tratti = 0 To Nro_Centri_Y - 1
                    If Centro_Valido(i_conci, j_tratti) Then
                        ' Strict comparison keeps the first minimum in scan order when several
                        ' centres tie.
                        If FS_Fellenius(i_conci, j_tratti, ISTAB) < FsMin_Fellenius(ISTAB) Then
                            i_c_min_fellenius(ISTAB) = i_conci
                            j_c_min_fellenius(ISTAB) = j_tratti
                            FsMin_Fellenius(ISTAB) = FS_Fellenius(i_conci, j_tratti, ISTAB)
                        End If
                    End If
                Next j_tratti
            Next i_conci
        Next

        For Each ISTAB In Lista_Comb
            ' A combination whose smallest factor is below Fs_Gstab clears the flag. Nothing here
            ' sets it back to True.
            If FsMin_Fellenius(ISTAB) < Fs_Gstab Then
                Tutte_Verifiche_GStab_OK = False
            End If
        Next

    End Sub

End Module
