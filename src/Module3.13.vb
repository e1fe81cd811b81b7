' Sums, for each Type from 1 to Num_Stati_Limite, the force totals RISULTANTE_H and RISULTANTE_V
' and the moment totals MOM_Ribaltante and MOM_Stabilizzante, then derives X_Risultante and
' Risultante for that Type. Each Type adds its contributions in one fixed order: Peso_mat items,
' two terrain area sets, Sovra, QValle, segment thrusts, passive segments, SW and SWV terms, the
' Sottospinta trapezoid, and the FX, FY and Ce lists. Types 1 to 3 scale items by A1_, A2_ or EQU_
' factors. Types 4 to 9 use CSI2 and Csi2_ factors with k_sism or RIB_k_sism multipliers. Callers
' fill the shared module-level input arrays before the call and read the results from module-level
' arrays after it.
Partial Module Module3


    ''' <summary>
    ''' Takes no arguments and returns nothing. It reads shared module state and overwrites the
    ''' Type-indexed result arrays RISULTANTE_H, RISULTANTE_V, MOM_Ribaltante, MOM_Stabilizzante,
    ''' X_Risultante, Y_Risultante and Risultante for Types 1 to Num_Stati_Limite. Every input array
    ''' indexed with Type must already hold a row for each Type the loop visits, including
    ''' S_Stat_Fx, S_Sism_Fx, SW_Fx, SWV_Fx, SigV_W1_Stat and the RIB_ variants. Per-segment arrays
    ''' must reach N_Segmenti, Nro_SegmA or Nro_Segmenti_SottoFalda. A row or index that is missing
    ''' raises IndexOutOfRangeException.
    ''' </summary>
    Sub Calcola_Risultanti()

        ' Type is both the loop counter and the first index of every result array and every
        ' Type-indexed input array. Types 1 to 3 therefore read S_Stat_ rows, Types 4 to 7 read
        ' S_Sism_ rows, and Types 8 and 9 read the RIB_ rows, each at its own row number.
        Dim Type As Integer
        ' img is the 1-based item counter shared by every item loop: Peso_mat, Massa_Terreno,
        ' Massa_TerrenoA, FX, FY and Ce. Each For restarts it from 1, so no loop depends on the
        ' value an earlier loop left behind.
        Dim img As Integer
        ' Indice_Segm counts segments in the thrust, passive and SW loops. Like img, each For
        ' restarts it.
        Dim Indice_Segm As Integer
        ' FzAppoggio holds the factor picked for the current item. It is set before the sign test,
        ' may be replaced inside the branch that runs, and then multiplies the item's force
        ' contribution. The factor that scaled a moment therefore also scales the matching force.
        ' Because it is reassigned at the top of every item, nothing carries over from one item to
        ' the next.
        Dim FzAppoggio As Single

        'I seguenti valori sono tutti da valutare nel verso
        'con il quale vengono presi nei calcoli
        Dim x_min_sovra As Single
        ' These are the Sovra span limits: Xt_tot shifted by x1_Sovra and x2_Sovra, with the upper
        ' limit cut back to x2_Segm(N_Segmenti). Every Case recomputes them from scratch, so
        ' values left over from the previous Type never matter.
        Dim x_max_sovra As Single
        Dim larg_Sovra As Single
        ' Centroid of the Sovra span. x is midway between the limits. y lies on the line through
        ' (Xt_tot, Ht_tot) whose slope is Alpha_Strato(Numstrati). Types 4 to 9 use this y as the
        ' lever arm of the horizontal Sovra term.
        Dim x_baric_sovra As Single
        Dim y_baric_sovra As Single
        Dim Q_sovra As Single 'Da valutare in kN con segno


        'I seguenti valori sono tutti da valutare nel verso
        'con il quale vengono presi nei calcoli
        Dim x_Min_Qvalle As Single
        ' The QValle span runs from XmaxPassiva to X_Intersect. Its width must not be below
        ' Tolleranza, otherwise the rest of the QValle block is skipped for that Type.
        Dim x_Max_Qvalle As Single
        Dim Larg_Qvalle As Single
        ' Centroid of the QValle span. x is midway between the limits. y is measured back from
        ' (X_Intersect, Y_Intersect) along the slope Alpha_Strato_Ant(Numstrati_Ant). Types 4 to 9
        ' use this y as the lever arm of the horizontal QValle term.
        Dim x_baric_Qvalle As Single
        Dim y_baric_Qvalle As Single
        ' Q_QValle_sing is Larg_Qvalle times QValle. At that point the width has already passed
        ' the Tolleranza test, so with a positive Tolleranza its sign follows QValle.
        Dim Q_QValle_sing As Single

        ' Sets how many Types are processed. The outer loop runs from 1 to this value, so with 7
        ' the Case 8 and Case 9 branches never run and none of the RIB_ arrays or RIB_k_sism
        ' values are read.
        Dim Num_Stati_Limite As Integer

        ' Spinte_ko = 1 limits the run to Types 1 to 7. Any other value, for example 0, runs all
        ' nine Types, including the two Cases that read RIB_k_sism_V and RIB_k_sism_H.
        If Spinte_ko = 1 Then
            Num_Stati_Limite = 7
        Else
            Num_Stati_Limite = 9
        End If


        ' One pass per Type. Each pass zeroes its own four totals, adds contributions in the
        ' selected Case, moves any negative MOM_Ribaltante into MOM_Stabilizzante, and then
        ' derives the resultant position and modulus. No Type reads another Type's results, so the
        ' order of passes does not affect the outcome.
        For Type = 1 To Num_Stati_Limite

            'QUI VANNO TUTTE LE CASISTICHE PREVISTE
            'DA "Definizione delle combinazioni"

            RISULTANTE_H(Type) = 0
            ' The reset is required because every contribution below is added to the stored value.
            ' Without it, a second call would sum on top of the previous run's totals for the same
            ' Type and double every result.
            RISULTANTE_V(Type) = 0
            MOM_Ribaltante(Type) = 0
            MOM_Stabilizzante(Type) = 0


            ' Cases 1 to 3 differ only in the factor family: A1_, A2_ or EQU_. Cases 4 to 7 add
            ' k_sism_V and k_sism_H terms, and Cases 8 and 9 add the RIB_ equivalents. Cases 4, 6
            ' and 8 apply (1 - k) to the vertical terms of weights and terrain; Cases 5, 7 and 9
            ' apply (1 + k).
            Select Case Type
                '********************************************************
                Case 1
                    'Valori comb
                    ''Define _EqSLE_R (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_F (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_Q (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'DEFINE _EqSLU_C (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_A (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_S (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_R (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_2k(_EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1))

                    For img = 1 To (Nummat)
                        ' This default stays in place when Tipo_Mat(img) matches none of
                        ' Tipo_Forza(1) to (4), in whichever branch runs. The branch is chosen by
                        ' the sign of Peso_mat times Xg_mat. An item at Xg_mat = 0 therefore falls
                        ' into the second branch.
                        FzAppoggio = A1_1 'Stabilizzanti
                        '*************************************************
                        'Calcolo le forze con i rispettivi coeff. A1 o A2
                        '*************************************************
                        If (Peso_mat(img) * Xg_mat(img) < 0) Then 'Forze Ribaltanti

                            ' The four Ifs are not exclusive. Each match overwrites FzAppoggio, so
                            ' if two Tipo_Forza entries hold the same value the later slot wins.
                            ' This branch uses the even factors A1_2, A1_4, A1_6 and A1_8, one for
                            ' each Tipo_Forza slot.
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = A1_2
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = A1_4
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = A1_6
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = A1_8

                            ' Subtracting the negative product adds a positive amount, so
                            ' MOM_Ribaltante grows. Example: a Tipo_Forza(1) item with Peso_mat
                            ' 10, Xg_mat -2 and A1_2 = 1.3 gives 0 - (10 × -2 × 1.3) = +26.
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Peso_mat(img) * Xg_mat(img) * FzAppoggio
                        End If
                        ' The two tests are complements, so exactly one branch runs for any finite
                        ' product. Whichever factor that branch sets is the one applied to the
                        ' vertical force below.
                        If (Peso_mat(img) * Xg_mat(img) >= 0) Then 'Forze Stabilizzanti
                            ' The odd factors A1_1, A1_3, A1_5 and A1_7 serve this branch, matched
                            ' slot for slot with the even ones above.
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = A1_1
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = A1_3
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = A1_5
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = A1_7

                            ' The product is non-negative here, so this line never lowers
                            ' MOM_Stabilizzante. Example: Peso_mat 50 at Xg_mat 1.2 with A1_1 = 1
                            ' adds 60. An item at Xg_mat 0 adds nothing here but its weight still
                            ' enters RISULTANTE_V.
                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Peso_mat(img) * Xg_mat(img) * FzAppoggio
                        End If
                        ' The vertical total takes the weight times whichever factor the branch
                        ' chose. Continuing the first example, 10 × 1.3 = 13 is added even though
                        ' that item worked against stability.
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + Peso_mat(img) * FzAppoggio
                    Next


                    '********************
                    'Trascuro le Carichi Strutturali
                    'Carichi transitori Ptr no in col. A1 BS

                    'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                    If Num_Aree_Terreno > 0 Then
                        ' Massa_Terreno areas use a fixed pair of factors with no Tipo lookup. The
                        ' factor is A1_2 when Massa_Terreno times Xg_massa_Terreno is negative and
                        ' A1_1 otherwise, and that same factor scales the area's vertical
                        ' contribution.
                        For img = 1 To Num_Aree_Terreno
                            ' The factor is reset for each area so the previous area's value never
                            ' leaks into this one. Whichever branch runs then reassigns it.
                            FzAppoggio = A1_1

                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) < 0) Then 'Forze Ribaltanti
                                FzAppoggio = A1_2 'Ribaltanti
                                ' Example: Massa_Terreno 20 at Xg_massa_Terreno -0.5 with A1_2 =
                                ' 1.3 adds 13 to MOM_Ribaltante and 26 to RISULTANTE_V.
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_Terreno(img) * Xg_massa_Terreno(img) * FzAppoggio
                            End If
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) >= 0) Then 'Forze Ribaltanti
                                FzAppoggio = A1_1 'Stabilizzanti
                                ' Example: Massa_Terreno 40 at Xg_massa_Terreno 2 with A1_1 = 1
                                ' adds 80 to MOM_Stabilizzante and 40 to RISULTANTE_V.
                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_Terreno(img) * Xg_massa_Terreno(img) * FzAppoggio
                            End If
                            ' This is added for every area whatever its lever arm, so an area
                            ' centred on x = 0 still loads RISULTANTE_V with its mass times A1_1.
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_Terreno(img) * FzAppoggio
                        Next
                    End If

                    ' Massa_TerrenoA areas count only when Numstrati_Ant is positive, both
                    ' Considera_Terreno_Anteriore and Considera_Terreno_Su_Fondazione are true,
                    ' and Num_Aree_TerrenoA is positive. All nine Cases use the same gate, so
                    ' switching either flag off removes these areas from every Type.
                    If Numstrati_Ant > 0 Then
                        'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                        If (Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione) And Num_Aree_TerrenoA > 0 Then
                            For img = 1 To Num_Aree_TerrenoA
                                ' The factor rule is the same as for Massa_Terreno: A1_2 for a
                                ' negative moment product and A1_1 otherwise. The reset here keeps
                                ' each area independent of the one before.
                                FzAppoggio = A1_1

                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) < 0) Then 'Forze Ribaltanti
                                    FzAppoggio = A1_2 'Ribaltanti
                                    ' Example: Massa_TerrenoA 15 at Xg_massa_TerrenoA -1 with A1_2
                                    ' = 1.3 adds 19.5 to MOM_Ribaltante.
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) >= 0) Then 'Forze Ribaltanti
                                    FzAppoggio = A1_1 'Stabilizzanti
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                ' The vertical contribution uses the factor of the branch that
                                ' ran, so the area in the example above adds 19.5 here as well.
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_TerrenoA(img) * FzAppoggio
                            Next
                        End If
                    End If

                    'CONSIDERO SOVRACCARICO
                    If Sovra <> 0 Then
                        ' Sovra is positioned relative to Xt_tot. Example: Xt_tot 3, x1_Sovra 0
                        ' and x2_Sovra 10 give the limits 3 and 13 before the clip below.
                        x_min_sovra = Xt_tot + x1_Sovra
                        x_max_sovra = Xt_tot + x2_Sovra
                        ' If the start lies at or beyond x2_Segm(N_Segmenti), the whole Sovra
                        ' block is skipped for this Type, so a load placed past the last segment
                        ' contributes nothing. The empty Then keeps x_max_sovra unchanged when it
                        ' already lies inside that bound.
                        If x_min_sovra < x2_Segm(N_Segmenti) Then
                            If x_max_sovra < x2_Segm(N_Segmenti) Then
                            Else
                                ' Clips the end to x2_Segm(N_Segmenti). With the limits 3 and 13
                                ' and x2_Segm(N_Segmenti) = 8, the end becomes 8.
                                x_max_sovra = x2_Segm(N_Segmenti)
                            End If

                            ' In that example the width is 8 - 3 = 5. The start test above
                            ' guarantees the start is below the clipped end, so the width stays
                            ' positive.
                            larg_Sovra = x_max_sovra - x_min_sovra
                            ' The midpoint, 5.5 in the example, is the lever arm for both moment
                            ' sums and for the sign test below.
                            x_baric_sovra = (x_max_sovra + x_min_sovra) / 2
                            ' Alpha_Strato is in degrees and is converted to radians for Math.Tan.
                            ' With Ht_tot 4 and Alpha_Strato(Numstrati) = 0 the height is 4. At 45
                            ' degrees it is 4 + (5.5 - 3) × 1 = 6.5.
                            y_baric_sovra = Ht_tot + (x_baric_sovra - Xt_tot) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)

                            ' Width times Sovra: 5 × 10 = 50 in the running example. A negative
                            ' Sovra gives a negative Q_sovra, which can move the load into the
                            ' other moment branch.
                            Q_sovra = larg_Sovra * Sovra

                            ' The default A1_5 is kept whenever Tipo_Sovra matches none of the
                            ' Tipo_Forza slots, in the ribaltante branch as well as the
                            ' stabilising one.
                            FzAppoggio = A1_5
                            'Ribaltante
                            If Q_sovra * x_baric_sovra < 0 Then
                                ' Even factors are used in this branch. As with the Peso_mat
                                ' items, the last matching slot wins.
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = A1_2
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = A1_4
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = A1_6
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = A1_8

                                ' Example: Q_sovra 50 at x_baric_sovra -1 gives a product of -50.
                                ' For a Tipo_Forza(3) load with A1_6 = 1.5, MOM_Ribaltante gains
                                ' 75 and RISULTANTE_V below also gains 75.
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * x_baric_sovra * FzAppoggio
                            End If
                            'Stabilizzante
                            If Q_sovra * x_baric_sovra >= 0 Then
                                ' The stabilising factors are A1_1, A1_3, A1_5 and A1_7. A load
                                ' centred exactly on x = 0 lands in this branch because the test
                                ' is >= 0.
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = A1_1
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = A1_3
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = A1_5
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = A1_7

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * x_baric_sovra * FzAppoggio
                            End If
                            ' Adds the vertical force of the load times its factor. In the 5.5
                            ' example with A1_5 = 1.5, RISULTANTE_V gains 75 and MOM_Stabilizzante
                            ' has gained 50 × 5.5 × 1.5 = 412.5.
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * FzAppoggio

                        End If
                    End If

                    'CONSIDERO Q_Valle
                    If QValle <> 0 Then
                        ' QValle is used only when both terrain flags are on. Otherwise it is
                        ' ignored in every Type even when non-zero.
                        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
                            ' Example: XmaxPassiva 1 and X_Intersect 4 give a width of 3. If
                            ' X_Intersect were below XmaxPassiva, the width would be negative and
                            ' fail the Tolleranza test below.
                            x_Min_Qvalle = XmaxPassiva
                            x_Max_Qvalle = X_Intersect
                            Larg_Qvalle = x_Max_Qvalle - x_Min_Qvalle
                            'Se larghezza strato è minore di Tolleranza esci
                            If Larg_Qvalle < Tolleranza Then
                                ' Jumps straight to uscita1, which skips only the remainder of the
                                ' QValle block; the earth thrust and all later terms still run.
                                ' Each Case has its own label name because labels must be unique
                                ' within a Sub.
                                GoTo uscita1
                            End If

                            ' With a width of 3 and QValle 2, the resultant is 6.
                            Q_QValle_sing = Larg_Qvalle * QValle

                            ' The midpoint is 2.5 in that example and serves as the lever arm for
                            ' the moment sums.
                            x_baric_Qvalle = (x_Max_Qvalle + x_Min_Qvalle) / 2
                            ' The height is measured back from X_Intersect along
                            ' Alpha_Strato_Ant(Numstrati_Ant), converted from degrees. With
                            ' Y_Intersect 1, a 45 degree slope and x 2.5, it is 1 + (4 - 2.5) × 1
                            ' = 2.5.
                            y_baric_Qvalle = Y_Intersect + (X_Intersect - x_baric_Qvalle) * Math.Tan(Alpha_Strato_Ant(Numstrati_Ant) * Math.PI / 180)

                            ' The default A1_5 holds when Tipo_QValle matches no Tipo_Forza slot.
                            FzAppoggio = A1_5
                            'Ribaltante
                            If Q_QValle_sing * x_baric_Qvalle < 0 Then
                                ' Even factors are used for the ribaltante branch, and the last
                                ' matching slot wins.
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = A1_2
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = A1_4
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = A1_6
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = A1_8

                                ' Example: Q_QValle_sing 6 at x_baric_Qvalle -2.5 gives -15. With
                                ' A1_2 = 1.3 for Tipo_Forza(1), MOM_Ribaltante gains 19.5.
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * x_baric_Qvalle * FzAppoggio
                            End If
                            'Stabilizzante
                            If Q_QValle_sing * x_baric_Qvalle >= 0 Then
                                ' Odd factors are used for the stabilising branch. A centroid at x
                                ' = 0 lands here.
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = A1_1
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = A1_3
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = A1_5
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = A1_7

                                ' Example: Q_QValle_sing 6 at x_baric_Qvalle 2.5 with A1_5 = 1.5
                                ' adds 6 × 2.5 × 1.5 = 22.5.
                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * x_baric_Qvalle * FzAppoggio
                            End If
                            ' The vertical share of the same example is 6 × 1.5 = 9.
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * FzAppoggio

                        End If


                    End If

' Target of the Tolleranza jump. Everything below runs for Type 1 whether or not QValle was
' applied.
uscita1:

                    'Spinta delle terre
                    For Indice_Segm = 1 To N_Segmenti
                        ' Segment thrust arrives already scaled in S_Stat_Fx and S_Stat_Fy for
                        ' this Type, so no factor is applied here. Fx enters RISULTANTE_H with its
                        ' own sign.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + S_Stat_Fx(Type, Indice_Segm)
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + S_Stat_Fy(Type, Indice_Segm)

                        ' Fx times its height S_Stat_Py goes straight into MOM_Ribaltante with its
                        ' sign, not split by sign as the weights are. A net negative total is
                        ' moved across after the Select.
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + S_Stat_Fx(Type, Indice_Segm) * S_Stat_Py(Type, Indice_Segm)
                        ' Fy acting at S_Stat_Px reduces MOM_Ribaltante. Example: Fx 30 at Py 2
                        ' and Fy 10 at Px 1.5 give 60 - 15 = 45 for that segment.
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - S_Stat_Fy(Type, Indice_Segm) * S_Stat_Px(Type, Indice_Segm)
                    Next

                    '*****************************************************************
                    If Numstrati_Ant > 0 Then
                        ' Passive segments are added only when Numstrati_Ant is positive,
                        ' Spinte_ko = 1, Considera_Resistenza_Passiva and
                        ' Considera_Terreno_Anteriore are true, and Nro_SegmA is positive. If any
                        ' one of these fails, the block adds nothing.
                        If Spinte_ko = 1 Then
                            If (Considera_Resistenza_Passiva = True) Then
                                'Spinta passiva del terreno

                                If (Considera_Terreno_Anteriore = True) Then
                                    If (Nro_SegmA > 0) Then
                                        For Indice_Segm = 1 To Nro_SegmA
                                            ' With Considera_Terreno_Su_Fondazione false, a
                                            ' segment whose y1_SegmA is at or above YmaxPassiva -
                                            ' Tolleranza is left out. With the flag true, every
                                            ' segment from 1 to Nro_SegmA counts.
                                            If Considera_Terreno_Su_Fondazione = False Then
                                                'Se considera_Terreno_su_fondazione=0 non considera la resist. passiva
                                                'al disotto di unaquota inferiore alla YmaxPassivaWithTincrR=Ymax-Tincr_Res_Pass_Rid
                                                If (y1_SegmA(Indice_Segm) >= YmaxPassiva - Tolleranza) Then
                                                    ' GoTo End_for1 jumps to the label placed just
                                                    ' before Next, which moves on to the next segment.
                                                    GoTo End_for1
                                                End If
                                            End If

                                            ' SV_Stat_FX is subtracted, so a positive passive FX
                                            ' moves RISULTANTE_H the opposite way from a positive
                                            ' S_Stat_Fx.
                                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - SV_Stat_FX(Type, Indice_Segm)
                                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + SV_Stat_FY(Type, Indice_Segm)

                                            ' Both passive terms are added to MOM_Stabilizzante.
                                            ' Example: FX 20 at Py 0.5 and FY 4 at Px 0.2 add 10 +
                                            ' 0.8 = 10.8.
                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SV_Stat_FX(Type, Indice_Segm) * SV_Stat_Py(Type, Indice_Segm)
                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SV_Stat_FY(Type, Indice_Segm) * SV_Stat_Px(Type, Indice_Segm)
' The label sits on the loop's last, empty statement so that the GoTo above lands on Next.
End_for1:
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    If Hw > 0 Then
                        '*******************************************
                        'MODIFICATO 29/01/1998
                        'PER TENER CONTO  DELLA PRESENZA DEL SISMA
                        'NELLE SPINTE IDROSTATICHE
                        'NELLE COMBINAZIONI CON SISMA TALI SPINTE
                        '                                                                          ' VANNO PRESE PER UN VALORE COSTANTE
                        '*******************************************
                        For Indice_Segm = 1 To Nro_Segmenti_SottoFalda
                            ' This loop runs only for Hw > 0. SW_Fx and SW_Fy are per-segment
                            ' values up to Nro_Segmenti_SottoFalda. They follow the segment thrust
                            ' sign rules: Fx·Py adds to MOM_Ribaltante and Fy·Px subtracts from
                            ' it.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + SW_Fx(Type, Indice_Segm)
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + SW_Fy(Type, Indice_Segm)
                            ' Example: SW_Fx 12 at SW_Py 1 with SW_Fy 0 adds 12 to RISULTANTE_H
                            ' and 12 to MOM_Ribaltante.
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + SW_Fx(Type, Indice_Segm) * SW_Py(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - SW_Fy(Type, Indice_Segm) * SW_Px(Type, Indice_Segm)
                        Next
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    'Si è esaminato il caso SLU Turkstra
                    If HwA > 0 Then
                        ' HwA > 0 adds a single term per Type, not one per segment. SWV_Fx lowers
                        ' RISULTANTE_H, and its moment about SWV_Py goes to MOM_Stabilizzante.
                        ' RISULTANTE_V is untouched.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) - SWV_Fx(Type)
                        ' Example: SWV_Fx 8 at SWV_Py 0.6 removes 8 from RISULTANTE_H and adds 4.8
                        ' to MOM_Stabilizzante.
                        MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SWV_Fx(Type) * SWV_Py(Type)
                    End If
                    '****************************************************************
                    'SOTTOSPINTA AL DIAGRAMMA DI POSSIBILI MANPANI
                    'ANTROPICI (W1+W2)
                    If Considera_Sottospinta = 1 Then
                        ' Computed only when Considera_Sottospinta = 1 and Hw or HwA is positive.
                        ' The diagram spans X(1, 1) to X(1, 2). Each end ordinate is zero when its
                        ' own flag is not positive, which turns the trapezoid into a triangle.
                        If Hw > 0 Or HwA > 0 Then
                            ' These locals are scoped to this If block, which is why every Case
                            ' can declare them again under the same names.
                            Dim SigV_W1_2_valle As Single
                            Dim SigV_W1_2_monte As Single
                            Dim x_valle, x_monte As Single
                            Dim Sist_W1_2 As Single
                            Dim y_Sist_W1_2 As Single
                            Dim my_W1_2 As Single

                            ' x_valle and x_monte are the two ends of the diagram; its length is
                            ' x_monte - x_valle.
                            x_valle = X(1, 1)
                            x_monte = X(1, 2)

                            'Componenti Verticali da W1
                            If HwA > 0 Then SigV_W1_2_valle = SigV_W1_Stat(Type) Else SigV_W1_2_valle = 0
                            ' The ordinates come from SigV_W1_Stat(Type) and Sig_W1_Stat(Type, 1),
                            ' so each Type can carry different values.
                            If Hw > 0 Then SigV_W1_2_monte = Sig_W1_Stat(Type, 1) Else SigV_W1_2_monte = 0

                            'Area Diagramma
                            Sist_W1_2 = 0.5 * (SigV_W1_2_valle + SigV_W1_2_monte) * (x_monte - x_valle)
                            'Momento dVis rispetto al Zsc=Calcolare Zsc  e lo specifica delle coord. del punto rispetto a quale si calcolano i momenti
                            my_W1_2 = 0.5 * SigV_W1_2_valle * (x_monte - x_valle) ^ 2
                            ' Moment of the trapezoid about x_valle: the rectangle a·L·L/2 plus
                            ' the triangle (b - a)·L/2 acting at 2L/3. Example: a 10, b 20 and L 3
                            ' give an area of 45 and a moment of 45 + 30 = 75.
                            my_W1_2 = my_W1_2 + 0.5 * (SigV_W1_2_monte - SigV_W1_2_valle) * (x_monte - x_valle) * 2 / 3 * (x_monte - x_valle)
                            'Baricentro
                            y_Sist_W1_2 = my_W1_2 / Sist_W1_2

                            ' The centroid above is the moment divided by the area: 75 / 45 ≈
                            ' 1.667 from x_valle, which matches L(a + 2b)/(3(a + b)). The area is
                            ' then removed from RISULTANTE_V.
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - Sist_W1_2
                            ' Area times centroid equals my_W1_2, so MOM_Ribaltante gains 75 in
                            ' the example. The lever arm is measured from x_valle.
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Sist_W1_2 * y_Sist_W1_2

                        End If

                    End If
                    '*****************************************
                    '*****************************************************************
                    '*****************************************************************
                    If Num_FX > 0 Then
                        ' An FX force counts as ribaltante when FX times y_FX is negative, or when
                        ' the product is zero and FX is negative. It counts as stabilising when
                        ' the product is positive, or zero with FX positive. FX = 0 enters neither
                        ' branch and adds nothing.
                        For img = 1 To (Num_FX)
                            ' The default A1_6 remains if Tipo_FX(img) matches no Tipo_Forza slot.
                            FzAppoggio = A1_6
                            If (FX(img) * y_FX(img) < 0) Or (FX(img) * y_FX(img) = 0 And FX(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = A1_2
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = A1_4
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = A1_6
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = A1_8

                                ' Example: FX -5 at y_FX 2 with A1_4 = 1.5 for Tipo_Forza(2) gives
                                ' a product of -10. MOM_Ribaltante gains 15, and RISULTANTE_H
                                ' gains 7.5 below.
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - FX(img) * y_FX(img) * FzAppoggio
                            End If
                            ' And binds tighter than Or, so this reads as a positive product, or a
                            ' zero product with FX positive. A force at y_FX = 0 has no moment but
                            ' still picks its branch, and its factor, from the sign of FX alone.
                            If (FX(img) * y_FX(img) > 0 Or FX(img) * y_FX(img) = 0 And FX(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = A1_1
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = A1_3
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = A1_5
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = A1_7

                                ' Example: FX 5 at y_FX 2 with A1_3 = 1 adds 10 to
                                ' MOM_Stabilizzante and removes 5 from RISULTANTE_H.
                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + FX(img) * y_FX(img) * FzAppoggio
                            End If

                            ' FX is subtracted, so a positive FX lowers RISULTANTE_H, the reverse
                            ' of how S_Stat_Fx enters.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - FX(img) * FzAppoggio
                        Next
                    End If
                    If Num_FY > 0 Then
                        For img = 1 To Num_FY
                            ' FY uses the reverse sign test from FX. A positive FY times x_FY is
                            ' ribaltante and is added; a negative product is stabilising and is
                            ' subtracted, so both sums grow. FY = 0 matches neither branch and
                            ' this default scales a zero force.
                            FzAppoggio = A1_6
                            If (FY(img) * x_FY(img) > 0 Or FY(img) * x_FY(img) = 0 And FY(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = A1_2
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = A1_4
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = A1_6
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = A1_8

                                ' Example: FY 4 at x_FY 3 with A1_2 = 1.3 adds 12 × 1.3 = 15.6.
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + FY(img) * x_FY(img) * FzAppoggio
                            End If
                            If (FY(img) * x_FY(img) < 0 Or FY(img) * x_FY(img) = 0 And FY(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = A1_1
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = A1_3
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = A1_5
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = A1_7

                                ' Example: FY -4 at x_FY 3 gives a product of -12. With A1_1 = 1
                                ' this adds 12 to MOM_Stabilizzante and, below, 4 to RISULTANTE_V.
                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) - FY(img) * x_FY(img) * FzAppoggio
                            End If

                            ' FY is subtracted from RISULTANTE_V, so a negative FY adds to the
                            ' vertical total, as in the example.
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - FY(img) * FzAppoggio
                        Next
                    End If

                    '**************************************************
                    'CENTRI DI SPINTA
                    'CENTRI DI SPINTA
                    If Num_Ce > 0 Then
                        ' Ce entries are moments with no force attached. Ce <= 0 is subtracted
                        ' into MOM_Ribaltante and Ce > 0 is added to MOM_Stabilizzante, so both
                        ' sums grow. A zero Ce takes the ribaltante branch and adds zero.
                        For img = 1 To Num_Ce
                            FzAppoggio = A1_6
                            If Ce(img) <= 0 Then 'Forze Ribaltanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = A1_2
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = A1_4
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = A1_6
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = A1_8

                                ' Example: Ce -20 with A1_8 = 1.5 for Tipo_Forza(4) adds 30 to
                                ' MOM_Ribaltante.
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Ce(img) * FzAppoggio
                            End If
                            If Ce(img) > 0 Then 'Forze Stabilizzanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = A1_1
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = A1_3
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = A1_5
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = A1_7

                                ' Example: Ce 20 with A1_7 = 1 adds 20. No Ce ever changes
                                ' RISULTANTE_H or RISULTANTE_V.
                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Ce(img) * FzAppoggio
                            End If
                        Next
                    End If

                    '******************************************************
                Case 2


                    'Valori comb
                    ''Define _EqSLE_R (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_F (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_Q (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'DEFINE _EqSLU_C (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_A (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_S (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_R (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_2k(_EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1))

                    For img = 1 To (Nummat)
                        ' Case 2 repeats Case 1 step for step with the A2_ factors. A2_1 is the
                        ' default and applies to unmatched items, even A2_ factors serve the
                        ' ribaltante branch and odd ones the stabilising branch. Changing Case 1
                        ' without mirroring the change here makes Types 1 and 2 diverge.
                        FzAppoggio = A2_1 'Stabilizzanti
                        '*************************************************
                        'Calcolo le forze con i rispettivi coeff. A1 o A2
                        '*************************************************
                        If (Peso_mat(img) * Xg_mat(img) < 0) Then 'Forze Ribaltanti

                            ' Example: a Tipo_Forza(4) item with Peso_mat 8 at Xg_mat -1 and A2_8
                            ' = 1.2 adds 9.6 to MOM_Ribaltante and 9.6 to RISULTANTE_V.
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = A2_2
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = A2_4
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = A2_6
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = A2_8

                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Peso_mat(img) * Xg_mat(img) * FzAppoggio
                        End If
                        ' The complementary test means exactly one branch sets the factor used on
                        ' the weight below.
                        If (Peso_mat(img) * Xg_mat(img) >= 0) Then 'Forze Stabilizzanti
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = A2_1
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = A2_3
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = A2_5
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = A2_7

                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Peso_mat(img) * Xg_mat(img) * FzAppoggio
                        End If
                        ' As in Case 1, this adds the weight times the factor of whichever branch
                        ' ran.
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + Peso_mat(img) * FzAppoggio
                    Next


                    '********************
                    'Trascuro le Carichi Strutturali
                    'Carichi transitori Ptr no in col. A1 BS

                    'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                    If Num_Aree_Terreno > 0 Then
                        ' Terrain areas use A2_2 for a negative moment product and A2_1 otherwise,
                        ' with no Tipo lookup.
                        For img = 1 To Num_Aree_Terreno
                            FzAppoggio = A2_1

                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) < 0) Then 'Forze Ribaltanti
                                FzAppoggio = A2_2 'Ribaltanti
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_Terreno(img) * Xg_massa_Terreno(img) * FzAppoggio
                            End If
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) >= 0) Then 'Forze Ribaltanti
                                FzAppoggio = A2_1 'Stabilizzanti
                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_Terreno(img) * Xg_massa_Terreno(img) * FzAppoggio
                            End If
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_Terreno(img) * FzAppoggio
                        Next
                    End If

                    ' The Massa_TerrenoA gate is the same as in Case 1.
                    If Numstrati_Ant > 0 Then
                        'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                        If (Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione) And Num_Aree_TerrenoA > 0 Then
                            For img = 1 To Num_Aree_TerrenoA
                                ' The factor is reset per area; A2_2 or A2_1 then follows from the
                                ' moment sign.
                                FzAppoggio = A2_1

                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) < 0) Then 'Forze Ribaltanti
                                    FzAppoggio = A2_2 'Ribaltanti
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) >= 0) Then 'Forze Ribaltanti
                                    FzAppoggio = A2_1 'Stabilizzanti
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_TerrenoA(img) * FzAppoggio
                            Next
                        End If
                    End If

                    'CONSIDERO SOVRACCARICO
                    If Sovra <> 0 Then
                        ' The Sovra span is recomputed exactly as in Case 1, with the same skip
                        ' when the start lies past x2_Segm(N_Segmenti).
                        x_min_sovra = Xt_tot + x1_Sovra
                        x_max_sovra = Xt_tot + x2_Sovra
                        If x_min_sovra < x2_Segm(N_Segmenti) Then
                            If x_max_sovra < x2_Segm(N_Segmenti) Then
                            Else
                                x_max_sovra = x2_Segm(N_Segmenti)
                            End If

                            larg_Sovra = x_max_sovra - x_min_sovra
                            x_baric_sovra = (x_max_sovra + x_min_sovra) / 2
                            y_baric_sovra = Ht_tot + (x_baric_sovra - Xt_tot) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)

                            Q_sovra = larg_Sovra * Sovra

                            ' The default A2_5 applies to an unmatched Tipo_Sovra.
                            FzAppoggio = A2_5
                            'Ribaltante
                            If Q_sovra * x_baric_sovra < 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = A2_2
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = A2_4
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = A2_6
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = A2_8

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * x_baric_sovra * FzAppoggio
                            End If
                            'Stabilizzante
                            If Q_sovra * x_baric_sovra >= 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = A2_1
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = A2_3
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = A2_5
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = A2_7

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * x_baric_sovra * FzAppoggio
                            End If
                            ' Example: Q_sovra 50 with A2_5 = 1.3 adds 65 to RISULTANTE_V.
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * FzAppoggio

                        End If
                    End If

                    'CONSIDERO Q_Valle
                    If QValle <> 0 Then
                        ' QValle is handled with A2_ factors. If the width fails Tolleranza,
                        ' control goes to uscita2.
                        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
                            x_Min_Qvalle = XmaxPassiva
                            x_Max_Qvalle = X_Intersect
                            Larg_Qvalle = x_Max_Qvalle - x_Min_Qvalle
                            'Se larghezza strato è minore di Tolleranza esci
                            If Larg_Qvalle < Tolleranza Then
                                ' uscita2 is this Case's own exit label. The Case 1 label cannot
                                ' be reused.
                                GoTo uscita2
                            End If

                            Q_QValle_sing = Larg_Qvalle * QValle

                            x_baric_Qvalle = (x_Max_Qvalle + x_Min_Qvalle) / 2
                            y_baric_Qvalle = Y_Intersect + (X_Intersect - x_baric_Qvalle) * Math.Tan(Alpha_Strato_Ant(Numstrati_Ant) * Math.PI / 180)

                            ' The default A2_5 applies when Tipo_QValle matches no slot.
                            FzAppoggio = A2_5
                            'Ribaltante
                            If Q_QValle_sing * x_baric_Qvalle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = A2_2
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = A2_4
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = A2_6
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = A2_8

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * x_baric_Qvalle * FzAppoggio
                            End If
                            'Stabilizzante
                            If Q_QValle_sing * x_baric_Qvalle >= 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = A2_1
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = A2_3
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = A2_5
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = A2_7

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * x_baric_Qvalle * FzAppoggio
                            End If
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * FzAppoggio

                        End If
                    End If
' Everything below runs for Type 2 whether or not QValle was applied.
uscita2:

                    'Spinta delle terre
                    For Indice_Segm = 1 To N_Segmenti
                        ' Reads row 2 of the S_Stat_ arrays, which must already hold Type 2
                        ' values.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + S_Stat_Fx(Type, Indice_Segm)
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + S_Stat_Fy(Type, Indice_Segm)

                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + S_Stat_Fx(Type, Indice_Segm) * S_Stat_Py(Type, Indice_Segm)
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - S_Stat_Fy(Type, Indice_Segm) * S_Stat_Px(Type, Indice_Segm)
                    Next

                    '*****************************************************************
                    If Numstrati_Ant > 0 Then
                        ' The passive block matches Case 1, using the SV_Stat_ rows for Type 2 and
                        ' End_for2 to skip segments.
                        If Spinte_ko = 1 Then
                            If (Considera_Resistenza_Passiva = True) Then
                                'Spinta passiva del terreno

                                If (Considera_Terreno_Anteriore = True) Then
                                    If (Nro_SegmA > 0) Then
                                        For Indice_Segm = 1 To Nro_SegmA
                                            If Considera_Terreno_Su_Fondazione = False Then
                                                'Se considera_Terreno_su_fondazione=0 non considera la resist. passiva
                                                'al disotto di unaquota inferiore alla YmaxPassivaWithTincrR=Ymax-Tincr_Res_Pass_Rid
                                                If (y1_SegmA(Indice_Segm) >= YmaxPassiva - Tolleranza) Then
                                                    ' Jumps to End_for2, which moves on to the next
                                                    ' passive segment.
                                                    GoTo End_for2
                                                End If
                                            End If

                                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - SV_Stat_FX(Type, Indice_Segm)
                                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + SV_Stat_FY(Type, Indice_Segm)

                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SV_Stat_FX(Type, Indice_Segm) * SV_Stat_Py(Type, Indice_Segm)
                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SV_Stat_FY(Type, Indice_Segm) * SV_Stat_Px(Type, Indice_Segm)
End_for2:
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    End If
                    '*****************************************************************
                    '*****************************************************************


                    If Hw > 0 Then
                        '*******************************************
                        'MODIFICATO 29/01/1998
                        'PER TENER CONTO  DELLA PRESENZA DEL SISMA
                        'NELLE SPINTE IDROSTATICHE
                        'NELLE COMBINAZIONI CON SISMA TALI SPINTE
                        '                                                                          ' VANNO PRESE PER UN VALORE COSTANTE
                        '*******************************************
                        For Indice_Segm = 1 To Nro_Segmenti_SottoFalda
                            ' Uses the SW_ rows for Type 2, with the same sign rules as Case 1.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + SW_Fx(Type, Indice_Segm)
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + SW_Fy(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + SW_Fx(Type, Indice_Segm) * SW_Py(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - SW_Fy(Type, Indice_Segm) * SW_Px(Type, Indice_Segm)
                        Next
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    'Si è esaminato il caso SLU Turkstra
                    If HwA > 0 Then
                        ' SWV_Fx for Type 2 is applied the same way: it lowers H and adds its
                        ' moment about SWV_Py to the stabilising sum.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) - SWV_Fx(Type)
                        MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SWV_Fx(Type) * SWV_Py(Type)
                    End If
                    '****************************************************************
                    'SOTTOSPINTA AL DIAGRAMMA DI POSSIBILI MANPANI
                    'ANTROPICI (W1+W2)
                    If Considera_Sottospinta = 1 Then
                        If Hw > 0 Or HwA > 0 Then
                            Dim SigV_W1_2_valle As Single
                            Dim SigV_W1_2_monte As Single
                            Dim x_valle, x_monte As Single
                            Dim Sist_W1_2 As Single
                            Dim y_Sist_W1_2 As Single
                            Dim my_W1_2 As Single

                            ' The trapezoid ends come from X(1, 1) and X(1, 2), as in Case 1.
                            x_valle = X(1, 1)
                            x_monte = X(1, 2)

                            'Componenti Verticali da W1
                            If HwA > 0 Then SigV_W1_2_valle = SigV_W1_Stat(Type) Else SigV_W1_2_valle = 0
                            If Hw > 0 Then SigV_W1_2_monte = Sig_W1_Stat(Type, 1) Else SigV_W1_2_monte = 0

                            'Area Diagramma
                            Sist_W1_2 = 0.5 * (SigV_W1_2_valle + SigV_W1_2_monte) * (x_monte - x_valle)
                            'Momento dVis rispetto al Zsc=Calcolare Zsc  e lo specifica delle coord. del punto rispetto a quale si calcolano i momenti
                            my_W1_2 = 0.5 * SigV_W1_2_valle * (x_monte - x_valle) ^ 2
                            ' Example with a = 0 (HwA not positive), b 12 and L 2: area 12, moment
                            ' 0 + 0.5 × 12 × 2 × 2/3 × 2 = 16, centroid 16 / 12 ≈ 1.333, which is
                            ' two thirds of L as for a triangle.
                            my_W1_2 = my_W1_2 + 0.5 * (SigV_W1_2_monte - SigV_W1_2_valle) * (x_monte - x_valle) * 2 / 3 * (x_monte - x_valle)
                            'Baricentro
                            y_Sist_W1_2 = my_W1_2 / Sist_W1_2

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - Sist_W1_2
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Sist_W1_2 * y_Sist_W1_2

                        End If

                    End If
                    '*****************************************
                    '*****************************************************************
                    '*****************************************************************
                    If Num_FX > 0 Then
                        For img = 1 To (Num_FX)
                            ' The default A2_6 applies to an unmatched Tipo_FX.
                            FzAppoggio = A2_6
                            If (FX(img) * y_FX(img) < 0) Or (FX(img) * y_FX(img) = 0 And FX(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = A2_2
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = A2_4
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = A2_6
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = A2_8

                                ' Example: FX -3 at y_FX 1.5 with A2_2 = 1.1 adds 4.95 to
                                ' MOM_Ribaltante, and RISULTANTE_H gains 3.3 below.
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - FX(img) * y_FX(img) * FzAppoggio
                            End If
                            If (FX(img) * y_FX(img) > 0 Or FX(img) * y_FX(img) = 0 And FX(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = A2_1
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = A2_3
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = A2_5
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = A2_7

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + FX(img) * y_FX(img) * FzAppoggio
                            End If

                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - FX(img) * FzAppoggio
                        Next
                    End If

                    If Num_FY > 0 Then
                        For img = 1 To Num_FY
                            FzAppoggio = A2_6
                            ' The FY sign rule is the same as in Case 1, now with A2_ factors.
                            If (FY(img) * x_FY(img) > 0 Or FY(img) * x_FY(img) = 0 And FY(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = A2_2
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = A2_4
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = A2_6
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = A2_8

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + FY(img) * x_FY(img) * FzAppoggio
                            End If
                            If (FY(img) * x_FY(img) < 0 Or FY(img) * x_FY(img) = 0 And FY(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = A2_1
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = A2_3
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = A2_5
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = A2_7

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) - FY(img) * x_FY(img) * FzAppoggio
                            End If

                            ' FY is subtracted from RISULTANTE_V, so a positive FY lowers the
                            ' vertical total.
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - FY(img) * FzAppoggio
                        Next
                    End If
                    '**************************************************
                    'CENTRI DI SPINTA
                    'CENTRI DI SPINTA
                    If Num_Ce > 0 Then
                        For img = 1 To Num_Ce
                            ' Ce uses A2_ factors, with A2_6 as the default.
                            FzAppoggio = A2_6
                            If Ce(img) <= 0 Then 'Forze Ribaltanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = A2_2
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = A2_4
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = A2_6
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = A2_8

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Ce(img) * FzAppoggio
                            End If
                            If Ce(img) > 0 Then 'Forze Stabilizzanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = A2_1
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = A2_3
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = A2_5
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = A2_7

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Ce(img) * FzAppoggio
                            End If
                        Next
                    End If

                    '******************************************************
                Case 3


                    'Valori comb
                    ''Define _EqSLE_R (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_F (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_Q (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'DEFINE _EqSLU_C (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_A (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_S (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_R (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_2k(_EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1))

                    For img = 1 To (Nummat)
                        ' Case 3 repeats the Case 1 sequence with the EQU_ factor family. EQU_1 is
                        ' the default and applies to unmatched items, even EQU_ factors serve the
                        ' ribaltante branch and odd ones the stabilising branch. It still reads
                        ' the S_Stat_, SV_Stat_, SW_ and SWV_ arrays, now at row 3.
                        FzAppoggio = EQU_1 'Stabilizzanti
                        '*************************************************
                        'Calcolo le forze con i rispettivi coeff. A1 o A2
                        '*************************************************
                        If (Peso_mat(img) * Xg_mat(img) < 0) Then 'Forze Ribaltanti

                            ' Example: Peso_mat 12 at Xg_mat -1 with EQU_2 = 1.1 for Tipo_Forza(1)
                            ' adds 13.2 to MOM_Ribaltante.
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = EQU_2
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = EQU_4
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = EQU_6
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = EQU_8

                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Peso_mat(img) * Xg_mat(img) * FzAppoggio
                        End If
                        ' Exactly one of the two branches runs for a finite product.
                        If (Peso_mat(img) * Xg_mat(img) >= 0) Then 'Forze Stabilizzanti
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = EQU_1
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = EQU_3
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = EQU_5
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = EQU_7

                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Peso_mat(img) * Xg_mat(img) * FzAppoggio
                        End If
                        ' The weight goes into RISULTANTE_V scaled by the factor just chosen, so
                        ' 13.2 in the example above.
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + Peso_mat(img) * FzAppoggio
                    Next


                    '********************
                    'Trascuro le Carichi Strutturali
                    'Carichi transitori Ptr no in col. A1 BS

                    'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                    If Num_Aree_Terreno > 0 Then
                        For img = 1 To Num_Aree_Terreno
                            ' Terrain areas use EQU_2 or EQU_1 according to the sign of the moment
                            ' product.
                            FzAppoggio = EQU_1

                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) < 0) Then 'Forze Ribaltanti
                                FzAppoggio = EQU_2 'Ribaltanti
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_Terreno(img) * Xg_massa_Terreno(img) * FzAppoggio
                            End If
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) >= 0) Then 'Forze Ribaltanti
                                FzAppoggio = EQU_1 'Stabilizzanti
                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_Terreno(img) * Xg_massa_Terreno(img) * FzAppoggio
                            End If
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_Terreno(img) * FzAppoggio
                        Next
                    End If

                    If Numstrati_Ant > 0 Then
                        'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                        If (Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione) And Num_Aree_TerrenoA > 0 Then
                            For img = 1 To Num_Aree_TerrenoA
                                ' Massa_TerrenoA areas follow the same EQU_2/EQU_1 rule and the
                                ' same flag gate as in Case 1.
                                FzAppoggio = EQU_1

                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) < 0) Then 'Forze Ribaltanti
                                    FzAppoggio = EQU_2 'Ribaltanti
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) >= 0) Then 'Forze Ribaltanti
                                    FzAppoggio = EQU_1 'Stabilizzanti
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_TerrenoA(img) * FzAppoggio
                            Next
                        End If
                    End If
                    'CONSIDERO SOVRACCARICO
                    If Sovra <> 0 Then
                        ' The Sovra span and its clip to x2_Segm(N_Segmenti) are the same as in
                        ' Case 1.
                        x_min_sovra = Xt_tot + x1_Sovra
                        x_max_sovra = Xt_tot + x2_Sovra
                        If x_min_sovra < x2_Segm(N_Segmenti) Then
                            If x_max_sovra < x2_Segm(N_Segmenti) Then
                            Else
                                x_max_sovra = x2_Segm(N_Segmenti)
                            End If

                            larg_Sovra = x_max_sovra - x_min_sovra
                            x_baric_sovra = (x_max_sovra + x_min_sovra) / 2
                            y_baric_sovra = Ht_tot + (x_baric_sovra - Xt_tot) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)

                            Q_sovra = larg_Sovra * Sovra

                            ' The default EQU_5 applies to an unmatched Tipo_Sovra.
                            FzAppoggio = EQU_5
                            'Ribaltante
                            If Q_sovra * x_baric_sovra < 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = EQU_2
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = EQU_4
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = EQU_6
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = EQU_8

                                ' Example: Q_sovra 50 at x_baric_sovra -1 with EQU_6 = 1.5 adds 75
                                ' to MOM_Ribaltante.
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * x_baric_sovra * FzAppoggio
                            End If
                            'Stabilizzante
                            If Q_sovra * x_baric_sovra >= 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = EQU_1
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = EQU_3
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = EQU_5
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = EQU_7

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * x_baric_sovra * FzAppoggio
                            End If
                            ' Adds Q_sovra times the factor of whichever branch ran.
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * FzAppoggio

                        End If
                    End If

                    'CONSIDERO Q_Valle
                    If QValle <> 0 Then
                        ' QValle is handled with EQU_ factors. Too narrow a span jumps to uscita3.
                        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
                            x_Min_Qvalle = XmaxPassiva
                            x_Max_Qvalle = X_Intersect
                            Larg_Qvalle = x_Max_Qvalle - x_Min_Qvalle
                            'Se larghezza strato è minore di Tolleranza esci
                            If Larg_Qvalle < Tolleranza Then
                                GoTo uscita3
                            End If

                            Q_QValle_sing = Larg_Qvalle * QValle

                            x_baric_Qvalle = (x_Max_Qvalle + x_Min_Qvalle) / 2
                            y_baric_Qvalle = Y_Intersect + (X_Intersect - x_baric_Qvalle) * Math.Tan(Alpha_Strato_Ant(Numstrati_Ant) * Math.PI / 180)

                            ' The default EQU_5 applies when Tipo_QValle matches no slot.
                            FzAppoggio = EQU_5
                            'Ribaltante
                            If Q_QValle_sing * x_baric_Qvalle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = EQU_2
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = EQU_4
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = EQU_6
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = EQU_8

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * x_baric_Qvalle * FzAppoggio
                            End If
                            'Stabilizzante
                            If Q_QValle_sing * x_baric_Qvalle >= 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = EQU_1
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = EQU_3
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = EQU_5
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = EQU_7

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * x_baric_Qvalle * FzAppoggio
                            End If
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * FzAppoggio

                        End If
                    End If
' Target of the Case 3 Tolleranza jump.
uscita3:

                    'Spinta delle terre
                    For Indice_Segm = 1 To N_Segmenti
                        ' Reads row 3 of the S_Stat_ arrays.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + S_Stat_Fx(Type, Indice_Segm)
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + S_Stat_Fy(Type, Indice_Segm)

                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + S_Stat_Fx(Type, Indice_Segm) * S_Stat_Py(Type, Indice_Segm)
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - S_Stat_Fy(Type, Indice_Segm) * S_Stat_Px(Type, Indice_Segm)
                    Next

                    '*****************************************************************
                    If Numstrati_Ant > 0 Then
                        If Spinte_ko = 1 Then
                            If (Considera_Resistenza_Passiva = True) Then
                                'Spinta passiva del terreno

                                If (Considera_Terreno_Anteriore = True) Then
                                    If (Nro_SegmA > 0) Then
                                        ' The passive segments use the SV_Stat_ rows for Type 3,
                                        ' with End_for3 as the skip target.
                                        For Indice_Segm = 1 To Nro_SegmA
                                            If Considera_Terreno_Su_Fondazione = False Then
                                                'Se considera_Terreno_su_fondazione=0 non considera la resist. passiva
                                                'al disotto di unaquota inferiore alla YmaxPassivaWithTincrR=Ymax-Tincr_Res_Pass_Rid
                                                If (y1_SegmA(Indice_Segm) >= YmaxPassiva - Tolleranza) Then
                                                    GoTo End_for3
                                                End If
                                            End If

                                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - SV_Stat_FX(Type, Indice_Segm)
                                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + SV_Stat_FY(Type, Indice_Segm)

                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SV_Stat_FX(Type, Indice_Segm) * SV_Stat_Py(Type, Indice_Segm)
                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SV_Stat_FY(Type, Indice_Segm) * SV_Stat_Px(Type, Indice_Segm)
End_for3:
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    If Hw > 0 Then
                        '*******************************************
                        'MODIFICATO 29/01/1998
                        'PER TENER CONTO  DELLA PRESENZA DEL SISMA
                        'NELLE SPINTE IDROSTATICHE
                        'NELLE COMBINAZIONI CON SISMA TALI SPINTE
                        '                                                                          ' VANNO PRESE PER UN VALORE COSTANTE
                        '*******************************************
                        For Indice_Segm = 1 To Nro_Segmenti_SottoFalda
                            ' Uses the SW_ rows for Type 3.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + SW_Fx(Type, Indice_Segm)
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + SW_Fy(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + SW_Fx(Type, Indice_Segm) * SW_Py(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - SW_Fy(Type, Indice_Segm) * SW_Px(Type, Indice_Segm)
                        Next
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    'Si è esaminato il caso SLU Turkstra
                    If HwA > 0 Then
                        ' The SWV_Fx term for Type 3 lowers RISULTANTE_H.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) - SWV_Fx(Type)
                        MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SWV_Fx(Type) * SWV_Py(Type)
                    End If
                    '****************************************************************
                    'SOTTOSPINTA AL DIAGRAMMA DI POSSIBILI MANPANI
                    'ANTROPICI (W1+W2)
                    If Considera_Sottospinta = 1 Then
                        If Hw > 0 Or HwA > 0 Then
                            Dim SigV_W1_2_valle As Single
                            Dim SigV_W1_2_monte As Single
                            Dim x_valle, x_monte As Single
                            Dim Sist_W1_2 As Single
                            Dim y_Sist_W1_2 As Single
                            Dim my_W1_2 As Single

                            ' The same trapezoid construction as in the earlier Cases.
                            x_valle = X(1, 1)
                            x_monte = X(1, 2)

                            'Componenti Verticali da W1
                            If HwA > 0 Then SigV_W1_2_valle = SigV_W1_Stat(Type) Else SigV_W1_2_valle = 0
                            If Hw > 0 Then SigV_W1_2_monte = Sig_W1_Stat(Type, 1) Else SigV_W1_2_monte = 0

                            'Area Diagramma
                            Sist_W1_2 = 0.5 * (SigV_W1_2_valle + SigV_W1_2_monte) * (x_monte - x_valle)
                            'Momento dVis rispetto al Zsc=Calcolare Zsc  e lo specifica delle coord. del punto rispetto a quale si calcolano i momenti
                            my_W1_2 = 0.5 * SigV_W1_2_valle * (x_monte - x_valle) ^ 2
                            ' Example with equal ordinates a = b = 6 and L 4: area 24, moment 0.5
                            ' × 6 × 16 = 48 plus a zero triangle, centroid 2 = L/2.
                            my_W1_2 = my_W1_2 + 0.5 * (SigV_W1_2_monte - SigV_W1_2_valle) * (x_monte - x_valle) * 2 / 3 * (x_monte - x_valle)
                            'Baricentro
                            y_Sist_W1_2 = my_W1_2 / Sist_W1_2

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - Sist_W1_2
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Sist_W1_2 * y_Sist_W1_2

                        End If

                    End If
                    '*****************************************
                    '*****************************************************************
                    '*****************************************************************
                    If Num_FX > 0 Then
                        For img = 1 To (Num_FX)
                            ' The default EQU_6 applies to an unmatched Tipo_FX.
                            FzAppoggio = EQU_6
                            If (FX(img) * y_FX(img) < 0) Or (FX(img) * y_FX(img) = 0 And FX(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = EQU_2
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = EQU_4
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = EQU_6
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = EQU_8

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - FX(img) * y_FX(img) * FzAppoggio
                            End If
                            If (FX(img) * y_FX(img) > 0 Or FX(img) * y_FX(img) = 0 And FX(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = EQU_1
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = EQU_3
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = EQU_5
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = EQU_7

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + FX(img) * y_FX(img) * FzAppoggio
                            End If

                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - FX(img) * FzAppoggio
                        Next
                    End If

                    If Num_FY > 0 Then
                        For img = 1 To Num_FY
                            ' The default EQU_6 applies to an unmatched Tipo_FY. The FY sign test
                            ' is the reverse of FX, as in Case 1.
                            FzAppoggio = EQU_6
                            If (FY(img) * x_FY(img) > 0 Or FY(img) * x_FY(img) = 0 And FY(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = EQU_2
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = EQU_4
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = EQU_6
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = EQU_8

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + FY(img) * x_FY(img) * FzAppoggio
                            End If
                            If (FY(img) * x_FY(img) < 0 Or FY(img) * x_FY(img) = 0 And FY(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = EQU_1
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = EQU_3
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = EQU_5
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = EQU_7

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) - FY(img) * x_FY(img) * FzAppoggio
                            End If

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - FY(img) * FzAppoggio
                        Next
                    End If

                    '**************************************************
                    'CENTRI DI SPINTA
                    'CENTRI DI SPINTA
                    If Num_Ce > 0 Then
                        For img = 1 To Num_Ce
                            ' The default EQU_6 applies to an unmatched Tipo_Ce.
                            FzAppoggio = EQU_6
                            If Ce(img) <= 0 Then 'Forze Ribaltanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = EQU_2
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = EQU_4
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = EQU_6
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = EQU_8

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Ce(img) * FzAppoggio
                            End If
                            If Ce(img) > 0 Then 'Forze Stabilizzanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = EQU_1
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = EQU_3
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = EQU_5
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = EQU_7

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Ce(img) * FzAppoggio
                            End If
                        Next
                    End If

                    '******************************************************
                Case 4


                    'Valori comb
                    ''Define _EqSLE_R (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_F (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_Q (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'DEFINE _EqSLU_C (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_A (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_S (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_R (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_2k(_EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1))

                    For img = 1 To (Nummat)
                        ' Case 4 switches to CSI2 factors and adds k_sism_V and k_sism_H terms.
                        ' Each Peso_mat item contributes Peso_mat·(1 - k_sism_V) vertically and
                        ' Peso_mat·k_sism_H horizontally, plus a horizontal moment at Yg_mat into
                        ' MOM_Ribaltante, all scaled by one CSI2 factor.
                        FzAppoggio = CSI2(1) 'Stabilizzanti
                        '*************************************************
                        'Calcolo le forze con i rispettivi coeff. A1 o A2
                        '*************************************************
                        If (Peso_mat(img) * Xg_mat(img) < 0) Then 'Forze Ribaltanti

                            ' In the ribaltante branch CSI2 is used slot by slot, CSI2(1) to
                            ' CSI2(4). An unmatched item keeps CSI2(1).
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = CSI2(1)
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = CSI2(2)
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = CSI2(3)
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = CSI2(4)

                            ' Example: Peso_mat 100 at Xg_mat -0.5 with k_sism_V 0.05 and CSI2(1)
                            ' = 1 gives 0 - (100 × 0.95 × -0.5) = +47.5.
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Peso_mat(img) * (1 - k_sism_V) * Xg_mat(img) * FzAppoggio
                        End If
                        If (Peso_mat(img) * Xg_mat(img) >= 0) Then 'Forze Stabilizzanti
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = CSI2(1)
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = CSI2(2)
                            ' A Tipo_Forza(3) item in the stabilising branch gets a factor of 0.
                            ' Because FzAppoggio is reused, that item then adds nothing to
                            ' MOM_Stabilizzante, to the horizontal moment, to RISULTANTE_V or to
                            ' RISULTANTE_H. In the ribaltante branch the same type keeps CSI2(3).
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = 0
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = CSI2(4)

                            ' Example: Peso_mat 100 at Xg_mat 1.2 with k_sism_V 0.05 and CSI2(1) =
                            ' 1 adds 114.
                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Peso_mat(img) * (1 - k_sism_V) * Xg_mat(img) * FzAppoggio
                        End If
                        'In Sisma Verticale Stabilizzante=Destabilizzante
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Peso_mat(img) * k_sism_H * Yg_mat(img) * FzAppoggio
                        '*************************************************************
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + Peso_mat(img) * (1 - k_sism_V) * FzAppoggio
                        ' The horizontal moment just above adds Peso_mat·k_sism_H·Yg_mat to
                        ' MOM_Ribaltante for every item, on either side. Example: Peso_mat 100,
                        ' k_sism_H 0.1, Yg_mat 2 and factor 1 add 20 there, 95 to RISULTANTE_V and
                        ' 10 to RISULTANTE_H.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + Peso_mat(img) * k_sism_H * FzAppoggio
                    Next


                    '********************
                    'Trascuro le Carichi Strutturali
                    'Carichi transitori Ptr no in col. A1 BS

                    'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                    If Num_Aree_Terreno > 0 Then
                        ' Terrain areas always use CSI2(1). There is no Tipo lookup and no zero
                        ' factor, so every area contributes.
                        For img = 1 To Num_Aree_Terreno
                            FzAppoggio = CSI2(1)
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) < 0) Then 'Forze Ribaltanti
                                ' Example: Massa_Terreno 60 at Xg_massa_Terreno -0.4 with k_sism_V
                                ' 0.05 and CSI2(1) = 1 adds 22.8 to MOM_Ribaltante.
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_Terreno(img) * (1 - k_sism_V) * Xg_massa_Terreno(img) * FzAppoggio
                            End If
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) >= 0) Then 'Forze Ribaltanti
                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_Terreno(img) * (1 - k_sism_V) * Xg_massa_Terreno(img) * FzAppoggio
                            End If

                            ' The horizontal moment at Yg_Massa_Terreno is added for every area,
                            ' independent of the vertical branch.
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Massa_Terreno(img) * k_sism_H * Yg_Massa_Terreno(img) * FzAppoggio

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_Terreno(img) * (1 - k_sism_V) * FzAppoggio
                            ' Example: Massa_Terreno 60, k_sism_H 0.1 and CSI2(1) = 1 add 6 to
                            ' RISULTANTE_H and 57 to RISULTANTE_V.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Massa_Terreno(img) * k_sism_H * FzAppoggio
                        Next
                    End If

                    'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                    If Numstrati_Ant > 0 Then
                        ' The gate is the same as in the static Cases. The areas use CSI2(1) and
                        ' Yg_Massa_TerrenoA.
                        If (Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione) And Num_Aree_TerrenoA > 0 Then
                            For img = 1 To Num_Aree_TerrenoA
                                FzAppoggio = CSI2(1)
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) < 0) Then 'Forze Ribaltanti
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_TerrenoA(img) * (1 - k_sism_V) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) >= 0) Then 'Forze Ribaltanti
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_TerrenoA(img) * (1 - k_sism_V) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                ' Each area's horizontal moment is added to MOM_Ribaltante whether
                                ' its vertical moment stabilised or not.
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Massa_TerrenoA(img) * k_sism_H * Yg_Massa_TerrenoA(img) * FzAppoggio

                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_TerrenoA(img) * (1 - k_sism_V) * FzAppoggio
                                RISULTANTE_H(Type) = RISULTANTE_H(Type) + Massa_TerrenoA(img) * k_sism_H * FzAppoggio
                            Next
                        End If
                    End If
                    'CONSIDERO SOVRACCARICO
                    If Sovra <> 0 Then
                        x_min_sovra = Xt_tot + x1_Sovra
                        x_max_sovra = Xt_tot + x2_Sovra
                        If x_min_sovra < x2_Segm(N_Segmenti) Then
                            If x_max_sovra < x2_Segm(N_Segmenti) Then
                            Else
                                x_max_sovra = x2_Segm(N_Segmenti)
                            End If

                            larg_Sovra = x_max_sovra - x_min_sovra
                            x_baric_sovra = (x_max_sovra + x_min_sovra) / 2
                            ' Here y_baric_sovra becomes the lever arm of the horizontal Sovra
                            ' term added after the two branches.
                            y_baric_sovra = Ht_tot + (x_baric_sovra - Xt_tot) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)

                            Q_sovra = larg_Sovra * Sovra

                            ' The default CSI2(3) remains if Tipo_Sovra matches no Tipo_Forza
                            ' slot. In this branch every matching slot sets Csi2_Sovra.
                            FzAppoggio = CSI2(3)
                            'Ribaltante
                            If Q_sovra * x_baric_sovra < 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = Csi2_Sovra
                                ' The vertical multiplier depends on the sign of Q_sovra: (1 -
                                ' k_sism_V) for a non-negative load and (1 + k_sism_V) for a
                                ' negative one.
                                If Q_sovra >= 0 Then
                                    ' Example: Q_sovra 50 at x_baric_sovra -1 with k_sism_V 0.05
                                    ' and Csi2_Sovra 0.5 adds 23.75.
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * (1 - k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                                If Q_sovra < 0 Then
                                    ' Example: Q_sovra -50 at x_baric_sovra 1 gives a product of
                                    ' -50. It lands here and adds 50 × 1.05 × 0.5 = 26.25 with
                                    ' Csi2_Sovra 0.5.
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * (1 + k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                            End If
                            'Stabilizzante
                            If Q_sovra * x_baric_sovra >= 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = Csi2_Sovra
                                ' A Tipo_Forza(3) load in the stabilising branch gets a factor of
                                ' 0. It then drops out of the horizontal term and both force
                                ' totals below as well.
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = Csi2_Sovra
                                If Q_sovra >= 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * (1 - k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                                If Q_sovra < 0 Then
                                    ' Example: Q_sovra -50 at x_baric_sovra -1 gives a product of
                                    ' 50, so it is stabilising. It adds (-50) × 1.05 × (-1) × 0.5
                                    ' = 26.25.
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * (1 + k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                            End If
                            'In Sisma Verticale Stabilizzante=Destabilizzante
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Math.Abs(Q_sovra) * k_sism_H * y_baric_sovra * FzAppoggio

                            ' The horizontal term just above uses Math.Abs(Q_sovra), so a negative
                            ' load pushes the same way as a positive one. Example: |Q_sovra| 50,
                            ' k_sism_H 0.1, y_baric_sovra 6.5 and factor 0.5 add 16.25 to
                            ' MOM_Ribaltante.
                            If Q_sovra >= 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * (1 - k_sism_V) * FzAppoggio
                            End If
                            If Q_sovra < 0 Then
                                ' A negative Q_sovra lowers RISULTANTE_V. With -50, k_sism_V 0.05
                                ' and factor 0.5 it subtracts 26.25.
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * (1 + k_sism_V) * FzAppoggio
                            End If
                            ' Example: |Q_sovra| 50, k_sism_H 0.1 and factor 0.5 add 2.5 to
                            ' RISULTANTE_H.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Math.Abs(Q_sovra) * k_sism_H * FzAppoggio


                        End If
                    End If

                    'CONSIDERO Q_Valle
                    If QValle <> 0 Then
                        ' QValle follows the Sovra pattern with Csi2_QValle and the default
                        ' CSI2(3). Too narrow a span jumps to uscita4.
                        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
                            x_Min_Qvalle = XmaxPassiva
                            x_Max_Qvalle = X_Intersect
                            Larg_Qvalle = x_Max_Qvalle - x_Min_Qvalle
                            'Se larghezza strato è minore di Tolleranza esci
                            If Larg_Qvalle < Tolleranza Then
                                GoTo uscita4
                            End If

                            Q_QValle_sing = Larg_Qvalle * QValle

                            x_baric_Qvalle = (x_Max_Qvalle + x_Min_Qvalle) / 2
                            ' Here y_baric_Qvalle becomes the lever arm of the horizontal QValle
                            ' term.
                            y_baric_Qvalle = Y_Intersect + (X_Intersect - x_baric_Qvalle) * Math.Tan(Alpha_Strato_Ant(Numstrati_Ant) * Math.PI / 180)

                            FzAppoggio = CSI2(3)
                            'Ribaltante
                            If Q_QValle_sing * x_baric_Qvalle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = Csi2_QValle
                                ' (1 - k_sism_V) applies to a non-negative Q_QValle_sing and (1 +
                                ' k_sism_V) to a negative one.
                                If Q_QValle_sing >= 0 Then
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * (1 - k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                                If Q_QValle_sing < 0 Then
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * (1 + k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                            End If
                            'Stabilizzante
                            If Q_QValle_sing * x_baric_Qvalle >= 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = Csi2_QValle
                                ' A Tipo_Forza(3) QValle in the stabilising branch gets a factor
                                ' of 0 and drops out of every later QValle term.
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = Csi2_QValle
                                If Q_QValle_sing >= 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * (1 - k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                                If Q_QValle_sing < 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * (1 + k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                            End If
                            'In Sisma Verticale Stabilizzante=Destabilizzante
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Math.Abs(Q_QValle_sing) * k_sism_H * y_baric_Qvalle * FzAppoggio

                            ' As with Sovra, the horizontal moment above uses
                            ' Math.Abs(Q_QValle_sing).
                            If Q_QValle_sing >= 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * (1 - k_sism_V) * FzAppoggio
                            End If
                            If Q_QValle_sing < 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * (1 + k_sism_V) * FzAppoggio
                            End If
                            ' Example: |Q_QValle_sing| 6, k_sism_H 0.1 and factor 1 add 0.6 to
                            ' RISULTANTE_H.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Math.Abs(Q_QValle_sing) * k_sism_H * FzAppoggio

                        End If
                    End If
' Target of the Case 4 Tolleranza jump.
uscita4:

                    'Spinta delle terre
                    For Indice_Segm = 1 To N_Segmenti
                        ' The S_Sism_ rows for Type 4 replace the S_Stat_ rows. The sign rules are
                        ' unchanged: Fx·Py adds to MOM_Ribaltante and Fy·Px subtracts from it.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + S_Sism_Fx(Type, Indice_Segm)
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + S_Sism_Fy(Type, Indice_Segm)

                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + S_Sism_Fx(Type, Indice_Segm) * S_Sism_Py(Type, Indice_Segm)
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - S_Sism_Fy(Type, Indice_Segm) * S_Sism_Px(Type, Indice_Segm)
                    Next

                    '*****************************************************************
                    If Numstrati_Ant > 0 Then
                        If Spinte_ko = 1 Then
                            If (Considera_Resistenza_Passiva = True) Then
                                'Spinta passiva del terreno

                                If (Considera_Terreno_Anteriore = True) Then
                                    If (Nro_SegmA > 0) Then
                                        For Indice_Segm = 1 To Nro_SegmA
                                            ' The passive block uses the SV_Sism_ rows for Type 4
                                            ' and End_for4 as the skip target.
                                            If Considera_Terreno_Su_Fondazione = False Then
                                                'Se considera_Terreno_su_fondazione=0 non considera la resist. passiva
                                                'al disotto di unaquota inferiore alla YmaxPassivaWithTincrR=Ymax-Tincr_Res_Pass_Rid
                                                If (y1_SegmA(Indice_Segm) >= YmaxPassiva - Tolleranza) Then
                                                    GoTo End_for4
                                                End If
                                            End If

                                            ' SV_Sism_FX lowers RISULTANTE_H, and both of its
                                            ' moment terms go to MOM_Stabilizzante.
                                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - SV_Sism_FX(Type, Indice_Segm)
                                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + SV_Sism_FY(Type, Indice_Segm)

                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SV_Sism_FX(Type, Indice_Segm) * SV_Sism_Py(Type, Indice_Segm)
                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SV_Sism_FY(Type, Indice_Segm) * SV_Sism_Px(Type, Indice_Segm)
End_for4:
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    If Hw > 0 Then
                        '*******************************************
                        'MODIFICATO 29/01/1998
                        'PER TENER CONTO  DELLA PRESENZA DEL SISMA
                        'NELLE SPINTE IDROSTATICHE
                        'NELLE COMBINAZIONI CON SISMA TALI SPINTE
                        '                                                                          ' VANNO PRESE PER UN VALORE COSTANTE
                        '*******************************************
                        For Indice_Segm = 1 To Nro_Segmenti_SottoFalda
                            ' Cases 4 to 7 keep the SW_ arrays used by the static Cases, read at
                            ' their own Type row.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + SW_Fx(Type, Indice_Segm)
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + SW_Fy(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + SW_Fx(Type, Indice_Segm) * SW_Py(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - SW_Fy(Type, Indice_Segm) * SW_Px(Type, Indice_Segm)
                        Next
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    'Si è esaminato il caso SLU Turkstra
                    If HwA > 0 Then
                        ' SWV_Fx for Type 4 is applied with no k_sism multiplier.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) - SWV_Fx(Type)
                        MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SWV_Fx(Type) * SWV_Py(Type)
                    End If
                    '****************************************************************
                    'SOTTOSPINTA AL DIAGRAMMA DI POSSIBILI MANPANI
                    'ANTROPICI (W1+W2)
                    If Considera_Sottospinta = 1 Then
                        If Hw > 0 Or HwA > 0 Then
                            Dim SigV_W1_2_valle As Single
                            Dim SigV_W1_2_monte As Single
                            Dim x_valle, x_monte As Single
                            Dim Sist_W1_2 As Single
                            Dim y_Sist_W1_2 As Single
                            Dim my_W1_2 As Single

                            x_valle = X(1, 1)
                            x_monte = X(1, 2)

                            'Componenti Verticali da W1
                            If HwA > 0 Then SigV_W1_2_valle = SigV_W1_Stat(Type) Else SigV_W1_2_valle = 0
                            ' The ordinates still come from SigV_W1_Stat and Sig_W1_Stat at row 4.
                            ' No k_sism multiplier applies to the trapezoid.
                            If Hw > 0 Then SigV_W1_2_monte = Sig_W1_Stat(Type, 1) Else SigV_W1_2_monte = 0

                            'Area Diagramma
                            Sist_W1_2 = 0.5 * (SigV_W1_2_valle + SigV_W1_2_monte) * (x_monte - x_valle)
                            'Momento dVis rispetto al Zsc=Calcolare Zsc  e lo specifica delle coord. del punto rispetto a quale si calcolano i momenti
                            my_W1_2 = 0.5 * SigV_W1_2_valle * (x_monte - x_valle) ^ 2
                            ' Example with b = 0 (Hw not positive), a 8 and L 3: area 12, moment
                            ' 36 - 24 = 12, centroid 1 = L/3.
                            my_W1_2 = my_W1_2 + 0.5 * (SigV_W1_2_monte - SigV_W1_2_valle) * (x_monte - x_valle) * 2 / 3 * (x_monte - x_valle)
                            'Baricentro
                            y_Sist_W1_2 = my_W1_2 / Sist_W1_2

                            ' The area is removed from RISULTANTE_V unscaled, unlike the weights
                            ' in this Case.
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - Sist_W1_2
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Sist_W1_2 * y_Sist_W1_2

                        End If

                    End If
                    '*****************************************
                    '*****************************************************************
                    '*****************************************************************

                    If Num_FX > 0 Then
                        For img = 1 To (Num_FX)
                            ' In Cases 4 to 9 each FX force uses its own Csi2_FX(img) factor.
                            ' CSI2(3) applies only when no Tipo_Forza slot matches, and no k_sism
                            ' term applies to FX.
                            FzAppoggio = CSI2(3)

                            If (FX(img) * y_FX(img) < 0) Or (FX(img) * y_FX(img) = 0 And FX(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FX(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - FX(img) * y_FX(img) * FzAppoggio
                            End If
                            If (FX(img) * y_FX(img) > 0 Or FX(img) * y_FX(img) = 0 And FX(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FX(img)
                                ' A Tipo_Forza(3) force in the stabilising branch gets a factor of
                                ' 0, so it also adds nothing to RISULTANTE_H below.
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FX(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + FX(img) * y_FX(img) * FzAppoggio
                            End If

                            ' Example: FX 5 at y_FX 2 with Csi2_FX 0.3 adds 3 to MOM_Stabilizzante
                            ' and removes 1.5 from RISULTANTE_H.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - FX(img) * FzAppoggio
                        Next
                    End If
                    If Num_FY > 0 Then
                        For img = 1 To Num_FY
                            ' FY uses Csi2_FY(img) with the default CSI2(3). The sign test is the
                            ' reverse of FX, as in the static Cases.
                            FzAppoggio = CSI2(3)
                            If (FY(img) * x_FY(img) > 0 Or FY(img) * x_FY(img) = 0 And FY(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FY(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + FY(img) * x_FY(img) * FzAppoggio
                            End If
                            If (FY(img) * x_FY(img) < 0 Or FY(img) * x_FY(img) = 0 And FY(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FY(img)
                                ' A Tipo_Forza(3) FY in the stabilising branch is zeroed,
                                ' including its share of RISULTANTE_V.
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FY(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) - FY(img) * x_FY(img) * FzAppoggio
                            End If

                            ' Example: FY -4 with Csi2_FY 0.5 adds 2 to RISULTANTE_V.
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - FY(img) * FzAppoggio
                        Next
                    End If
                    '**************************************************
                    'CENTRI DI SPINTA
                    'CENTRI DI SPINTA
                    If Num_Ce > 0 Then
                        For img = 1 To Num_Ce
                            ' Ce uses Csi2_Ce(img), with CSI2(3) only for an unmatched Tipo_Ce.
                            FzAppoggio = CSI2(3)
                            If Ce(img) <= 0 Then 'Forze Ribaltanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_Ce(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Ce(img) * FzAppoggio
                            End If
                            If Ce(img) > 0 Then 'Forze Stabilizzanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_Ce(img)
                                ' A positive Ce of Tipo_Forza(3) is dropped through a factor of 0.
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_Ce(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Ce(img) * FzAppoggio
                            End If
                        Next
                    End If

                    '******************************************************
                Case 5


                    'Valori comb
                    ''Define _EqSLE_R (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_F (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_Q (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'DEFINE _EqSLU_C (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_A (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_S (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_R (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_2k(_EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1))

                    For img = 1 To (Nummat)
                        'Peso solo dei muri e dei terreni
                        FzAppoggio = CSI2(1) 'Stabilizzanti

                        '*************************************************
                        'Calcolo le forze con i rispettivi coeff. A1 o A2
                        '*************************************************
                        If (Peso_mat(img) * Xg_mat(img) < 0) Then 'Forze Ribaltanti

                            ' Case 5 follows Case 4 but uses (1 + k_sism_V) on the vertical terms
                            ' of weights and terrain. For Sovra and QValle it uses (1 + k_sism_V)
                            ' on a non-negative load and (1 - k_sism_V) on a negative one.
                            ' Example: Peso_mat 100 with CSI2(1) = 1 adds 105 to RISULTANTE_V
                            ' instead of 95.
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = CSI2(1)
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = CSI2(2)
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = CSI2(3)
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = CSI2(4)

                            'In Sisma Verticale Stabilizzante=Destabilizzante
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Peso_mat(img) * (1 + k_sism_V) * Xg_mat(img) * FzAppoggio
                        End If
                        ' Both branches use the complementary sign test, as in the other Cases.
                        If (Peso_mat(img) * Xg_mat(img) >= 0) Then 'Forze Stabilizzanti
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = CSI2(1)
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = CSI2(2)
                            ' A stabilising Tipo_Forza(3) weight is zeroed here as in Case 4.
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = 0
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = CSI2(4)

                            ' Example: Peso_mat 100 at Xg_mat 1.2 with k_sism_V 0.05 and CSI2(1) =
                            ' 1 adds 126.
                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Peso_mat(img) * (1 + k_sism_V) * Xg_mat(img) * FzAppoggio
                        End If
                        'In Sisma Verticale Stabilizzante=Destabilizzante
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Peso_mat(img) * k_sism_H * Yg_mat(img) * FzAppoggio
                        '*************************************************************
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + Peso_mat(img) * (1 + k_sism_V) * FzAppoggio
                        ' The horizontal part matches Case 4: Peso_mat·k_sism_H, independent of
                        ' the vertical sign.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + Peso_mat(img) * k_sism_H * FzAppoggio
                    Next


                    '********************
                    'Trascuro le Carichi Strutturali
                    'Carichi transitori Ptr no in col. A1 BS

                    'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                    If Num_Aree_Terreno > 0 Then
                        For img = 1 To Num_Aree_Terreno
                            FzAppoggio = CSI2(1)
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) < 0) Then 'Forze Ribaltanti
                                ' Example: Massa_Terreno 60 at Xg_massa_Terreno -0.4 with k_sism_V
                                ' 0.05 adds 25.2.
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_Terreno(img) * (1 + k_sism_V) * Xg_massa_Terreno(img) * FzAppoggio
                            End If
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) >= 0) Then 'Forze Ribaltanti
                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_Terreno(img) * (1 + k_sism_V) * Xg_massa_Terreno(img) * FzAppoggio
                            End If

                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Massa_Terreno(img) * k_sism_H * Yg_Massa_Terreno(img) * FzAppoggio

                            ' Terrain weight grows by (1 + k_sism_V) here, so 60 contributes 63
                            ' with factor 1.
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_Terreno(img) * (1 + k_sism_V) * FzAppoggio
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Massa_Terreno(img) * k_sism_H * FzAppoggio
                        Next
                    End If

                    If Numstrati_Ant > 0 Then
                        'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                        If (Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione) And Num_Aree_TerrenoA > 0 Then
                            For img = 1 To Num_Aree_TerrenoA
                                FzAppoggio = CSI2(1)
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) < 0) Then 'Forze Ribaltanti
                                    ' Massa_TerrenoA areas take the same (1 + k_sism_V)
                                    ' multiplier.
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_TerrenoA(img) * (1 + k_sism_V) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) >= 0) Then 'Forze Ribaltanti
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_TerrenoA(img) * (1 + k_sism_V) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Massa_TerrenoA(img) * k_sism_H * Yg_Massa_TerrenoA(img) * FzAppoggio

                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_TerrenoA(img) * (1 + k_sism_V) * FzAppoggio
                                RISULTANTE_H(Type) = RISULTANTE_H(Type) + Massa_TerrenoA(img) * k_sism_H * FzAppoggio
                            Next
                        End If
                    End If
                    'CONSIDERO SOVRACCARICO
                    If Sovra <> 0 Then
                        x_min_sovra = Xt_tot + x1_Sovra
                        x_max_sovra = Xt_tot + x2_Sovra
                        If x_min_sovra < x2_Segm(N_Segmenti) Then
                            If x_max_sovra < x2_Segm(N_Segmenti) Then
                            Else
                                x_max_sovra = x2_Segm(N_Segmenti)
                            End If

                            larg_Sovra = x_max_sovra - x_min_sovra
                            x_baric_sovra = (x_max_sovra + x_min_sovra) / 2
                            y_baric_sovra = Ht_tot + (x_baric_sovra - Xt_tot) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)

                            Q_sovra = larg_Sovra * Sovra

                            ' The default CSI2(3) applies to an unmatched Tipo_Sovra.
                            FzAppoggio = CSI2(3)
                            'Ribaltante
                            If Q_sovra * x_baric_sovra < 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = Csi2_Sovra
                                If Q_sovra >= 0 Then
                                    ' Example: Q_sovra 50 at x_baric_sovra -1 with k_sism_V 0.05
                                    ' and Csi2_Sovra 0.5 adds 26.25.
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * (1 + k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                                If Q_sovra < 0 Then
                                    ' A negative Q_sovra uses (1 - k_sism_V) in this Case, the
                                    ' reverse of Case 4.
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * (1 - k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                            End If
                            'Stabilizzante
                            If Q_sovra * x_baric_sovra >= 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = Csi2_Sovra
                                If Q_sovra >= 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * (1 + k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                                If Q_sovra < 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * (1 - k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                            End If
                            'In Sisma Verticale Stabilizzante=Destabilizzante
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Math.Abs(Q_sovra) * k_sism_H * y_baric_sovra * FzAppoggio

                            If Q_sovra >= 0 Then
                                ' Example: Q_sovra 50 with k_sism_V 0.05 and factor 0.5 adds 26.25
                                ' to RISULTANTE_V.
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * (1 + k_sism_V) * FzAppoggio
                            End If
                            If Q_sovra < 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * (1 - k_sism_V) * FzAppoggio
                            End If
                            ' The horizontal term uses the absolute load, as in Case 4.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Math.Abs(Q_sovra) * k_sism_H * FzAppoggio


                        End If
                    End If

                    'CONSIDERO Q_Valle
                    If QValle <> 0 Then
                        ' QValle follows the same sign-dependent multiplier rule as Sovra in this
                        ' Case. Its exit label is uscita5.
                        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
                            x_Min_Qvalle = XmaxPassiva
                            x_Max_Qvalle = X_Intersect
                            Larg_Qvalle = x_Max_Qvalle - x_Min_Qvalle
                            'Se larghezza strato è minore di Tolleranza esci
                            If Larg_Qvalle < Tolleranza Then
                                GoTo uscita5
                            End If

                            Q_QValle_sing = Larg_Qvalle * QValle

                            x_baric_Qvalle = (x_Max_Qvalle + x_Min_Qvalle) / 2
                            y_baric_Qvalle = Y_Intersect + (X_Intersect - x_baric_Qvalle) * Math.Tan(Alpha_Strato_Ant(Numstrati_Ant) * Math.PI / 180)

                            FzAppoggio = CSI2(3)
                            'Ribaltante
                            If Q_QValle_sing * x_baric_Qvalle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = Csi2_QValle
                                If Q_QValle_sing >= 0 Then
                                    ' (1 + k_sism_V) applies to a non-negative Q_QValle_sing here.
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * (1 + k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                                If Q_QValle_sing < 0 Then
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * (1 - k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                            End If
                            'Stabilizzante
                            If Q_QValle_sing * x_baric_Qvalle >= 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = Csi2_QValle
                                If Q_QValle_sing >= 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * (1 + k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                                If Q_QValle_sing < 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * (1 - k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                            End If
                            'In Sisma Verticale Stabilizzante=Destabilizzante
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Math.Abs(Q_QValle_sing) * k_sism_H * y_baric_Qvalle * FzAppoggio

                            If Q_QValle_sing >= 0 Then
                                ' Example: Q_QValle_sing 6 with k_sism_V 0.05 and factor 1 adds
                                ' 6.3.
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * (1 + k_sism_V) * FzAppoggio
                            End If
                            If Q_QValle_sing < 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * (1 - k_sism_V) * FzAppoggio
                            End If
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Math.Abs(Q_QValle_sing) * k_sism_H * FzAppoggio

                        End If
                    End If
' Target of the Case 5 Tolleranza jump.
uscita5:

                    'Spinta delle terre
                    For Indice_Segm = 1 To N_Segmenti
                        ' Reads the S_Sism_ rows at index 5.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + S_Sism_Fx(Type, Indice_Segm)
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + S_Sism_Fy(Type, Indice_Segm)

                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + S_Sism_Fx(Type, Indice_Segm) * S_Sism_Py(Type, Indice_Segm)
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - S_Sism_Fy(Type, Indice_Segm) * S_Sism_Px(Type, Indice_Segm)
                    Next

                    '*****************************************************************
                    If Numstrati_Ant > 0 Then
                        If Spinte_ko = 1 Then
                            If (Considera_Resistenza_Passiva = True) Then
                                'Spinta passiva del terreno

                                If (Considera_Terreno_Anteriore = True) Then
                                    If (Nro_SegmA > 0) Then
                                        For Indice_Segm = 1 To Nro_SegmA
                                            ' With the foundation flag off, the same YmaxPassiva -
                                            ' Tolleranza cut applies. Skipped segments go to
                                            ' End_for5.
                                            If Considera_Terreno_Su_Fondazione = False Then
                                                'Se considera_Terreno_su_fondazione=0 non considera la resist. passiva
                                                'al disotto di unaquota inferiore alla YmaxPassivaWithTincrR=Ymax-Tincr_Res_Pass_Rid
                                                If (y1_SegmA(Indice_Segm) >= YmaxPassiva - Tolleranza) Then
                                                    GoTo End_for5
                                                End If
                                            End If

                                            ' Uses the SV_Sism_ rows for Type 5.
                                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - SV_Sism_FX(Type, Indice_Segm)
                                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + SV_Sism_FY(Type, Indice_Segm)

                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SV_Sism_FX(Type, Indice_Segm) * SV_Sism_Py(Type, Indice_Segm)
                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SV_Sism_FY(Type, Indice_Segm) * SV_Sism_Px(Type, Indice_Segm)
End_for5:
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    If Hw > 0 Then
                        '*******************************************
                        'MODIFICATO 29/01/1998
                        'PER TENER CONTO  DELLA PRESENZA DEL SISMA
                        'NELLE SPINTE IDROSTATICHE
                        'NELLE COMBINAZIONI CON SISMA TALI SPINTE
                        '                                                                          ' VANNO PRESE PER UN VALORE COSTANTE
                        '*******************************************
                        For Indice_Segm = 1 To Nro_Segmenti_SottoFalda
                            ' Uses the SW_ rows for Type 5.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + SW_Fx(Type, Indice_Segm)
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + SW_Fy(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + SW_Fx(Type, Indice_Segm) * SW_Py(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - SW_Fy(Type, Indice_Segm) * SW_Px(Type, Indice_Segm)
                        Next
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    'Si è esaminato il caso SLU Turkstra
                    If HwA > 0 Then
                        'IN CAMPO SISMICO VERTICALE STABILIZZANTE=DESTABILIZZANTE
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) - SWV_Fx(Type)
                        ' The horizontal SWV force above and this moment carry no k_sism factor.
                        MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SWV_Fx(Type) * SWV_Py(Type)
                    End If
                    '****************************************************************
                    'IN CAMPO SISMICO VERTICALE STABILIZZANTE=DESTABILIZZANTE
                    'SOTTOSPINTA AL DIAGRAMMA DI POSSIBILI MANPANI
                    'ANTROPICI (W1+W2)
                    If Considera_Sottospinta = 1 Then
                        If Hw > 0 Or HwA > 0 Then
                            Dim SigV_W1_2_valle As Single
                            Dim SigV_W1_2_monte As Single
                            Dim x_valle, x_monte As Single
                            Dim Sist_W1_2 As Single
                            Dim y_Sist_W1_2 As Single
                            Dim my_W1_2 As Single

                            x_valle = X(1, 1)
                            x_monte = X(1, 2)

                            'Componenti Verticali da W1
                            If HwA > 0 Then SigV_W1_2_valle = SigV_W1_Stat(Type) Else SigV_W1_2_valle = 0
                            ' The ordinates are the SigV_W1_Stat and Sig_W1_Stat rows for Type 5.
                            If Hw > 0 Then SigV_W1_2_monte = Sig_W1_Stat(Type, 1) Else SigV_W1_2_monte = 0

                            'Area Diagramma
                            Sist_W1_2 = 0.5 * (SigV_W1_2_valle + SigV_W1_2_monte) * (x_monte - x_valle)
                            'Momento dVis rispetto al Zsc=Calcolare Zsc  e lo specifica delle coord. del punto rispetto a quale si calcolano i momenti
                            my_W1_2 = 0.5 * SigV_W1_2_valle * (x_monte - x_valle) ^ 2
                            ' Example: a 4, b 10 and L 2 give area 14, moment 8 + 8 = 16 and
                            ' centroid 16 / 14 ≈ 1.143.
                            my_W1_2 = my_W1_2 + 0.5 * (SigV_W1_2_monte - SigV_W1_2_valle) * (x_monte - x_valle) * 2 / 3 * (x_monte - x_valle)
                            'Baricentro
                            y_Sist_W1_2 = my_W1_2 / Sist_W1_2

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - Sist_W1_2
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Sist_W1_2 * y_Sist_W1_2

                        End If

                    End If
                    '*****************************************************************
                    '*****************************************************************
                    '*****************************************
                    If Num_FX > 0 Then
                        For img = 1 To (Num_FX)
                            ' FX handling matches Case 4, with Csi2_FX factors.
                            FzAppoggio = CSI2(3)

                            If (FX(img) * y_FX(img) < 0) Or (FX(img) * y_FX(img) = 0 And FX(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FX(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - FX(img) * y_FX(img) * FzAppoggio
                            End If
                            If (FX(img) * y_FX(img) > 0 Or FX(img) * y_FX(img) = 0 And FX(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FX(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + FX(img) * y_FX(img) * FzAppoggio
                            End If

                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - FX(img) * FzAppoggio
                        Next
                    End If

                    If Num_FY > 0 Then
                        For img = 1 To Num_FY
                            ' FY handling matches Case 4, with Csi2_FY factors.
                            FzAppoggio = CSI2(3)
                            If (FY(img) * x_FY(img) > 0 Or FY(img) * x_FY(img) = 0 And FY(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FY(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + FY(img) * x_FY(img) * FzAppoggio
                            End If
                            If (FY(img) * x_FY(img) < 0 Or FY(img) * x_FY(img) = 0 And FY(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FY(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) - FY(img) * x_FY(img) * FzAppoggio
                            End If

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - FY(img) * FzAppoggio
                        Next
                    End If

                    '**************************************************
                    'CENTRI DI SPINTA
                    'CENTRI DI SPINTA
                    If Num_Ce > 0 Then
                        For img = 1 To Num_Ce
                            ' Ce handling matches Case 4, with Csi2_Ce factors.
                            FzAppoggio = CSI2(3)
                            If Ce(img) <= 0 Then 'Forze Ribaltanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_Ce(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Ce(img) * FzAppoggio
                            End If
                            If Ce(img) > 0 Then 'Forze Stabilizzanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_Ce(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Ce(img) * FzAppoggio
                            End If
                        Next
                    End If

                    '******************************************************
                Case 6

                    'Valori comb
                    ''Define _EqSLE_R (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_F (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_Q (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'DEFINE _EqSLU_C (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_A (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_S (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_R (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_2k(_EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1))

                    For img = 1 To (Nummat)
                        ' The Case 6 code matches Case 4, including (1 - k_sism_V). Type 6 results
                        ' differ from Type 4 only through row 6 of S_Sism_, SV_Sism_, SW_, SWV_,
                        ' SigV_W1_Stat and Sig_W1_Stat.
                        FzAppoggio = CSI2(1) 'Stabilizzanti
                        '*************************************************
                        'Calcolo le forze con i rispettivi coeff. A1 o A2
                        '*************************************************
                        If (Peso_mat(img) * Xg_mat(img) < 0) Then 'Forze Ribaltanti

                            ' The ribaltante weight uses CSI2 by slot, and an unmatched item keeps
                            ' CSI2(1).
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = CSI2(1)
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = CSI2(2)
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = CSI2(3)
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = CSI2(4)

                            ' Example: Peso_mat 80 at Xg_mat -1 with k_sism_V 0.05 and CSI2(1) = 1
                            ' adds 76.
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Peso_mat(img) * (1 - k_sism_V) * Xg_mat(img) * FzAppoggio
                        End If
                        If (Peso_mat(img) * Xg_mat(img) >= 0) Then 'Forze Stabilizzanti
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = CSI2(1)
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = CSI2(2)
                            ' A stabilising Tipo_Forza(3) weight contributes nothing at all in
                            ' this Case either.
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = 0
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = CSI2(4)

                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Peso_mat(img) * (1 - k_sism_V) * Xg_mat(img) * FzAppoggio
                        End If
                        'In Sisma Verticale Stabilizzante=Destabilizzante
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Peso_mat(img) * k_sism_H * Yg_mat(img) * FzAppoggio
                        '*************************************************************
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + Peso_mat(img) * (1 - k_sism_V) * FzAppoggio
                        ' Example: Peso_mat 80, k_sism_H 0.1 and factor 1 add 8 to RISULTANTE_H.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + Peso_mat(img) * k_sism_H * FzAppoggio
                    Next


                    '********************
                    'Trascuro le Carichi Strutturali
                    'Carichi transitori Ptr no in col. A1 BS

                    'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                    If Num_Aree_Terreno > 0 Then
                        ' Terrain areas use CSI2(1) with (1 - k_sism_V), as in Case 4.
                        For img = 1 To Num_Aree_Terreno
                            FzAppoggio = CSI2(1)
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) < 0) Then 'Forze Ribaltanti
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_Terreno(img) * (1 - k_sism_V) * Xg_massa_Terreno(img) * FzAppoggio
                            End If
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) >= 0) Then 'Forze Ribaltanti
                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_Terreno(img) * (1 - k_sism_V) * Xg_massa_Terreno(img) * FzAppoggio
                            End If

                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Massa_Terreno(img) * k_sism_H * Yg_Massa_Terreno(img) * FzAppoggio

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_Terreno(img) * (1 - k_sism_V) * FzAppoggio
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Massa_Terreno(img) * k_sism_H * FzAppoggio
                        Next
                    End If

                    ' Massa_TerrenoA areas are handled as in Case 4.
                    If Numstrati_Ant > 0 Then
                        'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                        If (Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione) And Num_Aree_TerrenoA > 0 Then
                            For img = 1 To Num_Aree_TerrenoA
                                FzAppoggio = CSI2(1)
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) < 0) Then 'Forze Ribaltanti
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_TerrenoA(img) * (1 - k_sism_V) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) >= 0) Then 'Forze Ribaltanti
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_TerrenoA(img) * (1 - k_sism_V) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Massa_TerrenoA(img) * k_sism_H * Yg_Massa_TerrenoA(img) * FzAppoggio

                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_TerrenoA(img) * (1 - k_sism_V) * FzAppoggio
                                RISULTANTE_H(Type) = RISULTANTE_H(Type) + Massa_TerrenoA(img) * k_sism_H * FzAppoggio
                            Next
                        End If
                    End If
                    'CONSIDERO SOVRACCARICO
                    If Sovra <> 0 Then
                        ' The Sovra span is recomputed, and the load is skipped if it starts past
                        ' x2_Segm(N_Segmenti).
                        x_min_sovra = Xt_tot + x1_Sovra
                        x_max_sovra = Xt_tot + x2_Sovra
                        If x_min_sovra < x2_Segm(N_Segmenti) Then
                            If x_max_sovra < x2_Segm(N_Segmenti) Then
                            Else
                                x_max_sovra = x2_Segm(N_Segmenti)
                            End If

                            larg_Sovra = x_max_sovra - x_min_sovra
                            x_baric_sovra = (x_max_sovra + x_min_sovra) / 2
                            y_baric_sovra = Ht_tot + (x_baric_sovra - Xt_tot) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)

                            Q_sovra = larg_Sovra * Sovra

                            ' The default CSI2(3) applies to an unmatched Tipo_Sovra.
                            FzAppoggio = CSI2(3)
                            'Ribaltante
                            If Q_sovra * x_baric_sovra < 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = Csi2_Sovra
                                If Q_sovra >= 0 Then
                                    ' (1 - k_sism_V) applies to a non-negative load and (1 +
                                    ' k_sism_V) to a negative one, as in Case 4.
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * (1 - k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                                If Q_sovra < 0 Then
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * (1 + k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                            End If
                            'Stabilizzante
                            If Q_sovra * x_baric_sovra >= 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = Csi2_Sovra
                                If Q_sovra >= 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * (1 - k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                                If Q_sovra < 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * (1 + k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                            End If
                            'In Sisma Verticale Stabilizzante=Destabilizzante
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Math.Abs(Q_sovra) * k_sism_H * y_baric_sovra * FzAppoggio

                            ' A non-negative Q_sovra adds Q_sovra·(1 - k_sism_V) times the factor.
                            If Q_sovra >= 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * (1 - k_sism_V) * FzAppoggio
                            End If
                            If Q_sovra < 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * (1 + k_sism_V) * FzAppoggio
                            End If
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Math.Abs(Q_sovra) * k_sism_H * FzAppoggio


                        End If
                    End If

                    'CONSIDERO Q_Valle
                    If QValle <> 0 Then
                        ' QValle as in Case 4. Its exit label is uscita6.
                        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
                            x_Min_Qvalle = XmaxPassiva
                            x_Max_Qvalle = X_Intersect
                            Larg_Qvalle = x_Max_Qvalle - x_Min_Qvalle
                            'Se larghezza strato è minore di Tolleranza esci
                            If Larg_Qvalle < Tolleranza Then
                                GoTo uscita6
                            End If

                            Q_QValle_sing = Larg_Qvalle * QValle

                            x_baric_Qvalle = (x_Max_Qvalle + x_Min_Qvalle) / 2
                            y_baric_Qvalle = Y_Intersect + (X_Intersect - x_baric_Qvalle) * Math.Tan(Alpha_Strato_Ant(Numstrati_Ant) * Math.PI / 180)

                            FzAppoggio = CSI2(3)
                            'Ribaltante
                            If Q_QValle_sing * x_baric_Qvalle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = Csi2_QValle
                                ' Sign-dependent vertical multiplier as in Case 4.
                                If Q_QValle_sing >= 0 Then
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * (1 - k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                                If Q_QValle_sing < 0 Then
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * (1 + k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                            End If
                            'Stabilizzante
                            If Q_QValle_sing * x_baric_Qvalle >= 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = Csi2_QValle
                                If Q_QValle_sing >= 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * (1 - k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                                If Q_QValle_sing < 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * (1 + k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                            End If
                            'In Sisma Verticale Stabilizzante=Destabilizzante
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Math.Abs(Q_QValle_sing) * k_sism_H * y_baric_Qvalle * FzAppoggio

                            If Q_QValle_sing >= 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * (1 - k_sism_V) * FzAppoggio
                            End If
                            If Q_QValle_sing < 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * (1 + k_sism_V) * FzAppoggio
                            End If
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Math.Abs(Q_QValle_sing) * k_sism_H * FzAppoggio

                        End If
                    End If
' Target of the Case 6 Tolleranza jump.
uscita6:

                    'Spinta delle terre
                    For Indice_Segm = 1 To N_Segmenti
                        ' Reads the S_Sism_ rows at index 6.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + S_Sism_Fx(Type, Indice_Segm)
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + S_Sism_Fy(Type, Indice_Segm)

                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + S_Sism_Fx(Type, Indice_Segm) * S_Sism_Py(Type, Indice_Segm)
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - S_Sism_Fy(Type, Indice_Segm) * S_Sism_Px(Type, Indice_Segm)
                    Next

                    '*****************************************************************
                    If Numstrati_Ant > 0 Then
                        If Spinte_ko = 1 Then
                            If (Considera_Resistenza_Passiva = True) Then
                                'Spinta passiva del terreno

                                If (Considera_Terreno_Anteriore = True) Then
                                    If (Nro_SegmA > 0) Then
                                        For Indice_Segm = 1 To Nro_SegmA
                                            ' The y1_SegmA cut against YmaxPassiva - Tolleranza
                                            ' applies only with the foundation flag off. Skipped
                                            ' segments go to End_for6.
                                            If Considera_Terreno_Su_Fondazione = False Then
                                                'Se considera_Terreno_su_fondazione=0 non considera la resist. passiva
                                                'al disotto di unaquota inferiore alla YmaxPassivaWithTincrR=Ymax-Tincr_Res_Pass_Rid
                                                If (y1_SegmA(Indice_Segm) >= YmaxPassiva - Tolleranza) Then
                                                    GoTo End_for6
                                                End If
                                            End If

                                            ' Uses the SV_Sism_ rows for Type 6.
                                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - SV_Sism_FX(Type, Indice_Segm)
                                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + SV_Sism_FY(Type, Indice_Segm)

                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SV_Sism_FX(Type, Indice_Segm) * SV_Sism_Py(Type, Indice_Segm)
                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SV_Sism_FY(Type, Indice_Segm) * SV_Sism_Px(Type, Indice_Segm)
End_for6:
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    If Hw > 0 Then
                        '*******************************************
                        'MODIFICATO 29/01/1998
                        'PER TENER CONTO  DELLA PRESENZA DEL SISMA
                        'NELLE SPINTE IDROSTATICHE
                        'NELLE COMBINAZIONI CON SISMA TALI SPINTE
                        '                                                                          ' VANNO PRESE PER UN VALORE COSTANTE
                        '*******************************************
                        For Indice_Segm = 1 To Nro_Segmenti_SottoFalda
                            ' Uses the SW_ rows for Type 6.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + SW_Fx(Type, Indice_Segm)
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + SW_Fy(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + SW_Fx(Type, Indice_Segm) * SW_Py(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - SW_Fy(Type, Indice_Segm) * SW_Px(Type, Indice_Segm)
                        Next
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    'Si è esaminato il caso SLU Turkstra
                    If HwA > 0 Then
                        ' Uses the SWV_Fx and SWV_Py values for Type 6.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) - SWV_Fx(Type)
                        MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SWV_Fx(Type) * SWV_Py(Type)
                    End If
                    '****************************************************************
                    'SOTTOSPINTA AL DIAGRAMMA DI POSSIBILI MANPANI
                    'ANTROPICI (W1+W2)
                    If Considera_Sottospinta = 1 Then
                        If Hw > 0 Or HwA > 0 Then
                            Dim SigV_W1_2_valle As Single
                            Dim SigV_W1_2_monte As Single
                            Dim x_valle, x_monte As Single
                            Dim Sist_W1_2 As Single
                            Dim y_Sist_W1_2 As Single
                            Dim my_W1_2 As Single

                            x_valle = X(1, 1)
                            x_monte = X(1, 2)

                            'Componenti Verticali da W1
                            If HwA > 0 Then SigV_W1_2_valle = SigV_W1_Stat(Type) Else SigV_W1_2_valle = 0
                            ' The ordinates are the rows for Type 6.
                            If Hw > 0 Then SigV_W1_2_monte = Sig_W1_Stat(Type, 1) Else SigV_W1_2_monte = 0

                            'Area Diagramma
                            Sist_W1_2 = 0.5 * (SigV_W1_2_valle + SigV_W1_2_monte) * (x_monte - x_valle)
                            'Momento dVis rispetto al Zsc=Calcolare Zsc  e lo specifica delle coord. del punto rispetto a quale si calcolano i momenti
                            my_W1_2 = 0.5 * SigV_W1_2_valle * (x_monte - x_valle) ^ 2
                            my_W1_2 = my_W1_2 + 0.5 * (SigV_W1_2_monte - SigV_W1_2_valle) * (x_monte - x_valle) * 2 / 3 * (x_monte - x_valle)
                            'Baricentro
                            y_Sist_W1_2 = my_W1_2 / Sist_W1_2

                            ' Removes the trapezoid area from the vertical total.
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - Sist_W1_2
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Sist_W1_2 * y_Sist_W1_2

                        End If

                    End If
                    '******************************
                    '*****************************************************************
                    '*****************************************************************

                    If Num_FX > 0 Then
                        For img = 1 To (Num_FX)
                            ' FX handling uses Csi2_FX(img), with the default CSI2(3).
                            FzAppoggio = CSI2(3)

                            If (FX(img) * y_FX(img) < 0) Or (FX(img) * y_FX(img) = 0 And FX(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FX(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - FX(img) * y_FX(img) * FzAppoggio
                            End If
                            If (FX(img) * y_FX(img) > 0 Or FX(img) * y_FX(img) = 0 And FX(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FX(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + FX(img) * y_FX(img) * FzAppoggio
                            End If

                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - FX(img) * FzAppoggio
                        Next
                    End If

                    If Num_FY > 0 Then
                        For img = 1 To Num_FY
                            ' FY handling uses Csi2_FY(img), with the default CSI2(3).
                            FzAppoggio = CSI2(3)
                            If (FY(img) * x_FY(img) > 0 Or FY(img) * x_FY(img) = 0 And FY(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FY(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + FY(img) * x_FY(img) * FzAppoggio
                            End If
                            If (FY(img) * x_FY(img) < 0 Or FY(img) * x_FY(img) = 0 And FY(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FY(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) - FY(img) * x_FY(img) * FzAppoggio
                            End If

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - FY(img) * FzAppoggio
                        Next
                    End If

                    '**************************************************
                    'CENTRI DI SPINTA
                    'CENTRI DI SPINTA
                    If Num_Ce > 0 Then
                        For img = 1 To Num_Ce
                            ' Ce handling uses Csi2_Ce(img), with the default CSI2(3).
                            FzAppoggio = CSI2(3)
                            If Ce(img) <= 0 Then 'Forze Ribaltanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_Ce(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Ce(img) * FzAppoggio
                            End If
                            If Ce(img) > 0 Then 'Forze Stabilizzanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_Ce(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Ce(img) * FzAppoggio
                            End If
                        Next
                    End If

                    '******************************************************
                Case 7


                    'Valori comb
                    ''Define _EqSLE_R (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_F (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_Q (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'DEFINE _EqSLU_C (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_A (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_S (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_R (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_2k(_EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1))

                    For img = 1 To (Nummat)
                        ' The Case 7 code matches Case 5, including (1 + k_sism_V) on weights and
                        ' terrain. Type 7 results differ from Type 5 only through row 7 of the
                        ' S_Sism_, SV_Sism_, SW_, SWV_, SigV_W1_Stat and Sig_W1_Stat arrays.
                        FzAppoggio = CSI2(1) 'Stabilizzanti
                        '*************************************************
                        'Calcolo le forze con i rispettivi coeff. A1 o A2
                        '*************************************************
                        If (Peso_mat(img) * Xg_mat(img) < 0) Then 'Forze Ribaltanti

                            ' The ribaltante weight uses CSI2 by slot, and an unmatched item keeps
                            ' CSI2(1).
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = CSI2(1)
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = CSI2(2)
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = CSI2(3)
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = CSI2(4)

                            'In Sisma Verticale Stabilizzante=Destabilizzante
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Peso_mat(img) * (1 + k_sism_V) * Xg_mat(img) * FzAppoggio
                        End If
                        ' The stabilising branch zeroes Tipo_Forza(3) items, as in the other
                        ' seismic Cases.
                        If (Peso_mat(img) * Xg_mat(img) >= 0) Then 'Forze Stabilizzanti
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = CSI2(1)
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = CSI2(2)
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = 0
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = CSI2(4)

                            ' Example: Peso_mat 80 at Xg_mat 1 with k_sism_V 0.05 and CSI2(1) = 1
                            ' adds 84.
                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Peso_mat(img) * (1 + k_sism_V) * Xg_mat(img) * FzAppoggio
                        End If
                        'In Sisma Verticale Stabilizzante=Destabilizzante
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Peso_mat(img) * k_sism_H * Yg_mat(img) * FzAppoggio
                        '*************************************************************
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + Peso_mat(img) * (1 + k_sism_V) * FzAppoggio
                        ' Example: Peso_mat 80, k_sism_H 0.1 and factor 1 add 8 to RISULTANTE_H.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + Peso_mat(img) * k_sism_H * FzAppoggio
                    Next


                    '********************
                    'Trascuro le Carichi Strutturali
                    'Carichi transitori Ptr no in col. A1 BS

                    'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                    If Num_Aree_Terreno > 0 Then
                        ' Terrain areas use CSI2(1) with (1 + k_sism_V).
                        For img = 1 To Num_Aree_Terreno
                            FzAppoggio = CSI2(1)
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) < 0) Then 'Forze Ribaltanti
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_Terreno(img) * (1 + k_sism_V) * Xg_massa_Terreno(img) * FzAppoggio
                            End If
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) >= 0) Then 'Forze Ribaltanti
                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_Terreno(img) * (1 + k_sism_V) * Xg_massa_Terreno(img) * FzAppoggio
                            End If

                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Massa_Terreno(img) * k_sism_H * Yg_Massa_Terreno(img) * FzAppoggio

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_Terreno(img) * (1 + k_sism_V) * FzAppoggio
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Massa_Terreno(img) * k_sism_H * FzAppoggio
                        Next
                    End If

                    ' Massa_TerrenoA areas with (1 + k_sism_V), under the usual gate.
                    If Numstrati_Ant > 0 Then
                        'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                        If (Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione) And Num_Aree_TerrenoA > 0 Then
                            For img = 1 To Num_Aree_TerrenoA
                                FzAppoggio = CSI2(1)
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) < 0) Then 'Forze Ribaltanti
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_TerrenoA(img) * (1 + k_sism_V) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) >= 0) Then 'Forze Ribaltanti
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_TerrenoA(img) * (1 + k_sism_V) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Massa_TerrenoA(img) * k_sism_H * Yg_Massa_TerrenoA(img) * FzAppoggio

                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_TerrenoA(img) * (1 + k_sism_V) * FzAppoggio
                                RISULTANTE_H(Type) = RISULTANTE_H(Type) + Massa_TerrenoA(img) * k_sism_H * FzAppoggio
                            Next
                        End If
                    End If
                    'CONSIDERO SOVRACCARICO
                    If Sovra <> 0 Then
                        ' The Sovra span is recomputed as in every Case.
                        x_min_sovra = Xt_tot + x1_Sovra
                        x_max_sovra = Xt_tot + x2_Sovra
                        If x_min_sovra < x2_Segm(N_Segmenti) Then
                            If x_max_sovra < x2_Segm(N_Segmenti) Then
                            Else
                                x_max_sovra = x2_Segm(N_Segmenti)
                            End If

                            larg_Sovra = x_max_sovra - x_min_sovra
                            x_baric_sovra = (x_max_sovra + x_min_sovra) / 2
                            y_baric_sovra = Ht_tot + (x_baric_sovra - Xt_tot) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)

                            Q_sovra = larg_Sovra * Sovra

                            ' The default CSI2(3) applies to an unmatched Tipo_Sovra.
                            FzAppoggio = CSI2(3)
                            'Ribaltante
                            If Q_sovra * x_baric_sovra < 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = Csi2_Sovra
                                If Q_sovra >= 0 Then
                                    ' (1 + k_sism_V) applies to a non-negative load and (1 -
                                    ' k_sism_V) to a negative one, as in Case 5.
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * (1 + k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                                If Q_sovra < 0 Then
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * (1 - k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                            End If
                            'Stabilizzante
                            If Q_sovra * x_baric_sovra >= 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = Csi2_Sovra
                                If Q_sovra >= 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * (1 + k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                                If Q_sovra < 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * (1 - k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                            End If
                            'In Sisma Verticale Stabilizzante=Destabilizzante
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Math.Abs(Q_sovra) * k_sism_H * y_baric_sovra * FzAppoggio

                            If Q_sovra >= 0 Then
                                ' Example: Q_sovra 50 with k_sism_V 0.05 and factor 0.5 adds
                                ' 26.25.
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * (1 + k_sism_V) * FzAppoggio
                            End If
                            If Q_sovra < 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * (1 - k_sism_V) * FzAppoggio
                            End If
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Math.Abs(Q_sovra) * k_sism_H * FzAppoggio


                        End If
                    End If

                    'CONSIDERO Q_Valle
                    If QValle <> 0 Then
                        ' QValle as in Case 5. Its exit label is uscita7.
                        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
                            x_Min_Qvalle = XmaxPassiva
                            x_Max_Qvalle = X_Intersect
                            Larg_Qvalle = x_Max_Qvalle - x_Min_Qvalle
                            'Se larghezza strato è minore di Tolleranza esci
                            If Larg_Qvalle < Tolleranza Then
                                GoTo uscita7
                            End If

                            Q_QValle_sing = Larg_Qvalle * QValle

                            x_baric_Qvalle = (x_Max_Qvalle + x_Min_Qvalle) / 2
                            y_baric_Qvalle = Y_Intersect + (X_Intersect - x_baric_Qvalle) * Math.Tan(Alpha_Strato_Ant(Numstrati_Ant) * Math.PI / 180)

                            FzAppoggio = CSI2(3)
                            'Ribaltante
                            If Q_QValle_sing * x_baric_Qvalle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = Csi2_QValle
                                If Q_QValle_sing >= 0 Then
                                    ' (1 + k_sism_V) applies to a non-negative Q_QValle_sing.
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * (1 + k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                                If Q_QValle_sing < 0 Then
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * (1 - k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                            End If
                            'Stabilizzante
                            If Q_QValle_sing * x_baric_Qvalle >= 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = Csi2_QValle
                                If Q_QValle_sing >= 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * (1 + k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                                If Q_QValle_sing < 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * (1 - k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                            End If
                            'In Sisma Verticale Stabilizzante=Destabilizzante
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Math.Abs(Q_QValle_sing) * k_sism_H * y_baric_Qvalle * FzAppoggio

                            If Q_QValle_sing >= 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * (1 + k_sism_V) * FzAppoggio
                            End If
                            If Q_QValle_sing < 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * (1 - k_sism_V) * FzAppoggio
                            End If
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Math.Abs(Q_QValle_sing) * k_sism_H * FzAppoggio

                        End If
                    End If
' Target of the Case 7 Tolleranza jump.
uscita7:


                    'Spinta delle terre
                    For Indice_Segm = 1 To N_Segmenti
                        ' Reads the S_Sism_ rows at index 7.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + S_Sism_Fx(Type, Indice_Segm)
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + S_Sism_Fy(Type, Indice_Segm)

                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + S_Sism_Fx(Type, Indice_Segm) * S_Sism_Py(Type, Indice_Segm)
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - S_Sism_Fy(Type, Indice_Segm) * S_Sism_Px(Type, Indice_Segm)
                    Next


                    '*****************************************************************
                    If Numstrati_Ant > 0 Then
                        If Spinte_ko = 1 Then
                            If (Considera_Resistenza_Passiva = True) Then
                                'Spinta passiva del terreno

                                If (Considera_Terreno_Anteriore = True) Then
                                    If (Nro_SegmA > 0) Then
                                        For Indice_Segm = 1 To Nro_SegmA
                                            ' With the foundation flag off, segments at or above
                                            ' YmaxPassiva - Tolleranza are skipped to End_for7.
                                            If Considera_Terreno_Su_Fondazione = False Then
                                                'Se considera_Terreno_su_fondazione=0 non considera la resist. passiva
                                                'al disotto di unaquota inferiore alla YmaxPassivaWithTincrR=Ymax-Tincr_Res_Pass_Rid
                                                If (y1_SegmA(Indice_Segm) >= YmaxPassiva - Tolleranza) Then
                                                    GoTo End_for7
                                                End If
                                            End If

                                            ' Uses the SV_Sism_ rows for Type 7.
                                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - SV_Sism_FX(Type, Indice_Segm)
                                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + SV_Sism_FY(Type, Indice_Segm)

                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SV_Sism_FX(Type, Indice_Segm) * SV_Sism_Py(Type, Indice_Segm)
                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SV_Sism_FY(Type, Indice_Segm) * SV_Sism_Px(Type, Indice_Segm)
End_for7:
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    If Hw > 0 Then
                        '*******************************************
                        'MODIFICATO 29/01/1998
                        'PER TENER CONTO  DELLA PRESENZA DEL SISMA
                        'NELLE SPINTE IDROSTATICHE
                        'NELLE COMBINAZIONI CON SISMA TALI SPINTE
                        '                                                                          ' VANNO PRESE PER UN VALORE COSTANTE
                        '*******************************************
                        For Indice_Segm = 1 To Nro_Segmenti_SottoFalda
                            ' Uses the SW_ rows for Type 7.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + SW_Fx(Type, Indice_Segm)
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + SW_Fy(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + SW_Fx(Type, Indice_Segm) * SW_Py(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - SW_Fy(Type, Indice_Segm) * SW_Px(Type, Indice_Segm)
                        Next
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    '*********************************************
                    'Si è esaminato il caso SLU Turkstra
                    If HwA > 0 Then
                        ' Uses the SWV_ values for Type 7.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) - SWV_Fx(Type)
                        MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + SWV_Fx(Type) * SWV_Py(Type)
                    End If
                    '****************************************************************
                    'SOTTOSPINTA AL DIAGRAMMA DI POSSIBILI MANPANI
                    'ANTROPICI (W1+W2)
                    If Considera_Sottospinta = 1 Then
                        If Hw > 0 Or HwA > 0 Then
                            Dim SigV_W1_2_valle As Single
                            Dim SigV_W1_2_monte As Single
                            Dim x_valle, x_monte As Single
                            Dim Sist_W1_2 As Single
                            Dim y_Sist_W1_2 As Single
                            Dim my_W1_2 As Single

                            x_valle = X(1, 1)
                            x_monte = X(1, 2)

                            'Componenti Verticali da W1
                            If HwA > 0 Then SigV_W1_2_valle = SigV_W1_Stat(Type) Else SigV_W1_2_valle = 0
                            ' The ordinates are the rows for Type 7.
                            If Hw > 0 Then SigV_W1_2_monte = Sig_W1_Stat(Type, 1) Else SigV_W1_2_monte = 0

                            'Area Diagramma
                            Sist_W1_2 = 0.5 * (SigV_W1_2_valle + SigV_W1_2_monte) * (x_monte - x_valle)
                            'Momento dVis rispetto al Zsc=Calcolare Zsc  e lo specifica delle coord. del punto rispetto a quale si calcolano i momenti
                            my_W1_2 = 0.5 * SigV_W1_2_valle * (x_monte - x_valle) ^ 2
                            my_W1_2 = my_W1_2 + 0.5 * (SigV_W1_2_monte - SigV_W1_2_valle) * (x_monte - x_valle) * 2 / 3 * (x_monte - x_valle)
                            'Baricentro
                            y_Sist_W1_2 = my_W1_2 / Sist_W1_2

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - Sist_W1_2
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Sist_W1_2 * y_Sist_W1_2

                        End If

                    End If
                    '*****************************************************************
                    '*****************************************************************

                    If Num_FX > 0 Then
                        For img = 1 To (Num_FX)
                            ' FX with Csi2_FX(img), as in the other seismic Cases.
                            FzAppoggio = CSI2(3)

                            If (FX(img) * y_FX(img) < 0) Or (FX(img) * y_FX(img) = 0 And FX(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FX(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - FX(img) * y_FX(img) * FzAppoggio
                            End If
                            If (FX(img) * y_FX(img) > 0 Or FX(img) * y_FX(img) = 0 And FX(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FX(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + FX(img) * y_FX(img) * FzAppoggio
                            End If

                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - FX(img) * FzAppoggio
                        Next
                    End If

                    If Num_FY > 0 Then
                        For img = 1 To Num_FY
                            ' FY with Csi2_FY(img).
                            FzAppoggio = CSI2(3)
                            If (FY(img) * x_FY(img) > 0 Or FY(img) * x_FY(img) = 0 And FY(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FY(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + FY(img) * x_FY(img) * FzAppoggio
                            End If
                            If (FY(img) * x_FY(img) < 0 Or FY(img) * x_FY(img) = 0 And FY(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FY(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) - FY(img) * x_FY(img) * FzAppoggio
                            End If

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - FY(img) * FzAppoggio
                        Next
                    End If

                    '**************************************************
                    'CENTRI DI SPINTA
                    'CENTRI DI SPINTA
                    If Num_Ce > 0 Then
                        For img = 1 To Num_Ce
                            ' Ce with Csi2_Ce(img).
                            FzAppoggio = CSI2(3)
                            If Ce(img) <= 0 Then 'Forze Ribaltanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_Ce(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Ce(img) * FzAppoggio
                            End If
                            If Ce(img) > 0 Then 'Forze Stabilizzanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_Ce(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Ce(img) * FzAppoggio
                            End If
                        Next
                    End If

                    '******************************************************
                Case 8


                    'Valori comb
                    'Define _EqSLE_R (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_F (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_Q (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'DEFINE _EqSLU_C (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_A (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_S (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_R (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_2k(_EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1))

                    For img = 1 To (Nummat)
                        ' Case 8 follows the Case 4 pattern with RIB_k_sism_V and RIB_k_sism_H. It
                        ' reads RIB_S_Sism_, RIB_SV_Sism_, RIB_SW_, RIB_SWV_, RIB_SigV_W1_Stat and
                        ' RIB_Sig_W1_Stat in place of the plain arrays. It runs only when
                        ' Spinte_ko is not 1.
                        FzAppoggio = CSI2(1) 'Stabilizzanti
                        '*************************************************
                        'Calcolo le forze con i rispettivi coeff. A1 o A2
                        '*************************************************
                        If (Peso_mat(img) * Xg_mat(img) < 0) Then 'Forze Ribaltanti

                            ' The ribaltante weight uses CSI2 by slot, and an unmatched item keeps
                            ' CSI2(1).
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = CSI2(1)
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = CSI2(2)
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = CSI2(3)
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = CSI2(4)

                            ' Example: Peso_mat 100 at Xg_mat -0.5 with RIB_k_sism_V 0.1 and
                            ' CSI2(1) = 1 adds 45.
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Peso_mat(img) * (1 - RIB_k_sism_V) * Xg_mat(img) * FzAppoggio
                        End If
                        If (Peso_mat(img) * Xg_mat(img) >= 0) Then 'Forze Stabilizzanti
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = CSI2(1)
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = CSI2(2)
                            ' A stabilising Tipo_Forza(3) weight drops out of every term through a
                            ' factor of 0.
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = 0
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = CSI2(4)

                            ' Example: Peso_mat 100 at Xg_mat 1 with RIB_k_sism_V 0.1 adds 90.
                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Peso_mat(img) * (1 - RIB_k_sism_V) * Xg_mat(img) * FzAppoggio
                        End If
                        'In Sisma Verticale Stabilizzante=Destabilizzante
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Peso_mat(img) * RIB_k_sism_H * Yg_mat(img) * FzAppoggio
                        '*************************************************************
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + Peso_mat(img) * (1 - RIB_k_sism_V) * FzAppoggio
                        ' Example: Peso_mat 100, RIB_k_sism_H 0.2 and factor 1 add 20 to
                        ' RISULTANTE_H.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + Peso_mat(img) * RIB_k_sism_H * FzAppoggio
                    Next


                    '********************
                    'Trascuro le Carichi Strutturali
                    'Carichi transitori Ptr no in col. A1 BS

                    'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                    If Num_Aree_Terreno > 0 Then
                        ' Terrain areas use CSI2(1) with (1 - RIB_k_sism_V).
                        For img = 1 To Num_Aree_Terreno
                            FzAppoggio = CSI2(1)
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) < 0) Then 'Forze Ribaltanti
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_Terreno(img) * (1 - RIB_k_sism_V) * Xg_massa_Terreno(img) * FzAppoggio
                            End If
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) >= 0) Then 'Forze Ribaltanti
                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_Terreno(img) * (1 - RIB_k_sism_V) * Xg_massa_Terreno(img) * FzAppoggio
                            End If

                            ' The horizontal moment uses RIB_k_sism_H at Yg_Massa_Terreno.
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Massa_Terreno(img) * RIB_k_sism_H * Yg_Massa_Terreno(img) * FzAppoggio

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_Terreno(img) * (1 - RIB_k_sism_V) * FzAppoggio
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Massa_Terreno(img) * RIB_k_sism_H * FzAppoggio
                        Next
                    End If

                    ' Massa_TerrenoA areas use the RIB_ multipliers under the usual gate.
                    If Numstrati_Ant > 0 Then
                        'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                        If (Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione) And Num_Aree_TerrenoA > 0 Then
                            For img = 1 To Num_Aree_TerrenoA
                                FzAppoggio = CSI2(1)
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) < 0) Then 'Forze Ribaltanti
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_TerrenoA(img) * (1 - RIB_k_sism_V) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) >= 0) Then 'Forze Ribaltanti
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_TerrenoA(img) * (1 - RIB_k_sism_V) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Massa_TerrenoA(img) * RIB_k_sism_H * Yg_Massa_TerrenoA(img) * FzAppoggio

                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_TerrenoA(img) * (1 - RIB_k_sism_V) * FzAppoggio
                                RISULTANTE_H(Type) = RISULTANTE_H(Type) + Massa_TerrenoA(img) * RIB_k_sism_H * FzAppoggio
                            Next
                        End If
                    End If
                    'CONSIDERO SOVRACCARICO
                    If Sovra <> 0 Then
                        ' The Sovra span is recomputed as in every Case.
                        x_min_sovra = Xt_tot + x1_Sovra
                        x_max_sovra = Xt_tot + x2_Sovra
                        If x_min_sovra < x2_Segm(N_Segmenti) Then
                            If x_max_sovra < x2_Segm(N_Segmenti) Then
                            Else
                                x_max_sovra = x2_Segm(N_Segmenti)
                            End If

                            larg_Sovra = x_max_sovra - x_min_sovra
                            x_baric_sovra = (x_max_sovra + x_min_sovra) / 2
                            y_baric_sovra = Ht_tot + (x_baric_sovra - Xt_tot) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)

                            Q_sovra = larg_Sovra * Sovra

                            ' The default CSI2(3) applies to an unmatched Tipo_Sovra.
                            FzAppoggio = CSI2(3)
                            'Ribaltante
                            If Q_sovra * x_baric_sovra < 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = Csi2_Sovra
                                If Q_sovra >= 0 Then
                                    ' (1 - RIB_k_sism_V) applies to a non-negative load and (1 +
                                    ' RIB_k_sism_V) to a negative one.
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * (1 - RIB_k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                                If Q_sovra < 0 Then
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * (1 + RIB_k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                            End If
                            'Stabilizzante
                            If Q_sovra * x_baric_sovra >= 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = Csi2_Sovra
                                If Q_sovra >= 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * (1 - RIB_k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                                If Q_sovra < 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * (1 + RIB_k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                            End If
                            'In Sisma Verticale Stabilizzante=Destabilizzante
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Math.Abs(Q_sovra) * RIB_k_sism_H * y_baric_sovra * FzAppoggio

                            If Q_sovra >= 0 Then
                                ' Example: Q_sovra 50 with RIB_k_sism_V 0.1 and factor 0.5 adds
                                ' 22.5.
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * (1 - RIB_k_sism_V) * FzAppoggio
                            End If
                            If Q_sovra < 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * (1 + RIB_k_sism_V) * FzAppoggio
                            End If
                            ' Example: |Q_sovra| 50 with RIB_k_sism_H 0.2 and factor 0.5 adds 5.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Math.Abs(Q_sovra) * RIB_k_sism_H * FzAppoggio


                        End If
                    End If

                    'CONSIDERO Q_Valle
                    If QValle <> 0 Then
                        ' QValle uses the RIB_ multipliers. Its exit label is uscita8.
                        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
                            x_Min_Qvalle = XmaxPassiva
                            x_Max_Qvalle = X_Intersect
                            Larg_Qvalle = x_Max_Qvalle - x_Min_Qvalle
                            'Se larghezza strato è minore di Tolleranza esci
                            If Larg_Qvalle < Tolleranza Then
                                GoTo uscita8
                            End If

                            Q_QValle_sing = Larg_Qvalle * QValle

                            x_baric_Qvalle = (x_Max_Qvalle + x_Min_Qvalle) / 2
                            y_baric_Qvalle = Y_Intersect + (X_Intersect - x_baric_Qvalle) * Math.Tan(Alpha_Strato_Ant(Numstrati_Ant) * Math.PI / 180)

                            FzAppoggio = CSI2(3)
                            'Ribaltante
                            If Q_QValle_sing * x_baric_Qvalle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = Csi2_QValle
                                If Q_QValle_sing >= 0 Then
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * (1 - RIB_k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                                If Q_QValle_sing < 0 Then
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * (1 + RIB_k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                            End If
                            'Stabilizzante
                            If Q_QValle_sing * x_baric_Qvalle >= 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = Csi2_QValle
                                If Q_QValle_sing >= 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * (1 - RIB_k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                                If Q_QValle_sing < 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * (1 + RIB_k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                            End If
                            'In Sisma Verticale Stabilizzante=Destabilizzante
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Math.Abs(Q_QValle_sing) * RIB_k_sism_H * y_baric_Qvalle * FzAppoggio

                            If Q_QValle_sing >= 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * (1 - RIB_k_sism_V) * FzAppoggio
                            End If
                            If Q_QValle_sing < 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * (1 + RIB_k_sism_V) * FzAppoggio
                            End If
                            ' The horizontal QValle force uses RIB_k_sism_H on the absolute load.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Math.Abs(Q_QValle_sing) * RIB_k_sism_H * FzAppoggio

                        End If
                    End If
' Target of the Case 8 Tolleranza jump.
uscita8:

                    'Spinta delle terre
                    For Indice_Segm = 1 To N_Segmenti
                        ' The RIB_S_Sism_ rows for Type 8 replace S_Sism_, with the same sign
                        ' rules.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + RIB_S_Sism_Fx(Type, Indice_Segm)
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + RIB_S_Sism_Fy(Type, Indice_Segm)

                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + RIB_S_Sism_Fx(Type, Indice_Segm) * RIB_S_Sism_Py(Type, Indice_Segm)
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - RIB_S_Sism_Fy(Type, Indice_Segm) * RIB_S_Sism_Px(Type, Indice_Segm)
                    Next

                    '*****************************************************************
                    If Numstrati_Ant > 0 Then
                        If Spinte_ko = 1 Then
                            If (Considera_Resistenza_Passiva = True) Then
                                'Spinta passiva del terreno
                                If (Considera_Terreno_Anteriore = True) Then
                                    If (Nro_SegmA > 0) Then
                                        For Indice_Segm = 1 To Nro_SegmA
                                            ' With the foundation flag off, segments at or above
                                            ' YmaxPassiva - Tolleranza are skipped to End_for8.
                                            If Considera_Terreno_Su_Fondazione = False Then
                                                'Se considera_Terreno_su_fondazione=0 non considera la resist. passiva
                                                'al disotto di unaquota inferiore alla YmaxPassivaWithTincrR=Ymax-Tincr_Res_Pass_Rid
                                                If (y1_SegmA(Indice_Segm) >= YmaxPassiva - Tolleranza) Then
                                                    GoTo End_for8
                                                End If
                                            End If

                                            ' The passive terms come from the RIB_SV_Sism_ rows.
                                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - RIB_SV_Sism_Fx(Type, Indice_Segm)
                                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + RIB_SV_Sism_Fy(Type, Indice_Segm)

                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + RIB_SV_Sism_Fx(Type, Indice_Segm) * RIB_SV_Sism_Py(Type, Indice_Segm)
                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + RIB_SV_Sism_Fy(Type, Indice_Segm) * RIB_SV_Sism_Px(Type, Indice_Segm)
End_for8:
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    If Hw > 0 Then
                        '*******************************************
                        'MODIFICATO 29/01/1998
                        'PER TENER CONTO  DELLA PRESENZA DEL SISMA
                        'NELLE SPINTE IDROSTATICHE
                        'NELLE COMBINAZIONI CON SISMA TALI SPINTE
                        '                                                                          ' VANNO PRESE PER UN VALORE COSTANTE
                        '*******************************************
                        For Indice_Segm = 1 To Nro_Segmenti_SottoFalda
                            ' The RIB_SW_ rows replace SW_ here, with the same signs.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + RIB_SW_Fx(Type, Indice_Segm)
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + RIB_SW_Fy(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + RIB_SW_Fx(Type, Indice_Segm) * RIB_SW_Py(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - RIB_SW_Fy(Type, Indice_Segm) * RIB_SW_Px(Type, Indice_Segm)
                        Next
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    'Si è esaminato il caso SLU Turkstra
                    If HwA > 0 Then
                        ' RIB_SWV_Fx and RIB_SWV_Py replace the SWV_ values.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) - RIB_SWV_Fx(Type)
                        MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + RIB_SWV_Fx(Type) * RIB_SWV_Py(Type)
                    End If
                    '****************************************************************
                    'SOTTOSPINTA AL DIAGRAMMA DI POSSIBILI MANPANI
                    'ANTROPICI (W1+W2)
                    If Considera_Sottospinta = 1 Then
                        If Hw > 0 Or HwA > 0 Then
                            Dim SigV_W1_2_valle As Single
                            Dim SigV_W1_2_monte As Single
                            Dim x_valle, x_monte As Single
                            Dim Sist_W1_2 As Single
                            Dim y_Sist_W1_2 As Single
                            Dim my_W1_2 As Single

                            x_valle = X(1, 1)
                            x_monte = X(1, 2)

                            'Componenti Verticali da W1
                            If HwA > 0 Then SigV_W1_2_valle = RIB_SigV_W1_Stat(Type) Else SigV_W1_2_valle = 0
                            ' The ordinates come from RIB_SigV_W1_Stat and RIB_Sig_W1_Stat at row
                            ' 8.
                            If Hw > 0 Then SigV_W1_2_monte = RIB_Sig_W1_Stat(Type, 1) Else SigV_W1_2_monte = 0

                            'Area Diagramma
                            Sist_W1_2 = 0.5 * (SigV_W1_2_valle + SigV_W1_2_monte) * (x_monte - x_valle)
                            'Momento dVis rispetto al Zsc=Calcolare Zsc  e lo specifica delle coord. del punto rispetto a quale si calcolano i momenti
                            my_W1_2 = 0.5 * SigV_W1_2_valle * (x_monte - x_valle) ^ 2
                            my_W1_2 = my_W1_2 + 0.5 * (SigV_W1_2_monte - SigV_W1_2_valle) * (x_monte - x_valle) * 2 / 3 * (x_monte - x_valle)
                            'Baricentro
                            y_Sist_W1_2 = my_W1_2 / Sist_W1_2

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - Sist_W1_2
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Sist_W1_2 * y_Sist_W1_2

                        End If

                    End If
                    '*****************************************************************
                    '*****************************************************************


                    If Num_FX > 0 Then
                        For img = 1 To (Num_FX)
                            ' FX with Csi2_FX(img), and no RIB_k_sism factor.
                            FzAppoggio = CSI2(3)

                            If (FX(img) * y_FX(img) < 0) Or (FX(img) * y_FX(img) = 0 And FX(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FX(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - FX(img) * y_FX(img) * FzAppoggio
                            End If
                            If (FX(img) * y_FX(img) > 0 Or FX(img) * y_FX(img) = 0 And FX(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FX(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + FX(img) * y_FX(img) * FzAppoggio
                            End If

                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - FX(img) * FzAppoggio
                        Next
                    End If

                    If Num_FY > 0 Then
                        For img = 1 To Num_FY
                            ' FY with Csi2_FY(img).
                            FzAppoggio = CSI2(3)
                            If (FY(img) * x_FY(img) > 0 Or FY(img) * x_FY(img) = 0 And FY(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FY(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + FY(img) * x_FY(img) * FzAppoggio
                            End If
                            If (FY(img) * x_FY(img) < 0 Or FY(img) * x_FY(img) = 0 And FY(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FY(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) - FY(img) * x_FY(img) * FzAppoggio
                            End If

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - FY(img) * FzAppoggio
                        Next
                    End If

                    '**************************************************
                    'CENTRI DI SPINTA
                    'CENTRI DI SPINTA
                    If Num_Ce > 0 Then
                        For img = 1 To Num_Ce
                            ' Ce with Csi2_Ce(img).
                            FzAppoggio = CSI2(3)
                            If Ce(img) <= 0 Then 'Forze Ribaltanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_Ce(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Ce(img) * FzAppoggio
                            End If
                            If Ce(img) > 0 Then 'Forze Stabilizzanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_Ce(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Ce(img) * FzAppoggio
                            End If
                        Next
                    End If

                    '******************************************************

                Case 9


                    'Valori comb
                    'Define _EqSLE_R (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_F (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'Define _EqSLE_Q (Contrario=0.5 Sfavorevole 1.3 Favorevole 1 e ...)
                    'DEFINE _EqSLU_C (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_A (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLU_S (Contrario=0(1.1 per Pesi e Spinte Lat.) Sfavorevole 1.5 Favorevole 1 e ...)
                    'DEFINE _EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_R (Contrario=0  Sfavorevole 1 Favorevole 1)
                    'DEFINE _EqSLV_2k(_EqSLV_S (Contrario=0  Sfavorevole 1 Favorevole 1))

                    For img = 1 To (Nummat)
                        ' Case 9 matches Case 8 but uses (1 + RIB_k_sism_V) on weights and
                        ' terrain. For Sovra and QValle it uses (1 + RIB_k_sism_V) on a
                        ' non-negative load and (1 - RIB_k_sism_V) on a negative one. Example:
                        ' Peso_mat 100 with RIB_k_sism_V 0.1 and CSI2(1) = 1 adds 110 to
                        ' RISULTANTE_V.
                        FzAppoggio = CSI2(1) 'Stabilizzanti
                        '*************************************************
                        'Calcolo le forze con i rispettivi coeff. A1 o A2
                        '*************************************************
                        If (Peso_mat(img) * Xg_mat(img) < 0) Then 'Forze Ribaltanti

                            ' The ribaltante weight uses CSI2 by slot.
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = CSI2(1)
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = CSI2(2)
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = CSI2(3)
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = CSI2(4)

                            ' Example: Peso_mat 100 at Xg_mat -0.5 with RIB_k_sism_V 0.1 adds 55.
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Peso_mat(img) * (1 + RIB_k_sism_V) * Xg_mat(img) * FzAppoggio
                        End If
                        If (Peso_mat(img) * Xg_mat(img) >= 0) Then 'Forze Stabilizzanti
                            If Tipo_Mat(img) = Tipo_Forza(1) Then FzAppoggio = CSI2(1)
                            If Tipo_Mat(img) = Tipo_Forza(2) Then FzAppoggio = CSI2(2)
                            ' A stabilising Tipo_Forza(3) weight is zeroed.
                            If Tipo_Mat(img) = Tipo_Forza(3) Then FzAppoggio = 0
                            If Tipo_Mat(img) = Tipo_Forza(4) Then FzAppoggio = CSI2(4)

                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Peso_mat(img) * (1 + RIB_k_sism_V) * Xg_mat(img) * FzAppoggio
                        End If
                        'In Sisma Verticale Stabilizzante=Destabilizzante
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Peso_mat(img) * RIB_k_sism_H * Yg_mat(img) * FzAppoggio
                        '*************************************************************
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + Peso_mat(img) * (1 + RIB_k_sism_V) * FzAppoggio
                        ' The horizontal force is Peso_mat·RIB_k_sism_H·factor, independent of the
                        ' vertical multiplier.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + Peso_mat(img) * RIB_k_sism_H * FzAppoggio
                    Next


                    '********************
                    'Trascuro le Carichi Strutturali
                    'Carichi transitori Ptr no in col. A1 BS

                    'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                    If Num_Aree_Terreno > 0 Then
                        ' Terrain areas use CSI2(1) with (1 + RIB_k_sism_V).
                        For img = 1 To Num_Aree_Terreno
                            FzAppoggio = CSI2(1)
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) < 0) Then 'Forze Ribaltanti
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_Terreno(img) * (1 + RIB_k_sism_V) * Xg_massa_Terreno(img) * FzAppoggio
                            End If
                            If (Massa_Terreno(img) * Xg_massa_Terreno(img) >= 0) Then 'Forze Ribaltanti
                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_Terreno(img) * (1 + RIB_k_sism_V) * Xg_massa_Terreno(img) * FzAppoggio
                            End If

                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Massa_Terreno(img) * RIB_k_sism_H * Yg_Massa_Terreno(img) * FzAppoggio

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_Terreno(img) * (1 + RIB_k_sism_V) * FzAppoggio
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Massa_Terreno(img) * RIB_k_sism_H * FzAppoggio
                        Next
                    End If

                    ' Massa_TerrenoA areas with (1 + RIB_k_sism_V).
                    If Numstrati_Ant > 0 Then
                        'Considero terreno sulla fondaz e massa sulla mensola quali Cg trasl e Vert
                        If (Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione) And Num_Aree_TerrenoA > 0 Then
                            For img = 1 To Num_Aree_TerrenoA
                                FzAppoggio = CSI2(1)
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) < 0) Then 'Forze Ribaltanti
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Massa_TerrenoA(img) * (1 + RIB_k_sism_V) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                If (Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) >= 0) Then 'Forze Ribaltanti
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Massa_TerrenoA(img) * (1 + RIB_k_sism_V) * Xg_massa_TerrenoA(img) * FzAppoggio
                                End If
                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Massa_TerrenoA(img) * RIB_k_sism_H * Yg_Massa_TerrenoA(img) * FzAppoggio

                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Massa_TerrenoA(img) * (1 + RIB_k_sism_V) * FzAppoggio
                                RISULTANTE_H(Type) = RISULTANTE_H(Type) + Massa_TerrenoA(img) * RIB_k_sism_H * FzAppoggio
                            Next
                        End If
                    End If
                    'CONSIDERO SOVRACCARICO
                    If Sovra <> 0 Then
                        ' The Sovra span is recomputed as in every Case.
                        x_min_sovra = Xt_tot + x1_Sovra
                        x_max_sovra = Xt_tot + x2_Sovra
                        If x_min_sovra < x2_Segm(N_Segmenti) Then
                            If x_max_sovra < x2_Segm(N_Segmenti) Then
                            Else
                                x_max_sovra = x2_Segm(N_Segmenti)
                            End If

                            larg_Sovra = x_max_sovra - x_min_sovra
                            x_baric_sovra = (x_max_sovra + x_min_sovra) / 2
                            y_baric_sovra = Ht_tot + (x_baric_sovra - Xt_tot) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)

                            Q_sovra = larg_Sovra * Sovra

                            ' The default CSI2(3) applies to an unmatched Tipo_Sovra.
                            FzAppoggio = CSI2(3)
                            'Ribaltante
                            If Q_sovra * x_baric_sovra < 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = Csi2_Sovra
                                If Q_sovra >= 0 Then
                                    ' (1 + RIB_k_sism_V) applies to a non-negative load.
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * (1 + RIB_k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                                If Q_sovra < 0 Then
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_sovra * (1 - RIB_k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                            End If
                            'Stabilizzante
                            If Q_sovra * x_baric_sovra >= 0 Then
                                If Tipo_Sovra = Tipo_Forza(1) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(2) Then FzAppoggio = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_Sovra = Tipo_Forza(4) Then FzAppoggio = Csi2_Sovra
                                If Q_sovra >= 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * (1 + RIB_k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                                If Q_sovra < 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_sovra * (1 - RIB_k_sism_V) * x_baric_sovra * FzAppoggio
                                End If
                            End If
                            'In Sisma Verticale Stabilizzante=Destabilizzante
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Math.Abs(Q_sovra) * RIB_k_sism_H * y_baric_sovra * FzAppoggio

                            If Q_sovra >= 0 Then
                                ' Example: Q_sovra 50 with RIB_k_sism_V 0.1 and factor 0.5 adds
                                ' 27.5.
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * (1 + RIB_k_sism_V) * FzAppoggio
                            End If
                            If Q_sovra < 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_sovra * (1 - RIB_k_sism_V) * FzAppoggio
                            End If
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Math.Abs(Q_sovra) * RIB_k_sism_H * FzAppoggio


                        End If
                    End If

                    'CONSIDERO Q_Valle
                    If QValle <> 0 Then
                        ' QValle with the RIB_ multipliers. Its exit label is uscita9.
                        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
                            x_Min_Qvalle = XmaxPassiva
                            x_Max_Qvalle = X_Intersect
                            Larg_Qvalle = x_Max_Qvalle - x_Min_Qvalle
                            'Se larghezza strato è minore di Tolleranza esci
                            If Larg_Qvalle < Tolleranza Then
                                GoTo uscita9
                            End If

                            Q_QValle_sing = Larg_Qvalle * QValle

                            x_baric_Qvalle = (x_Max_Qvalle + x_Min_Qvalle) / 2
                            y_baric_Qvalle = Y_Intersect + (X_Intersect - x_baric_Qvalle) * Math.Tan(Alpha_Strato_Ant(Numstrati_Ant) * Math.PI / 180)

                            FzAppoggio = CSI2(3)
                            'Ribaltante
                            If Q_QValle_sing * x_baric_Qvalle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = Csi2_QValle
                                If Q_QValle_sing >= 0 Then
                                    ' (1 + RIB_k_sism_V) applies to a non-negative Q_QValle_sing.
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * (1 + RIB_k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                                If Q_QValle_sing < 0 Then
                                    MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Q_QValle_sing * (1 - RIB_k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                            End If
                            'Stabilizzante
                            If Q_QValle_sing * x_baric_Qvalle >= 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then FzAppoggio = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_QValle = Tipo_Forza(4) Then FzAppoggio = Csi2_QValle
                                If Q_QValle_sing >= 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * (1 + RIB_k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                                If Q_QValle_sing < 0 Then
                                    MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Q_QValle_sing * (1 - RIB_k_sism_V) * x_baric_Qvalle * FzAppoggio
                                End If
                            End If
                            'In Sisma Verticale Stabilizzante=Destabilizzante
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Math.Abs(Q_QValle_sing) * RIB_k_sism_H * y_baric_Qvalle * FzAppoggio

                            If Q_QValle_sing >= 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * (1 + RIB_k_sism_V) * FzAppoggio
                            End If
                            If Q_QValle_sing < 0 Then
                                RISULTANTE_V(Type) = RISULTANTE_V(Type) + Q_QValle_sing * (1 - RIB_k_sism_V) * FzAppoggio
                            End If
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + Math.Abs(Q_QValle_sing) * RIB_k_sism_H * FzAppoggio

                        End If
                    End If
' Target of the Case 9 Tolleranza jump.
uscita9:

                    'Spinta delle terre
                    For Indice_Segm = 1 To N_Segmenti
                        ' Reads the RIB_S_Sism_ rows at index 9.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) + RIB_S_Sism_Fx(Type, Indice_Segm)
                        RISULTANTE_V(Type) = RISULTANTE_V(Type) + RIB_S_Sism_Fy(Type, Indice_Segm)

                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + RIB_S_Sism_Fx(Type, Indice_Segm) * RIB_S_Sism_Py(Type, Indice_Segm)
                        MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - RIB_S_Sism_Fy(Type, Indice_Segm) * RIB_S_Sism_Px(Type, Indice_Segm)
                    Next

                    '*****************************************************************
                    If Numstrati_Ant > 0 Then
                        If Spinte_ko = 1 Then
                            If (Considera_Resistenza_Passiva = True) Then
                                'Spinta passiva del terreno
                                If (Considera_Terreno_Anteriore = True) Then
                                    If (Nro_SegmA > 0) Then
                                        For Indice_Segm = 1 To Nro_SegmA
                                            ' With the foundation flag off, segments at or above
                                            ' YmaxPassiva - Tolleranza are skipped to End_for9.
                                            If Considera_Terreno_Su_Fondazione = False Then
                                                'Se considera_Terreno_su_fondazione=0 non considera la resist. passiva
                                                'al disotto di unaquota inferiore alla YmaxPassivaWithTincrR=Ymax-Tincr_Res_Pass_Rid
                                                If (y1_SegmA(Indice_Segm) >= YmaxPassiva - Tolleranza) Then
                                                    GoTo End_for9
                                                End If
                                            End If

                                            ' Passive terms from the RIB_SV_Sism_ rows for Type 9.
                                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - RIB_SV_Sism_Fx(Type, Indice_Segm)
                                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + RIB_SV_Sism_Fy(Type, Indice_Segm)

                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + RIB_SV_Sism_Fx(Type, Indice_Segm) * RIB_SV_Sism_Py(Type, Indice_Segm)
                                            MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + RIB_SV_Sism_Fy(Type, Indice_Segm) * RIB_SV_Sism_Px(Type, Indice_Segm)
End_for9:
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    End If
                    '*****************************************************************
                    '*****************************************************************
                    If Hw > 0 Then
                        '*******************************************
                        'MODIFICATO 29/01/1998
                        'PER TENER CONTO  DELLA PRESENZA DEL SISMA
                        'NELLE SPINTE IDROSTATICHE
                        'NELLE COMBINAZIONI CON SISMA TALI SPINTE
                        '                                                                          ' VANNO PRESE PER UN VALORE COSTANTE
                        '*******************************************
                        For Indice_Segm = 1 To Nro_Segmenti_SottoFalda
                            ' The RIB_SW_ rows for Type 9.
                            RISULTANTE_H(Type) = RISULTANTE_H(Type) + RIB_SW_Fx(Type, Indice_Segm)
                            RISULTANTE_V(Type) = RISULTANTE_V(Type) + RIB_SW_Fy(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + RIB_SW_Fx(Type, Indice_Segm) * RIB_SW_Py(Type, Indice_Segm)
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - RIB_SW_Fy(Type, Indice_Segm) * RIB_SW_Px(Type, Indice_Segm)
                        Next
                    End If
                    '*****************************************************************
                    '*****************************************************************


                    'Si è esaminato il caso SLU Turkstra
                    If HwA > 0 Then
                        ' RIB_SWV_ values for Type 9.
                        RISULTANTE_H(Type) = RISULTANTE_H(Type) - RIB_SWV_Fx(Type)
                        MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + RIB_SWV_Fx(Type) * RIB_SWV_Py(Type)
                    End If
                    '****************************************************************
                    'SOTTOSPINTA AL DIAGRAMMA DI POSSIBILI MANPANI
                    'ANTROPICI (W1+W2)
                    If Considera_Sottospinta = 1 Then
                        If Hw > 0 Or HwA > 0 Then
                            Dim SigV_W1_2_valle As Single
                            Dim SigV_W1_2_monte As Single
                            Dim x_valle, x_monte As Single
                            Dim Sist_W1_2 As Single
                            Dim y_Sist_W1_2 As Single
                            Dim my_W1_2 As Single

                            x_valle = X(1, 1)
                            x_monte = X(1, 2)

                            'Componenti Verticali da W1
                            If HwA > 0 Then SigV_W1_2_valle = RIB_SigV_W1_Stat(Type) Else SigV_W1_2_valle = 0
                            ' The ordinates are RIB_Sig_W1_Stat and RIB_SigV_W1_Stat at row 9.
                            If Hw > 0 Then SigV_W1_2_monte = RIB_Sig_W1_Stat(Type, 1) Else SigV_W1_2_monte = 0

                            'Area Diagramma
                            Sist_W1_2 = 0.5 * (SigV_W1_2_valle + SigV_W1_2_monte) * (x_monte - x_valle)
                            'Momento dVis rispetto al Zsc=Calcolare Zsc  e lo specifica delle coord. del punto rispetto a quale si calcolano i momenti
                            my_W1_2 = 0.5 * SigV_W1_2_valle * (x_monte - x_valle) ^ 2
                            my_W1_2 = my_W1_2 + 0.5 * (SigV_W1_2_monte - SigV_W1_2_valle) * (x_monte - x_valle) * 2 / 3 * (x_monte - x_valle)
                            'Baricentro
                            y_Sist_W1_2 = my_W1_2 / Sist_W1_2

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - Sist_W1_2
                            MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + Sist_W1_2 * y_Sist_W1_2

                        End If

                    End If
                    '*****************************************************************
                    '*****************************************************************


                    If Num_FX > 0 Then
                        For img = 1 To (Num_FX)
                            ' FX with Csi2_FX(img), and the default CSI2(3).
                            FzAppoggio = CSI2(3)

                            If (FX(img) * y_FX(img) < 0) Or (FX(img) * y_FX(img) = 0 And FX(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FX(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - FX(img) * y_FX(img) * FzAppoggio
                            End If
                            If (FX(img) * y_FX(img) > 0 Or FX(img) * y_FX(img) = 0 And FX(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FX(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FX(img)
                                If Tipo_FX(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_FX(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FX(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + FX(img) * y_FX(img) * FzAppoggio
                            End If

                            RISULTANTE_H(Type) = RISULTANTE_H(Type) - FX(img) * FzAppoggio
                        Next
                    End If

                    If Num_FY > 0 Then
                        For img = 1 To Num_FY
                            ' FY with Csi2_FY(img), and the default CSI2(3).
                            FzAppoggio = CSI2(3)
                            If (FY(img) * x_FY(img) > 0 Or FY(img) * x_FY(img) = 0 And FY(img) < 0) Then 'Forze Ribaltanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FY(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) + FY(img) * x_FY(img) * FzAppoggio
                            End If
                            If (FY(img) * x_FY(img) < 0 Or FY(img) * x_FY(img) = 0 And FY(img) > 0) Then 'Forze Stabilizzanti
                                If Tipo_FY(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_FY(img)
                                If Tipo_FY(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_FY(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_FY(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) - FY(img) * x_FY(img) * FzAppoggio
                            End If

                            RISULTANTE_V(Type) = RISULTANTE_V(Type) - FY(img) * FzAppoggio
                        Next
                    End If

                    '**************************************************
                    'CENTRI DI SPINTA
                    'CENTRI DI SPINTA
                    If Num_Ce > 0 Then
                        For img = 1 To Num_Ce
                            ' Ce with Csi2_Ce(img), and the default CSI2(3).
                            FzAppoggio = CSI2(3)
                            If Ce(img) <= 0 Then 'Forze Ribaltanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_Ce(img)

                                MOM_Ribaltante(Type) = MOM_Ribaltante(Type) - Ce(img) * FzAppoggio
                            End If
                            If Ce(img) > 0 Then 'Forze Stabilizzanti
                                If Tipo_Ce(img) = Tipo_Forza(1) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(2) Then FzAppoggio = Csi2_Ce(img)
                                If Tipo_Ce(img) = Tipo_Forza(3) Then FzAppoggio = 0
                                If Tipo_Ce(img) = Tipo_Forza(4) Then FzAppoggio = Csi2_Ce(img)

                                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) + Ce(img) * FzAppoggio
                            End If
                        Next
                    End If

                    '******************************************************
            End Select
            'FS RIB

            If MOM_Ribaltante(Type) < 0 Then
                ' A negative MOM_Ribaltante is moved into MOM_Stabilizzante as a positive amount
                ' and then zeroed. MOM_Ribaltante therefore leaves this Sub never negative, while
                ' the difference Stabilizzante minus Ribaltante is unchanged. Example: Ribaltante
                ' -15 and Stabilizzante 100 become 0 and 115, and 100 - (-15) = 115 - 0.
                MOM_Stabilizzante(Type) = MOM_Stabilizzante(Type) - MOM_Ribaltante(Type)
                ' Zeroing must follow the transfer. Swapping the two lines would add nothing to
                ' MOM_Stabilizzante and lose the amount.
                MOM_Ribaltante(Type) = 0
            End If

            '******************************************************
            'Centro di PRESSIONE
            '******************************************************
            X_Risultante(Type) = (MOM_Stabilizzante(Type) - MOM_Ribaltante(Type)) / RISULTANTE_V(Type)
            ' The line above sets X_Risultante to the net moment divided by the vertical total.
            ' Example: Stabilizzante 300, Ribaltante 100 and RISULTANTE_V 80 give 2.5, in the
            ' units of the lever arms. The clamp does not change this value because it keeps the
            ' difference. Y_Risultante is always 0.
            Y_Risultante(Type) = 0

            'Modulo
            Risultante(Type) = RISULTANTE_V(Type) * RISULTANTE_V(Type) + RISULTANTE_H(Type) * RISULTANTE_H(Type)
            ' The modulus combines the two force totals. Example: RISULTANTE_V 80 and RISULTANTE_H
            ' 60 give sqrt(6400 + 3600) = 100. The line above stores the sum of squares in
            ' Risultante, and this line replaces it with its square root.
            Risultante(Type) = Math.Sqrt(Risultante(Type))

        Next

    End Sub


End Module
