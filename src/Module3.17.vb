' Computes the bending moment, normal force and shear at a series of vertical cuts through the
' rear foundation strip for load combinations 1 to N_Comb, storing them in MOM_Sez_Post,
' NRM_Sez_Post and TGL_Sez_Post by cut and combination. Cut abscissas come from 0.1 steps plus
' profile nodes, layer left ends and micropile positions. They are sorted from the outer end
' inward and given bottom and top heights from ground profile 1. Cut 0 takes only earth thrust and
' water on its face. Inner cuts add slice weight, soil above, surcharge, thrust and water, and
' where they apply, micropile or base reaction and uplift.
Imports System.Math
Partial Module Module3
    ''' <summary>
    ''' Reads only module-level state and writes its results back there. The thrust tables,
    ''' combination factors and reaction arrays must be filled for combinations 1 to N_Comb before
    ''' the call. Combinations 1 to 3 use static data and factors, 4 to 7 use seismic data with
    ''' k_sism_H and k_sism_V, and 8 and 9 use the RIB seismic data and coefficients.
    ''' </summary>
    Public Sub Calcola_MNT_Fondazione_Posteriore()

        Dim i As Integer, k As Integer, j As Integer
        ' Z1 to Z9 are scratch values for the hydrostatic diagram: the depths below Hw at the two
        ' cut ends, the pressures there, the rectangular and triangular parts, their sum and their
        ' moments.
        Dim Z1 As Single
        Dim Z2 As Single
        Dim Z3 As Single
        Dim Z4 As Single
        Dim Z5 As Single
        Dim Z6 As Single
        Dim Z7 As Single
        Dim Z8 As Single
        Dim Z9 As Single
        Dim X_Ciabatta As Single
        Dim Y_Ciabatta As Single
        Dim X_Cord_Testa_E_H As Integer
        Dim X_Troncato As Single
        ' Holds the x of the last node of the rising head run until the sort. The sort then reuses
        ' it as a swap temporary, and the interpolation reuses it as the x of the cut being
        ' processed.
        Dim X_centroTerreno As Single
        Dim Ingresso As Boolean
        Dim Area_Segm_Trapez As Single
        Dim F_Parziale As Single
        Dim Y_min As Single
        Dim Y_max As Single
        Dim Sigma1 As Single
        Dim Sigma2 As Single
        Dim I_ciabatta As Integer
        Dim TAU1 As Single
        ' DeltaS changes meaning from block to block: the stress at the cut bottom for cut 0, the
        ' surcharge strip width, and the eccentricity of the base resultant.
        Dim DeltaS As Single
        Dim dx_min As Single
        Dim Peso_Parziale As Single
        Dim Xg_Parziale As Single
        Dim Yg_Parziale As Single
        Dim Area_Parziale As Single
        Dim Peso_Terreno As Single
        Dim Y_esterno As Single
        Dim YY As Single
        Dim X1 As Single
        Dim x2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim Sigma_S_ris1 As Single
        Dim Sigma_S_ris2 As Single
        Dim F_t As Single
        Dim F_x As Single
        Dim F_y As Single
        Dim P_x As Single
        Dim P_y As Single
        Dim F_x_1 As Single
        Dim F_y_1 As Single
        Dim P_x_1 As Single
        Dim F_x_M As Single
        Dim F_y_M As Single
        Dim F_x_V As Single
        Dim F_y_V As Single
        Dim P_x_V As Single
        Dim dx As Single
        Dim MOM As Single
        Dim F_Acqua As Single
        Dim Sigma1_Acqua As Single
        Dim Sigma2_Acqua As Single
        Dim FIs As Single
        Dim FIs1 As Single
        Dim FIs2 As Single
        ' Partial factor of the current combination, applied to water pressure and to weights.
        Dim DeltaS1 As Single
        Dim FiT As Single
        Dim FIx As Single
        Dim ind As Integer
        Dim kk As Integer
        Dim index As Integer
        Dim index_2 As Integer
        Dim Coord_X_Micro As Single
        Dim Spessore_Cordolo As Single
        Dim Sigma_Sic_Parziale As Single
        Dim F_Sott_1 As Single
        Dim P_Sott_1 As Single
        Dim F_Sott_2 As Single
        Dim P_Sott_2 As Single

        'A*** CONFIGURAZIONE DEL MURO ***A

        '   CALCOLO DELLA CURVA X_Sez_Post DI SUDDIVISIONE IN SEZIONI TRASVERSALI

        'A TESTA
        X_Cord_Testa_E_H = 2
        ' The head scan starts at node 2, and node 1 is not part of the rising run.
        X_centroTerreno = X(1, 2)
        ' Walks forward while each node lies more than Tolleranza to the right of the previous
        ' one, and the first node that does not stops the scan. Example: x values 0, 1.2, 2.5, 2.5
        ' for nodes 2 to 5 leave X_Cord_Testa_E_H = 4 and X_centroTerreno = 2.5.
        For j = 3 To Numnp(1) Step 1
            If X(1, j) > X_centroTerreno + Tolleranza Then
                X_Cord_Testa_E_H = j
                X_centroTerreno = X(1, j)
            Else
                Exit For
            End If
        Next j

        '   COORDINATA X POST DELL'ELEVAZIONE
        X_Troncato = S_Dente + i_Elev * H_elev + S_Testa + i_Post * H_elev
        If Tipologia = 4 Or Tipologia = 6 Then X_Troncato = X_Troncato + S_Gradone
        dx_min = 0.1
        ' Number of whole 0.1 steps between the two ends, with dx the leftover length. Example: a
        ' length of 2.35 is 23.5 steps, so N_Sezioni_Post = 23 and dx = 0.05.
        N_Sezioni_Post = Int((X_centroTerreno - X_Troncato) / dx_min)
        dx = Abs((X_centroTerreno - X_Troncato) / dx_min - N_Sezioni_Post) * dx_min
        ' A leftover longer than Tolleranza adds one more, shorter interval, so the 2.35 example
        ' ends with 24 intervals. A length that is a whole number of steps keeps its count.
        If dx <= Tolleranza Then
        Else : N_Sezioni_Post = N_Sezioni_Post + 1
        End If
        ' Cut 0 is the outer end, and x falls by 0.1 per index. The last entry is then forced to
        ' X_Troncato so that the final interval absorbs the leftover (0.05 in the example) instead
        ' of passing the inner end.
        For i = 0 To N_Sezioni_Post Step 1
            X_Sez_Post(i) = X_centroTerreno - i * dx_min
        Next i
        X_Sez_Post(N_Sezioni_Post) = X_Troncato
        '   TENGO CONTO ULTERIORE PUNTO IN TESTA MURO
        For j = 2 To X_Cord_Testa_E_H Step 1
            ' A node is appended only if no existing cut lies within Tolleranza of it. Appended
            ' entries break the descending order, and the sort below restores it.
            Ingresso = True
            X_Ciabatta = X(1, j)
            For k = 0 To N_Sezioni_Post Step 1
                If Abs(X_Sez_Post(k) - X_Ciabatta) <= Tolleranza Then
                    Ingresso = False
                    Exit For
                End If
            Next k
            If Ingresso = True Then
                N_Sezioni_Post = N_Sezioni_Post + 1
                X_Sez_Post(N_Sezioni_Post) = X_Ciabatta
            End If
        Next

        '   TENGO CONTO ALTRI PUNTI NELLA MUNGINA FINO AL PIEDE MURO
        For j = X_Cord_Testa_E_H + 1 To Numnp(1) Step 1
            Ingresso = True
            X_Ciabatta = X(1, j)
            If X_Ciabatta <= X_Troncato + Tolleranza Then
                Exit For
            End If

            For k = 0 To N_Sezioni_Post Step 1
                If Abs(X_Sez_Post(k) - X_Ciabatta) <= Tolleranza Then
                    Ingresso = False
                    Exit For
                End If
            Next k
            If Ingresso = True Then
                N_Sezioni_Post = N_Sezioni_Post + 1
                X_Sez_Post(N_Sezioni_Post) = X_Ciabatta
            End If
        Next j
        '   TENGO CONTO ALTRI PUNTI NEGLI ESTREMI SINISTRI DEI VARI STRATI
        For j = 1 To Numstrati Step 1
            Ingresso = True
            X_Ciabatta = Estremo_SX_Strato(j).X
            Y_Ciabatta = Estremo_SX_Strato(j).Y
            If X_Ciabatta <= (X_Troncato + Tolleranza) Then
                Exit For
            End If
            If X_Ciabatta > X_centroTerreno Then
                Exit For
            End If
            For k = 0 To N_Sezioni_Post Step 1
                If Abs(X_Sez_Post(k) - X_Ciabatta) <= Tolleranza Then
                    Ingresso = False
                    Exit For
                End If
            Next k
            If Ingresso = True Then
                N_Sezioni_Post = N_Sezioni_Post + 1
                X_Sez_Post(N_Sezioni_Post) = X_Ciabatta
            End If
        Next j
        '   TENGO CONTO DELLE POSIZIONI DEL MICROPALO
        If i_micro = 1 Then
            If xv_Micro > X_Troncato And xv_Micro < X_centroTerreno Then
                N_Sezioni_Post = N_Sezioni_Post + 1
                X_Sez_Post(N_Sezioni_Post) = xv_Micro
            End If
            If xm_Micro > X_Troncato And xm_Micro < X_centroTerreno Then
                N_Sezioni_Post = N_Sezioni_Post + 1
                X_Sez_Post(N_Sezioni_Post) = xm_Micro
            End If
        End If

        ' Ordino in senso decrescente X_Sez_Post
        For i = 0 To N_Sezioni_Post - 1 Step 1
            For j = i + 1 To N_Sezioni_Post Step 1
                If X_Sez_Post(j) > X_Sez_Post(i) Then
                    X_centroTerreno = X_Sez_Post(j)
                    Y_esterno = Y1_Sez_Post(j)
                    YY = Y2_Sez_Post(j)
                    X_Sez_Post(j) = X_Sez_Post(i)
                    Y1_Sez_Post(j) = Y1_Sez_Post(i)
                    Y2_Sez_Post(j) = Y2_Sez_Post(i)
                    X_Sez_Post(i) = X_centroTerreno
                    Y1_Sez_Post(i) = Y_esterno
                    Y2_Sez_Post(i) = YY
                End If
            Next j
        Next i
        '*********************************************************************************
        '   AFFINAMENTO DELLA CONFIGURAZIONE PER AVERE LE COORDINATE Y1_Sez_Post
        '                                                         E Y2_Sez_Post
        '*******************************************************************
        'Compilo i vettori Y1_Sez_Post e  Y2_Sez_Post
        For k = 0 To N_Sezioni_Post Step 1
            X_centroTerreno = X_Sez_Post(k)
            For i = 1 To X_Cord_Testa_E_H - 1 Step 1
                X1 = X(1, i)
                Y_esterno = Y(1, i)
                x2 = X(1, i + 1)
                YY = Y(1, i + 1)
                ' Linear interpolation, and the first bracketing segment wins. Example: nodes (0,
                ' 0) and (2, 1) give y = 0.25 at x = 0.5.
                If X_centroTerreno >= X1 - Tolleranza And X_centroTerreno <= x2 + Tolleranza Then
                    Y1_Sez_Post(k) = Y_esterno + (YY - Y_esterno) / (x2 - X1) * (X_centroTerreno - X1)
                    Exit For
                End If
            Next i
            For i = X_Cord_Testa_E_H To Numnp(1) - 1 Step 1
                X1 = X(1, i)
                Y_esterno = Y(1, i)
                x2 = X(1, i + 1)
                YY = Y(1, i + 1)
                ' Vertical segments and segments running to the right are skipped, so only parts
                ' of the profile that run back leftwards supply the upper height.
                If x2 <> X1 Then
                    If x2 > X1 Then
                    Else
                        If X_centroTerreno >= x2 - Tolleranza And X_centroTerreno <= X1 + Tolleranza Then
                            Y2_Sez_Post(k) = Y_esterno + (YY - Y_esterno) / (x2 - X1) * (X_centroTerreno - X1)
                            Exit For
                        End If
                    End If
                End If
            Next i
        Next k


        '************************************************************************************
        '   Calcolo le spinte attive , passive, e la spinta in sicurezza assegnando la stessa larghezza a tutte le sezioni

        Y_min = Y1_Sez_Post(0)
        Y_max = Y2_Sez_Post(0)
        YY = (Y1_Sez_Post(0) + Y2_Sez_Post(0)) / 2
        '*****
        For I_ciabatta = 1 To N_Comb Step 1
            MOM_Sez_Post(0, I_ciabatta) = 0
            NRM_Sez_Post(0, I_ciabatta) = 0
            TGL_Sez_Post(0, I_ciabatta) = 0
            ' A cut whose height is within Tolleranza of zero gets no thrust, but the water block
            ' below still runs.
            If Abs(Y1_Sez_Post(0) - Y2_Sez_Post(0)) > Tolleranza Then
                For j = 1 To N_Segmenti Step 1
                    F_x_M = 0
                    F_y_M = 0
                    MOM = 0
                    Y1 = y1_Segm(j)
                    Y2 = y2_Segm(j)
                    ' Selects the segment data by combination: 1 to 3 static, 4 to 7 seismic, and
                    ' 8 and 9 the RIB tables only when Spinte_ko is 0. When no block matches, the
                    ' values left from the previous segment or combination are used.
                    If I_ciabatta <= 3 Then
                        Sigma_S_ris1 = Sigma_Stat_ris1(I_ciabatta, j)
                        Sigma_S_ris2 = Sigma_Stat_ris2(I_ciabatta, j)
                        F_t = S_Stat_FT(I_ciabatta, j)
                        F_x = S_Stat_FX(I_ciabatta, j)
                        F_y = S_Stat_FY(I_ciabatta, j)
                        ' P_x is set to the cut's own x, so at cut 0 the vertical component has
                        ' zero lever arm and only the horizontal component makes moment, through
                        ' P_y - YY.
                        P_x = X_Sez_Post(0)
                        P_y = S_Stat_Py(I_ciabatta, j)
                    End If
                    If I_ciabatta >= 4 And I_ciabatta <= 7 Then
                        Sigma_S_ris1 = Sigma_Sism_ris1(I_ciabatta, j)
                        Sigma_S_ris2 = Sigma_Sism_ris2(I_ciabatta, j)
                        F_t = S_Sism_FT(I_ciabatta, j)
                        F_x = S_Sism_FX(I_ciabatta, j)
                        F_y = S_Sism_FY(I_ciabatta, j)
                        P_x = X_Sez_Post(0)
                        P_y = S_Sism_Py(I_ciabatta, j)
                    End If
                    If I_ciabatta >= 8 And I_ciabatta <= 9 And Spinte_ko = 0 Then
                        Sigma_S_ris1 = RIB_Sigma_Sism_ris1(I_ciabatta, j)
                        Sigma_S_ris2 = RIB_Sigma_Sism_ris2(I_ciabatta, j)
                        F_t = RIB_S_Sism_FT(I_ciabatta, j)
                        F_x = RIB_S_Sism_FX(I_ciabatta, j)
                        F_y = RIB_S_Sism_FY(I_ciabatta, j)
                        P_x = X_Sez_Post(0)
                        P_y = RIB_S_Sism_Py(I_ciabatta, j)
                    End If
                    '   CALCOLO LE SPINTE IN SICUREZZA
                    If Y2 <= Y1_Sez_Post(0) + Tolleranza Then

                    Else
                        If Y1 >= Y2_Sez_Post(0) - Tolleranza Then

                        Else

                            ' The segment lies within the cut, so its whole resultant and
                            ' application height are used. Horizontal components go to NRM as
                            ' forces normal to the vertical cut, and vertical components go to
                            ' TGL.
                            If Y1 >= Y1_Sez_Post(0) - Tolleranza And Y2 <= Y2_Sez_Post(0) + Tolleranza Then
                                ' Totalmente all'interno del paramento esterno
                                F_x_M = F_x
                                F_y_M = F_y
                                MOM = F_y_M * (P_x - X_Sez_Post(0)) - F_x_M * (P_y - YY)
                                TGL_Sez_Post(0, I_ciabatta) = TGL_Sez_Post(0, I_ciabatta) + F_y_M
                                NRM_Sez_Post(0, I_ciabatta) = NRM_Sez_Post(0, I_ciabatta) + F_x_M
                                MOM_Sez_Post(0, I_ciabatta) = MOM_Sez_Post(0, I_ciabatta) + MOM
                            Else
                                ' The segment spans the whole cut. Stress varies linearly from
                                ' Sigma_S_ris1 at the segment bottom Y1 to Sigma_S_ris2 at its top
                                ' Y2. TAU1 is its value at the cut top and DeltaS at the cut
                                ' bottom, and the clipped force is their mean times the cut
                                ' height.
                                If Y1 < Y1_Sez_Post(0) - Tolleranza And Y2 > Y2_Sez_Post(0) + Tolleranza Then
                                    TAU1 = Sigma_S_ris2 + (Sigma_S_ris1 - Sigma_S_ris2) / (Y2 - Y1) * (Y2 - Y2_Sez_Post(0))
                                    DeltaS = Sigma_S_ris2 + (Sigma_S_ris1 - Sigma_S_ris2) / (Y2 - Y1) * (Y2 - Y1_Sez_Post(0))
                                    F_x_M = (TAU1 + DeltaS) / 2 * (Y2_Sez_Post(0) - Y1_Sez_Post(0))
                                    ' P_y is the centroid of the clipped trapezoid measured from
                                    ' its lower end: the rectangle TAU1 acts at h/2 and the
                                    ' triangle DeltaS - TAU1 at h/3. Example: TAU1 = 10, DeltaS =
                                    ' 20 and h = 2 give a force of 30 and P_y = (20 + 6.67) / 30 =
                                    ' 0.89.
                                    P_y = TAU1 * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) / 2
                                    P_y = P_y + (DeltaS - TAU1) * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) / 2 * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) / 3
                                    P_y = P_y / (TAU1 * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) + (DeltaS - TAU1) * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) / 2)
                                    ' The clipped magnitude is split into vertical and horizontal
                                    ' parts using the direction of the full segment resultant,
                                    ' F_y/F_t and F_x/F_t.
                                    F_y_M = F_x_M * (F_y / F_t)
                                    F_x_M = F_x_M * (F_x / F_t)
                                    MOM = F_y_M * (P_x - X_Sez_Post(0)) - F_x_M * (P_y - YY)
                                    TGL_Sez_Post(0, I_ciabatta) = TGL_Sez_Post(0, I_ciabatta) + F_y_M
                                    NRM_Sez_Post(0, I_ciabatta) = NRM_Sez_Post(0, I_ciabatta) + F_x_M
                                    MOM_Sez_Post(0, I_ciabatta) = MOM_Sez_Post(0, I_ciabatta) + MOM
                                Else
                                    ' The segment overlaps only the lower end of the cut. The part
                                    ' from the cut bottom up to Y2 is kept, with TAU1 the
                                    ' segment's top stress and DeltaS the stress at the cut
                                    ' bottom.
                                    If Y1 < Y1_Sez_Post(0) - Tolleranza And Y2 < Y2_Sez_Post(0) - Tolleranza Then
                                        TAU1 = Sigma_S_ris2
                                        DeltaS = Sigma_S_ris2 + (Sigma_S_ris1 - Sigma_S_ris2) / (Y2 - Y1) * (Y2 - Y1_Sez_Post(0))
                                        Area_Segm_Trapez = (DeltaS + TAU1) / 2 * (Y2 - Y1_Sez_Post(0))
                                        P_y = TAU1 * (Y2 - Y1_Sez_Post(0)) * (Y2 - Y1_Sez_Post(0)) / 2
                                        P_y = P_y + (DeltaS - TAU1) * (Y2 - Y1_Sez_Post(0)) / 2 * (Y2 - Y1_Sez_Post(0)) / 3
                                        P_y = P_y / (TAU1 * (Y2 - Y1_Sez_Post(0)) + (DeltaS - TAU1) * (Y2 - Y1_Sez_Post(0)) / 2)
                                        F_Parziale = Area_Segm_Trapez * (F_y / F_t)
                                        Area_Segm_Trapez = Area_Segm_Trapez * (F_x / F_t)
                                        F_y_M = F_y_M + F_Parziale
                                        F_x_M = F_x_M + Area_Segm_Trapez
                                        MOM = F_y_M * (P_x - X_Sez_Post(0)) - F_x_M * (P_y - YY)
                                        TGL_Sez_Post(0, I_ciabatta) = TGL_Sez_Post(0, I_ciabatta) + F_y_M
                                        NRM_Sez_Post(0, I_ciabatta) = NRM_Sez_Post(0, I_ciabatta) + F_x_M
                                        MOM_Sez_Post(0, I_ciabatta) = MOM_Sez_Post(0, I_ciabatta) + MOM
                                    Else
                                        ' The segment overlaps only the upper end. The part from
                                        ' Y1 up to the cut top is kept, with DeltaS the segment's
                                        ' bottom stress and TAU1 the stress at the cut top. End
                                        ' positions within Tolleranza of a boundary that match
                                        ' none of these branches add nothing.
                                        If Y1 > Y1_Sez_Post(0) + Tolleranza And Y2 > Y2_Sez_Post(0) + Tolleranza Then
                                            ' Al di sopra della sezione trasversale
                                            DeltaS = Sigma_S_ris1
                                            TAU1 = Sigma_S_ris2 + (Sigma_S_ris1 - Sigma_S_ris2) / (Y2 - Y1) * (Y2 - Y2_Sez_Post(0))
                                            Area_Segm_Trapez = (DeltaS + TAU1) / 2 * (Y2_Sez_Post(0) - Y1)
                                            P_y = TAU1 * (Y2_Sez_Post(0) - Y1) * (Y2_Sez_Post(0) - Y1) / 2
                                            P_y = P_y + (DeltaS - TAU1) * (Y2_Sez_Post(0) - Y1) / 2 * (Y2_Sez_Post(0) - Y1) / 3
                                            P_y = P_y / (TAU1 * (Y2_Sez_Post(0) - Y1) + (DeltaS - TAU1) * (Y2_Sez_Post(0) - Y1) / 2)
                                            F_Parziale = Area_Segm_Trapez * (F_y / F_t)
                                            Area_Segm_Trapez = Area_Segm_Trapez * (F_x / F_t)
                                            F_y_M = F_y_M + F_Parziale
                                            F_x_M = F_x_M + Area_Segm_Trapez
                                            MOM = F_y_M * (P_x - X_Sez_Post(0)) - F_x_M * (P_y - YY)
                                            TGL_Sez_Post(0, I_ciabatta) = TGL_Sez_Post(0, I_ciabatta) + F_y_M
                                            NRM_Sez_Post(0, I_ciabatta) = NRM_Sez_Post(0, I_ciabatta) + F_x_M
                                            MOM_Sez_Post(0, I_ciabatta) = MOM_Sez_Post(0, I_ciabatta) + MOM
                                        Else
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next j
            End If
            ' Resets the working coordinates to cut 0, with YY, the moment reference, at the cut
            ' mid-height.
            X1 = X_Sez_Post(0)
            Y1 = Y1_Sez_Post(0)
            Y2 = Y2_Sez_Post(0)
            YY = (Y1 + Y2) / 2
            '********************************
            '   CALCOLO EVENTUALI SPINTE IDROSTATICHE SULLA SEZIONE DI INTERESSE
            If Hw > Y1_Sez_Post(0) + Tolleranza Then
                NW_idrost_sez00 = 0
                NW_Idrodin_sez00 = 0
                ' Z1 is the depth below Hw at the cut bottom and Z2 the depth at the cut top. Z2
                ' is clamped at 0 when the water line is below the top, so Z1 - Z2 is the wetted
                ' height.
                Z1 = Hw - Y1_Sez_Post(0)
                Z2 = Hw - Y2_Sez_Post(0)
                If Z2 < 0 Then Z2 = 0
                Z3 = Gw * Z1
                Z4 = Gw * Z2
                'Segmento rettangolare
                Z6 = Z4 * (Z1 - Z2)
                'Segmento triangolare
                Z7 = (Z3 - Z4) * (Z1 - Z2) / 2
                ' Total water force, Gw (Z1² - Z2²) / 2, as rectangle plus triangle. Example: Gw =
                ' 10, Hw = 3 and a cut from 0 to 2 give Z1 = 3, Z2 = 1, pressures 30 and 10,
                ' rectangle 20, triangle 20 and total 40.
                Z5 = Z6 + Z7
                '   CALCOLO IL MOMENTO DEI 2 SEGMENTI DI DIAGRAMMA DI PRESSIONE
                Z8 = Z6 * (Y1_Sez_Post(0) + (Z1 - Z2) / 2 - YY)
                ' Moment about mid-height YY: the rectangle acts at half the wetted height above
                ' the bottom and the triangle at a third. In the example YY = 1, so the arms are 0
                ' and -0.33 and Z8 = -6.67.
                Z8 = Z8 + Z7 * (Y1_Sez_Post(0) + (Z1 - Z2) / 3 - YY)

                ' Water factor of the combination: A1_2, A2_2 or EQU_2 for 1 to 3, and CSI2(2) for
                ' any combination above 3.
                If I_ciabatta = 1 Then DeltaS1 = A1_2
                If I_ciabatta = 2 Then DeltaS1 = A2_2
                If I_ciabatta = 3 Then DeltaS1 = EQU_2
                If I_ciabatta > 3 Then DeltaS1 = CSI2(2)
                Z5 = Z5 * DeltaS1
                Z8 = Z8 * DeltaS1

                '   INSERIMENTO CORREZIONI IN CASO DI SISMA
                If I_ciabatta = 4 Or I_ciabatta = 6 Then
                    ' Vertical seismic adjustment: combinations 4, 6 and 8 scale by 1 minus their
                    ' vertical coefficient, and 5, 7 and 9 by 1 plus it. Force and moment scale
                    ' together, so the application point does not move.
                    Z5 = Z5 * (1 - k_sism_V)
                    Z8 = Z8 * (1 - k_sism_V)
                End If
                If I_ciabatta = 5 Or I_ciabatta = 7 Then
                    Z5 = Z5 * (1 + k_sism_V)
                    Z8 = Z8 * (1 + k_sism_V)
                End If
                If I_ciabatta = 8 Then
                    Z5 = Z5 * (1 - RIB_k_sism_V)
                    Z8 = Z8 * (1 - RIB_k_sism_V)
                End If
                If I_ciabatta = 9 Then
                    Z5 = Z5 * (1 + RIB_k_sism_V)
                    Z8 = Z8 * (1 + RIB_k_sism_V)
                End If

                ' Water pushes normal to the cut, so it goes into NRM. Its moment is subtracted,
                ' which in the example adds 6.67 times the factors.
                NRM_Sez_Post(0, I_ciabatta) = NRM_Sez_Post(0, I_ciabatta) + Z5
                MOM_Sez_Post(0, I_ciabatta) = MOM_Sez_Post(0, I_ciabatta) - Z8
                '   CALCOLO DELL'EFFETTO IDRODINAMICO SECONDO WESTERGAARD

                If Considera_Idrodinamica = 1 Then
                    ' Hydrodynamic pressure 0.875 k Gw sqrt(Hw z) is evaluated at both wetted ends
                    ' and integrated as a trapezoid over the wetted height. It is added to NRM
                    ' only, with no moment term. Combinations 4 to 7 use k_sism_H, and 8 and 9 use
                    ' RIB_k_sism_H.
                    If I_ciabatta >= 4 And I_ciabatta <= 7 Then
                        FiT = (0.875) * k_sism_H * Gw * Sqrt(Hw * Z1)
                        FIx = (0.875) * k_sism_H * Gw * Sqrt(Hw * Z2)
                        ' Example: k = 0.1, Gw = 10, Hw = 3, Z1 = 3 and Z2 = 1 give pressures
                        ' 2.625 and 1.516, so F_Acqua = 2.07 × 2 = 4.14.
                        F_Acqua = (FiT + FIx) / 2 * (Z1 - Z2)
                        F_x_M = F_x_M + F_Acqua
                        NRM_Sez_Post(0, I_ciabatta) = NRM_Sez_Post(0, I_ciabatta) + F_Acqua
                    End If
                    If I_ciabatta >= 8 And I_ciabatta <= 9 Then
                        FiT = (0.875) * RIB_k_sism_H * Gw * Sqrt(Hw * Z1)
                        FIx = (0.875) * RIB_k_sism_H * Gw * Sqrt(Hw * Z2)
                        F_Acqua = (FiT + FIx) / 2 * (Z1 - Z2)
                        F_x_M = F_x_M + F_Acqua
                        NRM_Sez_Post(0, I_ciabatta) = NRM_Sez_Post(0, I_ciabatta) + F_Acqua
                    End If
                End If
                ' These are overwritten for each combination, so after the loop they hold the last
                ' combination's values. F_Acqua is not reset between combinations.
                NW_idrost_sez00 = Z5
                NW_Idrodin_sez00 = F_Acqua

            End If
        Next I_ciabatta

        '************************************************************************************
        '   CICLO ESTERNO SULLE SEZIONI
        For kk = 1 To N_Sezioni_Post Step 1

            '   Calcolo del peso della sezione utilizzando X_Sez_Post(kk-1) e X_Sez_Post(kk)
            Call Calcola_Peso_Fondaz_Posteriore(kk, Area_Parziale, Peso_Parziale, Xg_Parziale, Yg_Parziale)

            '   MEMORIZZO AREA, MASSA e BARICENTRO PESO DEL CONCIO DI FONDAZIONE
            Area_Fond_Post(kk) = Area_Parziale  'AREA
            ' The slice area, weight and centroid from Calcola_Peso_Fondaz_Posteriore are kept per
            ' cut and reused for every combination below.
            Peso_Fond_Post(kk) = Peso_Parziale 'PESO
            Xg_Fond_Post(kk) = Xg_Parziale
            Yg_Fond_Post(kk) = Yg_Parziale

            ' Working arrays for clipping ground profile 1 to the strip between this cut and the
            ' outer end.
            Dim Sx_appoggio_2() As Single
            Dim Sy_appoggio_2() As Single
            Dim Nr_Appoggio As Integer
            Dim Sx_Troncato() As Single
            Dim Sy_Troncato() As Single
            Dim Coord_Y_Max As Single
            Dim condizione As Boolean
            Dim x_inter As Single
            ' Backs up the node count and coordinates of profile 1. The global profile is
            ' overwritten for the soil-area call and must be restored from this copy afterwards.
            Nr_Appoggio = Numnp(1)
            ReDim Sx_appoggio_2(Nr_Appoggio)
            ReDim Sy_appoggio_2(Nr_Appoggio)
            For index = 1 To Numnp(1)
                Sx_appoggio_2(index) = (X(1, index))
                Sy_appoggio_2(index) = (Y(1, index))

            Next

            '   INIZIO SEZIONE CON TRONCAMENTO DEL PROFILO PER IL CALCOLO DEL TERRENO SUL CONCIO
            '****************************************************************************
            'Establishing the x truncation
            x_inter = X_Sez_Post(kk)
            'now truncating the matrix
            '************************************************
            'Essenziale rilevare prima la Y_max
            'poi fare il troncamento. altrimenti non va
            'computato il peso del terreno
            '***************************

            ReDim Sx_Troncato(Numnp(1) * 2)
            ' Room for up to twice the node count, since clipping adds points at x_inter and at
            ' the outer end besides the copied nodes.
            ReDim Sy_Troncato(Numnp(1) * 2)

            ind = 2 'Sx_Troncato(1..2) and Sy_Troncato(1..2) are the nodes in testa
            'so we will fix Sx_Troncato(3) and successing ones
            For index = 1 To 2
                Sx_Troncato(index) = Sx_appoggio_2(index)
                Sy_Troncato(index) = Sy_appoggio_2(index)
            Next

            ' Highest y of the profile, starting from 0, so a profile lying entirely below 0
            ' leaves it at 0. The clipping walk stops at the first node at this height.
            Coord_Y_Max = 0
            For index = 1 To Numnp(1)
                If Sy_appoggio_2(index) >= Coord_Y_Max Then Coord_Y_Max = Sy_appoggio_2(index)
            Next
            condizione = False
            ' Walks segments (index, index + 1) from node 2 up to the first node at the profile
            ' top. Before the crossing, while condizione is False, nodes are kept or clamped to
            ' the outer end X_Sez_Post(0). The segment that drops left past x_inter closes the
            ' strip with a vertical edge at x_inter. After that, points left of x_inter are
            ' projected onto it.
            For index = 2 To Numnp(1) - 1
                If Abs(Sy_appoggio_2(index) - Coord_Y_Max) <= Tolleranza Then Exit For
                index_2 = index + 1
                If Not condizione Then
                    ' First leftward crossing of x_inter. If the node is clearly right of it, the
                    ' crossing point is interpolated, then a point at x_inter with the next node's
                    ' height is added. Example: node (3, 1) to (1, 0) with x_inter = 2 adds (2,
                    ' 0.5) and (2, 0).
                    If Sx_appoggio_2(index) >= x_inter - Tolleranza And Sx_appoggio_2(index_2) < x_inter - Tolleranza Then
                        condizione = True
                        If Sx_appoggio_2(index) > x_inter + Tolleranza Then
                            ind = ind + 1
                            Sx_Troncato(ind) = x_inter
                            Sy_Troncato(ind) = Sy_appoggio_2(index) + (Sy_appoggio_2(index_2) - Sy_appoggio_2(index)) / (Sx_appoggio_2(index_2) - Sx_appoggio_2(index)) * (x_inter - Sx_appoggio_2(index))
                        End If
                        ind = ind + 1
                        Sx_Troncato(ind) = x_inter
                        Sy_Troncato(ind) = Sy_appoggio_2(index_2)
                    Else
                        ' Not yet at x_inter. A next node beyond the outer end is replaced by the
                        ' interpolated point on the outer end plus its own height moved onto that
                        ' end, so nothing right of X_Sez_Post(0) is counted.
                        If Sx_appoggio_2(index_2) > X_Sez_Post(0) + Tolleranza Then
                            ind = ind + 1
                            Sx_Troncato(ind) = X_Sez_Post(0)
                            Sy_Troncato(ind) = Sy_appoggio_2(index) + (Sy_appoggio_2(index_2) - Sy_appoggio_2(index)) / (Sx_appoggio_2(index_2) - Sx_appoggio_2(index)) * (X_Sez_Post(0) - Sx_appoggio_2(index))
                            ind = ind + 1
                            Sx_Troncato(ind) = X_Sez_Post(0)
                            Sy_Troncato(ind) = Sy_appoggio_2(index_2)
                        Else
                            ind = ind + 1
                            Sx_Troncato(ind) = Sx_appoggio_2(index_2)
                            Sy_Troncato(ind) = Sy_appoggio_2(index_2)
                        End If
                    End If
                Else
                    ' After the crossing, a segment that returns rightward across x_inter gets its
                    ' crossing point. If it also passes the outer end, it gets the point there
                    ' plus the next node's height on that end.
                    If Sx_appoggio_2(index) <= x_inter - Tolleranza And Sx_appoggio_2(index_2) > x_inter + Tolleranza Then
                        If Sx_appoggio_2(index_2) > X_Sez_Post(0) + Tolleranza Then
                            ind = ind + 1
                            Sx_Troncato(ind) = x_inter
                            Sy_Troncato(ind) = Sy_appoggio_2(index) + (Sy_appoggio_2(index_2) - Sy_appoggio_2(index)) / (Sx_appoggio_2(index_2) - Sx_appoggio_2(index)) * (x_inter - Sx_appoggio_2(index))
                            ind = ind + 1
                            Sx_Troncato(ind) = X_Sez_Post(0)
                            Sy_Troncato(ind) = Sy_appoggio_2(index) + (Sy_appoggio_2(index_2) - Sy_appoggio_2(index)) / (Sx_appoggio_2(index_2) - Sx_appoggio_2(index)) * (X_Sez_Post(0) - Sx_appoggio_2(index))
                            ind = ind + 1
                            Sx_Troncato(ind) = X_Sez_Post(0)
                            Sy_Troncato(ind) = Sy_appoggio_2(index_2)
                        Else
                            ind = ind + 1
                            Sx_Troncato(ind) = x_inter
                            Sy_Troncato(ind) = Sy_appoggio_2(index) + (Sy_appoggio_2(index_2) - Sy_appoggio_2(index)) / (Sx_appoggio_2(index_2) - Sx_appoggio_2(index)) * (x_inter - Sx_appoggio_2(index))
                            ind = ind + 1
                            Sx_Troncato(ind) = Sx_appoggio_2(index_2)
                            Sy_Troncato(ind) = Sy_appoggio_2(index_2)
                        End If
                    Else

                        ' Nodes left of x_inter are replaced by points on x_inter at the next
                        ' node's height. Nodes right of it are kept or clamped to the outer end as
                        ' before.
                        If Sx_appoggio_2(index) <= x_inter - Tolleranza Then
                            ind = ind + 1
                            Sx_Troncato(ind) = x_inter
                            Sy_Troncato(ind) = Sy_appoggio_2(index_2)
                        End If
                        If Sx_appoggio_2(index) > x_inter + Tolleranza Then
                            If Sx_appoggio_2(index_2) > X_Sez_Post(0) + Tolleranza Then
                                ind = ind + 1
                                Sx_Troncato(ind) = X_Sez_Post(0)
                                Sy_Troncato(ind) = Sy_appoggio_2(index) + (Sy_appoggio_2(index_2) - Sy_appoggio_2(index)) / (Sx_appoggio_2(index_2) - Sx_appoggio_2(index)) * (X_Sez_Post(0) - Sx_appoggio_2(index))
                                ind = ind + 1
                                Sx_Troncato(ind) = X_Sez_Post(0)
                                Sy_Troncato(ind) = Sy_appoggio_2(index_2)
                            Else
                                ind = ind + 1
                                Sx_Troncato(ind) = Sx_appoggio_2(index_2)
                                Sy_Troncato(ind) = Sy_appoggio_2(index_2)
                            End If
                        End If
                    End If
                End If
            Next
            ' Reuses the loop counter. After an Exit For it is the top node, so the nodes after it
            ' are copied unchanged. After a full pass it equals Numnp(1), so nothing is copied.
            For index = index + 1 To Numnp(1)
                ind = ind + 1
                Sx_Troncato(ind) = Sx_appoggio_2(index)
                Sy_Troncato(ind) = Sy_appoggio_2(index)
            Next

            ' The global profile temporarily holds the clipped polygon, and
            ' Calcola_Aree_Terreno_su_Ciabatta reads it from there.
            Numnp(1) = ind
            'conclusa la procedura di troncamento

            For index = 1 To Numnp(1)
                X(1, index) = Sx_Troncato(index)
                Y(1, index) = Sy_Troncato(index)
            Next
            '***************************************************************
            Call Calcola_Aree_Terreno_su_Ciabatta()
            ' The soil blocks above this slice, one entry per area returned, are copied into
            ' per-cut arrays before the globals are reused for the next cut.
            Nr_AT(kk) = Num_Aree_Terreno
            For I_ciabatta = 1 To Nr_AT(kk) Step 1

                Area_AT(kk, I_ciabatta) = Area_Terreno(I_ciabatta)
                Peso_AT(kk, I_ciabatta) = Massa_Terreno(I_ciabatta)
                Xg_AT(kk, I_ciabatta) = Xg_massa_Terreno(I_ciabatta)
                Yg_AT(kk, I_ciabatta) = Yg_Massa_Terreno(I_ciabatta)

            Next I_ciabatta
            'riportato tutto a posto
            Numnp(1) = Nr_Appoggio
            ' Restores the unclipped profile. The reaction and uplift code below reads X(1,1) and
            ' X(1,2) and must see the original nodes.
            For index = 1 To Numnp(1)
                X(1, index) = Sx_appoggio_2(index)
                Y(1, index) = Sy_appoggio_2(index)
            Next
            '   Inizio seconda parte della sezione dove calcolo le spinte attive-passive-in sicurezza
            '   per ogni peso parziale in cui è possibile suddividere il concio
            '   nella parte posteriore.

            For I_ciabatta = 1 To N_Comb Step 1
                ' Inner cut kk for combination I_ciabatta. Y_esterno, the cut mid-height, is the
                ' moment reference for horizontal forces.
                MOM_Sez_Post(kk, I_ciabatta) = 0
                NRM_Sez_Post(kk, I_ciabatta) = 0
                TGL_Sez_Post(kk, I_ciabatta) = 0
                X1 = X_Sez_Post(kk)
                Y1 = Y1_Sez_Post(kk)
                Y2 = Y2_Sez_Post(kk)
                Y_esterno = (Y1 + Y2) / 2
                '   Tenta di fare la media dei due punti
                If I_ciabatta = 1 Then DeltaS1 = A1_2
                If I_ciabatta = 2 Then DeltaS1 = A2_2
                If I_ciabatta = 3 Then DeltaS1 = EQU_2
                If I_ciabatta > 3 Then DeltaS1 = CSI2(1)
                'Qui ho cambiato,togliendo un errore
                If I_ciabatta = 1 Then DeltaS1 = A1_1
                ' Only this second group of assignments takes effect, so weights use A1_1, A2_1 or
                ' EQU_1, or CSI2(1) for seismic combinations.
                If I_ciabatta = 2 Then DeltaS1 = A2_1
                If I_ciabatta = 3 Then DeltaS1 = EQU_1
                If I_ciabatta > 3 Then DeltaS1 = CSI2(1)

                Peso_Parziale = Peso_Fond_Post(kk)
                ' Horizontal seismic inertia of the slice: the unfactored weight times k_sism_H
                ' (RIB_k_sism_H for 8 and 9) goes into NRM. Its moment arm runs from the slice
                ' centroid height to the cut mid-height.
                If I_ciabatta >= 4 And I_ciabatta <= 7 Then
                    '   Inserisco pesi ordinata e momento relativo baricentro peso
                    NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) + Peso_Parziale * k_sism_H
                    MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) + Peso_Parziale * k_sism_H * (Yg_Fond_Post(kk) - Y_esterno)
                End If
                If I_ciabatta >= 8 And I_ciabatta <= 9 Then
                    '   Inserisco pesi ordinata e momento relativo baricentro peso
                    NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) + Peso_Parziale * RIB_k_sism_H
                    MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) + Peso_Parziale * RIB_k_sism_H * (Yg_Fond_Post(kk) - Y_esterno)
                End If
                ' Vertical seismic scaling, then the combination factor. Example: weight 50,
                ' k_sism_V = 0.1 and combination 5 give 55 times CSI2(1).
                If I_ciabatta = 4 Or I_ciabatta = 6 Then Peso_Parziale = Peso_Parziale * (1 - k_sism_V)
                If I_ciabatta = 5 Or I_ciabatta = 7 Then Peso_Parziale = Peso_Parziale * (1 + k_sism_V)
                If I_ciabatta = 8 Then Peso_Parziale = Peso_Parziale * (1 - RIB_k_sism_V)
                If I_ciabatta = 9 Then Peso_Parziale = Peso_Parziale * (1 + RIB_k_sism_V)

                Peso_Parziale = Peso_Parziale * DeltaS1
                TGL_Sez_Post(kk, I_ciabatta) = TGL_Sez_Post(kk, I_ciabatta) + Peso_Parziale
                ' Weight acts as shear on the vertical cut, and its moment arm is the horizontal
                ' distance from the slice centroid to the cut.
                MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) + Peso_Parziale * (Xg_Fond_Post(kk) - x_inter)

                ' Each soil block above the slice adds its factored weight to shear and its moment
                ' about the cut. Soil gets no horizontal inertia term.
                For k = 1 To Nr_AT(kk) Step 1
                    Peso_Terreno = Peso_AT(kk, k)
                    If I_ciabatta = 4 Or I_ciabatta = 6 Then Peso_Terreno = Peso_Terreno * (1 - k_sism_V)
                    If I_ciabatta = 5 Or I_ciabatta = 7 Then Peso_Terreno = Peso_Terreno * (1 + k_sism_V)
                    If I_ciabatta = 8 Then Peso_Terreno = Peso_Terreno * (1 - RIB_k_sism_V)
                    If I_ciabatta = 9 Then Peso_Terreno = Peso_Terreno * (1 + RIB_k_sism_V)

                    Peso_Terreno = Peso_Terreno * DeltaS1
                    NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) + 0
                    TGL_Sez_Post(kk, I_ciabatta) = TGL_Sez_Post(kk, I_ciabatta) + Peso_Terreno
                    MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) + Peso_Terreno * (Xg_AT(kk, k) - x_inter)
                Next

                '   Inserimento dei carichi di sovrasuoli

                DeltaS = X_Sez_Post(0) - x_inter
                ' Surcharge resultant on the strip between the cut and the outer end, where DeltaS
                ' is the strip width. Example: Sovra = 20 and width 1.5 give 30, applied 0.75 from
                ' the cut.
                FIs = Sovra * DeltaS
                If Sovra <> 0 Then
                    ' The factor depends on the combination, on which Tipo_Forza entry matches
                    ' Tipo_Sovra, and on the sign of Sovra. With no match, the default set first
                    ' in each block stays: A1_5, A2_6, EQU_6 or CSI2(3).
                    If I_ciabatta = 1 Then
                        FiT = A1_5
                        'Qui ho cambiato togliendo un errore
                        If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then FiT = A1_2
                        If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then FiT = A1_4
                        If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then FiT = A1_6
                        If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then FiT = A1_8
                        '''''''''
                        If Tipo_Sovra = Tipo_Forza(1) And Sovra > 0 Then FiT = A1_1
                        If Tipo_Sovra = Tipo_Forza(2) And Sovra > 0 Then FiT = A1_3
                        If Tipo_Sovra = Tipo_Forza(3) And Sovra > 0 Then FiT = A1_5
                        If Tipo_Sovra = Tipo_Forza(4) And Sovra > 0 Then FiT = A1_7
                    End If
                    If I_ciabatta = 2 Then
                        FiT = A2_6
                        'qui ho cambiato togliendo un errore
                        If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then FiT = A2_2
                        If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then FiT = A2_4
                        If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then FiT = A2_6
                        If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then FiT = A2_8
                        '''''''''''''''''
                        If Tipo_Sovra = Tipo_Forza(1) And Sovra > 0 Then FiT = A2_1
                        If Tipo_Sovra = Tipo_Forza(2) And Sovra > 0 Then FiT = A2_3
                        If Tipo_Sovra = Tipo_Forza(3) And Sovra > 0 Then FiT = A2_5
                        If Tipo_Sovra = Tipo_Forza(4) And Sovra > 0 Then FiT = A2_7
                    End If
                    If I_ciabatta = 3 Then
                        FiT = EQU_6
                        If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then FiT = EQU_2
                        If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then FiT = EQU_4
                        If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then FiT = EQU_6
                        If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then FiT = EQU_8
                        If Tipo_Sovra = Tipo_Forza(1) And Sovra > 0 Then FiT = EQU_1
                        If Tipo_Sovra = Tipo_Forza(2) And Sovra > 0 Then FiT = EQU_3
                        If Tipo_Sovra = Tipo_Forza(3) And Sovra > 0 Then FiT = EQU_5
                        If Tipo_Sovra = Tipo_Forza(4) And Sovra > 0 Then FiT = EQU_7
                    End If
                    ' Seismic combinations use Csi2_Sovra for every matching type except type 3
                    ' with positive Sovra, which gets 0.
                    If I_ciabatta > 3 Then
                        FiT = CSI2(3)
                        If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then FiT = Csi2_Sovra
                        If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then FiT = Csi2_Sovra
                        If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then FiT = Csi2_Sovra
                        If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then FiT = Csi2_Sovra
                        If Tipo_Sovra = Tipo_Forza(1) And Sovra > 0 Then FiT = Csi2_Sovra
                        If Tipo_Sovra = Tipo_Forza(2) And Sovra > 0 Then FiT = Csi2_Sovra
                        If Tipo_Sovra = Tipo_Forza(3) And Sovra > 0 Then FiT = 0
                        If Tipo_Sovra = Tipo_Forza(4) And Sovra > 0 Then FiT = Csi2_Sovra
                    End If
                    ' Vertical seismic scaling depends on the sign of Sovra. A positive surcharge
                    ' follows the weights' pattern, and a negative one takes the opposite factor.
                    If (I_ciabatta = 4 Or I_ciabatta = 6) And Sovra > 0 Then FIs = FIs * (1 - k_sism_V)
                    If (I_ciabatta = 5 Or I_ciabatta = 7) And Sovra > 0 Then FIs = FIs * (1 + k_sism_V)
                    If I_ciabatta = 8 And Sovra > 0 Then FIs = FIs * (1 - RIB_k_sism_V)
                    If I_ciabatta = 9 And Sovra > 0 Then FIs = FIs * (1 + RIB_k_sism_V)
                    If (I_ciabatta = 4 Or I_ciabatta = 6) And Sovra < 0 Then FIs = FIs * (1 + k_sism_V)
                    If (I_ciabatta = 5 Or I_ciabatta = 7) And Sovra < 0 Then FIs = FIs * (1 - k_sism_V)
                    If I_ciabatta = 8 And Sovra < 0 Then FIs = FIs * (1 + RIB_k_sism_V)
                    If I_ciabatta = 9 And Sovra < 0 Then FIs = FIs * (1 - RIB_k_sism_V)
                    FIs = FIs * FiT
                    NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) + 0
                    TGL_Sez_Post(kk, I_ciabatta) = TGL_Sez_Post(kk, I_ciabatta) + FIs
                    ' Added to shear only, with the resultant at mid-strip, DeltaS / 2 from the
                    ' cut.
                    MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) + FIs * DeltaS / 2

                End If
                Y_esterno = (Y1_Sez_Post(kk) + Y2_Sez_Post(kk)) / 2
                ' Widens the running band Y_min to Y_max with this cut. The band already includes
                ' cut 0 and all earlier cuts, so it never shrinks as kk grows.
                If Y1_Sez_Post(kk) < Y_min Then Y_min = Y1_Sez_Post(kk)
                If Y2_Sez_Post(kk) > Y_max Then Y_max = Y2_Sez_Post(kk)
                ' Thrust at inner cuts uses the same per-combination data as cut 0. Here P_x is
                ' the segment's own application x, so vertical components now give moments about
                ' the cut.
                For j = 1 To N_Segmenti Step 1
                    F_x_M = 0
                    F_y_M = 0
                    MOM = 0
                    X1 = x1_Segm(j)
                    Y1 = y1_Segm(j)
                    x2 = x2_Segm(j)
                    Y2 = y2_Segm(j)

                    If I_ciabatta <= 3 Then
                        Sigma_S_ris1 = Sigma_Stat_ris1(I_ciabatta, j)
                        Sigma_S_ris2 = Sigma_Stat_ris2(I_ciabatta, j)
                        F_t = S_Stat_FT(I_ciabatta, j)
                        F_x = S_Stat_FX(I_ciabatta, j)
                        F_y = S_Stat_FY(I_ciabatta, j)
                        P_x = S_Stat_Px(I_ciabatta, j)
                        P_y = S_Stat_Py(I_ciabatta, j)
                    End If
                    If I_ciabatta >= 4 And I_ciabatta <= 7 Then
                        Sigma_S_ris1 = Sigma_Sism_ris1(I_ciabatta, j)
                        Sigma_S_ris2 = Sigma_Sism_ris2(I_ciabatta, j)
                        F_t = S_Sism_FT(I_ciabatta, j)
                        F_x = S_Sism_FX(I_ciabatta, j)
                        F_y = S_Sism_FY(I_ciabatta, j)
                        P_x = S_Sism_Px(I_ciabatta, j)
                        P_y = S_Sism_Py(I_ciabatta, j)
                    End If
                    If I_ciabatta >= 8 And I_ciabatta <= 9 And Spinte_ko = 0 Then
                        Sigma_S_ris1 = RIB_Sigma_Sism_ris1(I_ciabatta, j)
                        Sigma_S_ris2 = RIB_Sigma_Sism_ris2(I_ciabatta, j)
                        F_t = RIB_S_Sism_FT(I_ciabatta, j)
                        F_x = RIB_S_Sism_FX(I_ciabatta, j)
                        F_y = RIB_S_Sism_FY(I_ciabatta, j)
                        P_x = RIB_S_Sism_Px(I_ciabatta, j)
                        P_y = RIB_S_Sism_Py(I_ciabatta, j)
                    End If
                    '   CALCOLO LE SPINTE IN SICUREZZA

                    If Y2 <= Y_min + Tolleranza Then
                    Else
                        ' Segment entirely above the band: only its vertical component is taken,
                        ' as shear with moment arm P_x minus the cut x. The horizontal part adds
                        ' nothing.
                        If Y1 >= Y_max - Tolleranza Then
                            F_x_M = 0
                            F_y_M = F_y
                            MOM = F_y_M * (P_x - X_Sez_Post(kk))
                            TGL_Sez_Post(kk, I_ciabatta) = TGL_Sez_Post(kk, I_ciabatta) + F_y_M
                            NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) + F_x_M
                            MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) + MOM
                        Else
                            ' A segment inside the band takes its full resultant. Spanning and
                            ' one-end overlaps are clipped as at cut 0, but against Y_min and
                            ' Y_max. Sigma1_Acqua and Sigma2_Acqua hold the stresses at the lower
                            ' and upper clip ends, and the centroid is again measured from the
                            ' lower end.
                            If Y1 >= Y_min - Tolleranza And Y2 <= Y_max + Tolleranza Then
                                F_x_M = F_x
                                F_y_M = F_y
                                MOM = F_y_M * (P_x - X_Sez_Post(kk)) - F_x_M * (P_y - Y_esterno)
                                TGL_Sez_Post(kk, I_ciabatta) = TGL_Sez_Post(kk, I_ciabatta) + F_y_M
                                NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) + F_x_M
                                MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) + MOM
                            Else
                                If Y1 <= Y_min + Tolleranza And Y2 >= Y_max - Tolleranza Then
                                    Sigma2_Acqua = Sigma_S_ris2 + (Sigma_S_ris1 - Sigma_S_ris2) / (Y2 - Y1) * (Y2 - Y_max)
                                    Sigma1_Acqua = Sigma_S_ris2 + (Sigma_S_ris1 - Sigma_S_ris2) / (Y2 - Y1) * (Y2 - Y_min)
                                    F_x_M = (Sigma1_Acqua + Sigma2_Acqua) / 2 * (Y_max - Y_min)
                                    P_y = Sigma2_Acqua * (Y_max - Y_min) * (Y_max - Y_min) / 2
                                    P_y = P_y + (Sigma1_Acqua - Sigma2_Acqua) * (Y_max - Y_min) / 2 * (Y_max - Y_min) / 3
                                    P_y = P_y / (Sigma2_Acqua * (Y_max - Y_min) + (Sigma1_Acqua - Sigma2_Acqua) * (Y_max - Y_min) / 2)

                                    F_y_M = F_x_M * (F_y / F_t)
                                    F_x_M = F_x_M * (F_x / F_t)
                                    MOM = F_y_M * (P_x - X_Sez_Post(kk)) - F_x_M * (P_y - Y_esterno)
                                    TGL_Sez_Post(kk, I_ciabatta) = TGL_Sez_Post(kk, I_ciabatta) + F_y_M
                                    NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) + F_x_M
                                    MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) + MOM
                                Else
                                    If Y1 < Y_min - Tolleranza And Y2 < Y_max - Tolleranza Then
                                        Sigma2_Acqua = Sigma_S_ris2
                                        Sigma1_Acqua = Sigma_S_ris2 + (Sigma_S_ris1 - Sigma_S_ris2) / (Y2 - Y1) * (Y2 - Y_min)
                                        Area_Segm_Trapez = (Sigma1_Acqua + Sigma2_Acqua) / 2 * (Y2 - Y_min)
                                        P_y = Sigma2_Acqua * (Y2 - Y_min) * (Y2 - Y_min) / 2
                                        P_y = P_y + (Sigma1_Acqua - Sigma2_Acqua) * (Y2 - Y_min) / 2 * (Y2 - Y_min) / 3
                                        P_y = P_y / (Sigma2_Acqua * (Y2 - Y_min) + (Sigma1_Acqua - Sigma2_Acqua) * (Y2 - Y_min) / 2)
                                        F_Parziale = Area_Segm_Trapez * (F_y / F_t)
                                        Area_Segm_Trapez = Area_Segm_Trapez * (F_x / F_t)
                                        F_y_M = F_y_M + F_Parziale
                                        F_x_M = F_x_M + Area_Segm_Trapez
                                        MOM = MOM + F_y_M * (P_x - X_Sez_Post(kk)) - F_x_M * (P_y - Y_esterno)
                                        TGL_Sez_Post(kk, I_ciabatta) = TGL_Sez_Post(kk, I_ciabatta) + F_y_M
                                        NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) + F_x_M
                                        MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) + MOM
                                    Else
                                        If Y1 > Y_min + Tolleranza And Y2 > Y_max + Tolleranza Then
                                            Sigma1_Acqua = Sigma_S_ris1
                                            Sigma2_Acqua = Sigma_S_ris2 + (Sigma_S_ris1 - Sigma_S_ris2) / (Y2 - Y1) * (Y2 - Y_max)
                                            Area_Segm_Trapez = (Sigma1_Acqua + Sigma2_Acqua) / 2 * (Y_max - Y1)
                                            P_y = Sigma2_Acqua * (Y_max - Y1) * (Y_max - Y1) / 2
                                            P_y = P_y + (Sigma1_Acqua - Sigma2_Acqua) * (Y_max - Y1) / 2 * (Y_max - Y1) / 3
                                            P_y = P_y / (Sigma2_Acqua * (Y_max - Y1) + (Sigma1_Acqua - Sigma2_Acqua) * (Y_max - Y1) / 2)
                                            F_Parziale = Area_Segm_Trapez * (F_y / F_t)
                                            Area_Segm_Trapez = Area_Segm_Trapez * (F_x / F_t)
                                            F_y_M = F_y_M + F_Parziale
                                            F_x_M = F_x_M + Area_Segm_Trapez
                                            MOM = MOM + F_y_M * (P_x - X_Sez_Post(kk)) - F_x_M * (P_y - Y_esterno)
                                            TGL_Sez_Post(kk, I_ciabatta) = TGL_Sez_Post(kk, I_ciabatta) + F_y_M
                                            NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) + F_x_M
                                            MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) + MOM
                                        Else
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next j
                'affianco alle anteriori forte perplessita'
                ' fare anche solo in sezioni trasversali particolare
                If Hw > Y1_Sez_Post(kk) + Tolleranza Then
                    ' Water at inner cuts uses the same band, so the wetted height starts at
                    ' Y_min. The moment is taken about this cut's mid-height Y_esterno, and the
                    ' factors and seismic scaling match cut 0.
                    If Y1_Sez_Post(kk) < Y_min Then Y_min = Y1_Sez_Post(kk)
                    If Y2_Sez_Post(kk) > Y_max Then Y_max = Y2_Sez_Post(kk)
                    Z1 = Hw - Y_min
                    Z2 = Hw - Y_max
                    If Z2 < 0 Then Z2 = 0
                    Z3 = Gw * Z1
                    Z4 = Gw * Z2
                    Z6 = Z4 * (Z1 - Z2)
                    Z7 = (Z3 - Z4) * (Z1 - Z2) / 2
                    Z5 = Z6 + Z7

                    Z8 = Y_min + (Z1 - Z2) / 2 - Y_esterno
                    Z9 = Y_min + (Z1 - Z2) / 3 - Y_esterno
                    Z8 = Z6 * Z8 + Z7 * Z9

                    If I_ciabatta = 1 Then DeltaS1 = A1_2
                    If I_ciabatta = 2 Then DeltaS1 = A2_2
                    If I_ciabatta = 3 Then DeltaS1 = EQU_2
                    If I_ciabatta > 3 Then DeltaS1 = CSI2(2)
                    Z5 = Z5 * DeltaS1
                    Z8 = Z8 * DeltaS1
                    If I_ciabatta = 4 Or I_ciabatta = 6 Then
                        Z5 = Z5 * (1 - k_sism_V)
                        Z8 = Z8 * (1 - k_sism_V)
                    End If
                    If I_ciabatta = 5 Or I_ciabatta = 7 Then
                        Z5 = Z5 * (1 + k_sism_V)
                        Z8 = Z8 * (1 + k_sism_V)
                    End If
                    If I_ciabatta = 8 Then
                        Z5 = Z5 * (1 - RIB_k_sism_V)
                        Z8 = Z8 * (1 - RIB_k_sism_V)
                    End If
                    If I_ciabatta = 9 Then
                        Z5 = Z5 * (1 + RIB_k_sism_V)
                        Z8 = Z8 * (1 + RIB_k_sism_V)
                    End If
                    NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) + Z5
                    MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) - Z8
                    ' The hydrodynamic term is computed as at cut 0 and added to NRM only.
                    If Considera_Idrodinamica = 1 Then
                        If I_ciabatta >= 4 And I_ciabatta <= 7 Then
                            FIs1 = (0.875) * k_sism_H * Gw * Sqrt(Hw * Z1)
                            FIs2 = (0.875) * k_sism_H * Gw * Sqrt(Hw * Z2)
                            Z6 = (FIs1 + FIs2) / 2 * (Z1 - Z2)
                            NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) + Z6
                        End If
                        If I_ciabatta >= 8 And I_ciabatta <= 9 Then
                            FIs1 = (0.875) * RIB_k_sism_H * Gw * Sqrt(Hw * Z1)
                            FIs2 = (0.875) * RIB_k_sism_H * Gw * Sqrt(Hw * Z2)
                            Z6 = (FIs1 + FIs2) / 2 * (Z1 - Z2)
                            NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) + Z6
                        End If
                    End If
                End If
                '***************************************************************************************************************************************************
                If x_inter >= X(1, 2) - Tolleranza Then
                    '   ESCE DAL CICLO IN CORRISPONDENZA DELLO STESSO VALORE
                Else
                    'Calcolo Spinta Micropalo
                    If i_micro = 0 Then
                        '   VERIFICO SE LA SPINTA RISULTA A DESTRA O A SINISTRA DEL GIUNTO FISSO
                        Coord_X_Micro = X(1, 2) - X(1, 1)
                        ' Branch for i_micro = 0. Coord_X_Micro is the width between nodes 1 and 2
                        ' of the original profile, and DeltaS is the offset of the resultant at
                        ' X_RISULTANTE from the centre. If |DeltaS| is at least half the width,
                        ' there is no reaction and the accumulation is skipped.
                        DeltaS = Coord_X_Micro / 2 - X_RISULTANTE(I_ciabatta)
                        If Abs(DeltaS) >= Coord_X_Micro / 2 Then
                            F_x_1 = 0
                            F_y_1 = 0
                        Else
                            ' Within the middle third, |DeltaS| <= width / 6, the whole width is
                            ' in contact and the stress is linear between SigmaT_Monte and
                            ' SigmaT_Valle. The sign of DeltaS picks the direction of
                            ' interpolation.
                            If Abs(DeltaS) <= Coord_X_Micro / 6 Then
                                If DeltaS >= 0 Then
                                    'pressione arretrato a destra
                                    TAU1 = SigmaT_Monte(I_ciabatta) + (SigmaT_Valle(I_ciabatta) - SigmaT_Monte(I_ciabatta)) / Coord_X_Micro * (Coord_X_Micro - x_inter)
                                    ' Stress resultant over the part of the width beyond x_inter,
                                    ' and its centroid. Example: width 3, x_inter 1, SigmaT_Monte
                                    ' 100 and SigmaT_Valle 50 give TAU1 = 66.7, F_x_1 = 166.7 and
                                    ' P_x_1 = 177.8 / 166.7 + 1 = 2.07.
                                    F_x_1 = (TAU1 + SigmaT_Monte(I_ciabatta)) / 2 * (Coord_X_Micro - x_inter)
                                    P_x_1 = SigmaT_Monte(I_ciabatta) * (Coord_X_Micro - x_inter) ^ 2 / 2
                                    P_x_1 = P_x_1 + (TAU1 - SigmaT_Monte(I_ciabatta)) * (Coord_X_Micro - x_inter) ^ 2 / 6
                                    P_x_1 = P_x_1 / F_x_1
                                    P_x_1 = P_x_1 + x_inter  'concettualmente sbagliato ma ....

                                    ' RISULTANTE_H is shared in proportion to the width beyond
                                    ' x_inter (two thirds in the example). It is reduced by
                                    ' Fatt_sic_Sciv when that factor is below 1.
                                    F_y_1 = RISULTANTE_H(I_ciabatta) / Coord_X_Micro * (Coord_X_Micro - x_inter)
                                    '****************************************************************
                                    '   RIDUCO LA SPINTA CONTRO IL MICROPALO IN CASO DI SICUREZZA AL SOLLEVAMENTO
                                    If Fatt_sic_Sciv(I_ciabatta) < 1 Then F_y_1 = F_y_1 * Fatt_sic_Sciv(I_ciabatta)
                                End If
                                If DeltaS < 0 Then
                                    'pressione arretrato a sinistra
                                    TAU1 = SigmaT_Valle(I_ciabatta) + (SigmaT_Monte(I_ciabatta) - SigmaT_Valle(I_ciabatta)) / Coord_X_Micro * x_inter
                                    F_x_1 = (TAU1 + SigmaT_Monte(I_ciabatta)) / 2 * (Coord_X_Micro - x_inter)
                                    P_x_1 = TAU1 * (Coord_X_Micro - x_inter) ^ 2 / 2
                                    P_x_1 = P_x_1 + (SigmaT_Monte(I_ciabatta) - TAU1) * (Coord_X_Micro - x_inter) ^ 2 / 3
                                    P_x_1 = P_x_1 / F_x_1
                                    P_x_1 = P_x_1 + x_inter  'concettualmente sbagliato ma ....

                                    F_y_1 = RISULTANTE_H(I_ciabatta) / Coord_X_Micro * (Coord_X_Micro - x_inter)
                                    '   RIDUCO LA SPINTA CONTRO IL MICROPALO IN CASO DI SICUREZZA AL SOLLEVAMENTO
                                    If Fatt_sic_Sciv(I_ciabatta) < 1 Then F_y_1 = F_y_1 * Fatt_sic_Sciv(I_ciabatta)
                                End If
                            Else
                                ' Outside the middle third, only part of the width is in contact.
                                ' With DeltaS > 0 the contact ends at X_SigmaT_Monte, and a cut at
                                ' or beyond it gets zero forces and jumps straight to storing
                                ' them.
                                If DeltaS > 0 Then
                                    If X_SigmaT_Monte(I_ciabatta) <= x_inter Then
                                        F_x_1 = 0
                                        F_y_1 = 0
                                        GoTo Calcola_Spinta_su_Micropalo
                                    End If
                                    If X_SigmaT_Monte(I_ciabatta) > x_inter Then
                                        ' Triangular stress that falls to zero at X_SigmaT_Monte.
                                        ' The part beyond x_inter is a triangle acting a third of
                                        ' its length from x_inter.
                                        TAU1 = SigmaT_Valle(I_ciabatta) / X_SigmaT_Monte(I_ciabatta) * (X_SigmaT_Monte(I_ciabatta) - x_inter)
                                        F_x_1 = TAU1 / 2 * (X_SigmaT_Monte(I_ciabatta) - x_inter)
                                        P_x_1 = (X_SigmaT_Monte(I_ciabatta) - x_inter) / 3
                                        P_x_1 = P_x_1 + x_inter  'concettualmente sbagliato ma ....
                                        F_y_1 = RISULTANTE_H(I_ciabatta) / X_SigmaT_Monte(I_ciabatta) * (X_SigmaT_Monte(I_ciabatta) - x_inter)
                                        If Fatt_sic_Sciv(I_ciabatta) < 1 Then F_y_1 = F_y_1 * Fatt_sic_Sciv(I_ciabatta)
                                    End If
                                End If
                                If DeltaS < 0 Then
                                    ' With DeltaS < 0 the contact starts at X_SigmaT_Valle. A cut
                                    ' before it takes the whole triangle and all of RISULTANTE_H.
                                    ' Otherwise a trapezoid from x_inter to the base end is taken.
                                    If X_SigmaT_Valle(I_ciabatta) >= x_inter Then
                                        F_x_1 = SigmaT_Monte(I_ciabatta) / 2 * (Coord_X_Micro - X_SigmaT_Valle(I_ciabatta))
                                        P_x_1 = Coord_X_Micro - (Coord_X_Micro - X_SigmaT_Valle(I_ciabatta)) / 3
                                        F_y_1 = RISULTANTE_H(I_ciabatta)
                                        If Fatt_sic_Sciv(I_ciabatta) < 1 Then F_y_1 = F_y_1 * Fatt_sic_Sciv(I_ciabatta)
                                    End If
                                    If X_SigmaT_Valle(I_ciabatta) < x_inter Then
                                        TAU1 = SigmaT_Monte(I_ciabatta) / (Coord_X_Micro - X_SigmaT_Valle(I_ciabatta)) * (x_inter - X_SigmaT_Valle(I_ciabatta))
                                        F_x_1 = (TAU1 + SigmaT_Monte(I_ciabatta)) / 2 * (Coord_X_Micro - x_inter)
                                        P_x_1 = TAU1 * (Coord_X_Micro - x_inter) ^ 2 / 2
                                        P_x_1 = P_x_1 + (SigmaT_Monte(I_ciabatta) - TAU1) * (Coord_X_Micro - x_inter) ^ 2 / 3
                                        P_x_1 = P_x_1 / F_x_1
                                        P_x_1 = P_x_1 + x_inter  'concettualmente sbagliato ma ....

                                        F_y_1 = RISULTANTE_H(I_ciabatta) / (Coord_X_Micro - X_SigmaT_Valle(I_ciabatta)) * (Coord_X_Micro - x_inter)
                                        If Fatt_sic_Sciv(I_ciabatta) < 1 Then F_y_1 = F_y_1 * Fatt_sic_Sciv(I_ciabatta)
                                    End If
                                End If

                            End If
                            ' The reaction is subtracted. The stress resultant F_x_1 reduces shear
                            ' and the horizontal share F_y_1 reduces normal force, with a moment
                            ' arm of half the cut height.
                            NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) - F_y_1
                            TGL_Sez_Post(kk, I_ciabatta) = TGL_Sez_Post(kk, I_ciabatta) - F_x_1
                            MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) - F_x_1 * (P_x_1 - x_inter) - F_y_1 * (Y2_Sez_Post(kk) - Y1_Sez_Post(kk)) / 2

                        End If
Calcola_Spinta_su_Micropalo:
                        ' Stored per cut and combination. P_x_1 is not reset, so on zero-force
                        ' paths it keeps its previous value.
                        PRT_V(kk, I_ciabatta) = F_x_1
                        PRT_H(kk, I_ciabatta) = F_y_1
                        PX_RTV(kk, I_ciabatta) = P_x_1
                    End If

                    ' Two micropile rows, at xv_Micro and xm_Micro. A row contributes only when it
                    ' lies beyond x_inter, toward the outer end.
                    If i_micro = 1 Then
                        If xv_Micro <= x_inter Then
                            F_y_V = 0
                            F_x_V = 0
                        End If
                        If xv_Micro > x_inter Then
                            ' Azione_Sciv is split between the rows in proportion to 1/iv_Micro
                            ' and 1/im_Micro, so the two shares add up to Azione_Sciv. Example:
                            ' Azione_Sciv = 100, im_Micro = 1 and iv_Micro = 2 give 33.3 here and
                            ' 66.7 for the other row.
                            F_y_V = Azione_Sciv(I_ciabatta) / (1 / im_Micro + 1 / iv_Micro)
                            F_y_V = F_y_V / iv_Micro
                            ' The horizontal pile action is divided by this row's iv_Micro. Each
                            ' part is reduced by its own safety factor when that factor is below
                            ' 1.
                            F_x_V = Azione_su_Pali_Valle(I_ciabatta)
                            F_x_V = F_x_V / iv_Micro
                            If Fatt_sic_Sciv(I_ciabatta) < 1 Then F_y_V = F_y_V * Fatt_sic_Sciv(I_ciabatta)
                            If Fatt_sic_Pali_Valle(I_ciabatta) < 1 Then F_x_V = F_x_V * Fatt_sic_Pali_Valle(I_ciabatta)
                            P_x_V = xv_Micro
                        End If
                        ' Subtracted like the base reaction. The moment uses the row's x distance
                        ' from the cut and, for the other component, the mean of the cut's bottom
                        ' and top heights. A row at or before x_inter has zero forces and adds
                        ' nothing.
                        NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) - F_y_V
                        TGL_Sez_Post(kk, I_ciabatta) = TGL_Sez_Post(kk, I_ciabatta) - F_x_V
                        MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) - F_x_V * (P_x_V - x_inter) - _
                                F_y_V * (Y2_Sez_Post(kk) + Y1_Sez_Post(kk)) / 2
                        PRP_VV(kk, I_ciabatta) = F_x_V
                        PRP_HV(kk, I_ciabatta) = F_y_V

                        ' The same for the other row, using Azione_su_Pali_Monte, im_Micro and
                        ' Fatt_sic_Pali_Monte.
                        If xm_Micro <= x_inter Then
                            F_y_V = 0
                            F_x_V = 0
                        End If
                        If xm_Micro > x_inter Then
                            F_y_V = Azione_Sciv(I_ciabatta) / (1 / im_Micro + 1 / iv_Micro)
                            F_y_V = F_y_V / im_Micro
                            F_x_V = Azione_su_Pali_Monte(I_ciabatta)
                            F_x_V = F_x_V / im_Micro
                            If Fatt_sic_Sciv(I_ciabatta) < 1 Then F_y_V = F_y_V * Fatt_sic_Sciv(I_ciabatta)
                            If Fatt_sic_Pali_Monte(I_ciabatta) < 1 Then F_x_V = F_x_V * Fatt_sic_Pali_Monte(I_ciabatta)
                            P_x_V = xm_Micro
                        End If

                        NRM_Sez_Post(kk, I_ciabatta) = NRM_Sez_Post(kk, I_ciabatta) - F_y_V
                        TGL_Sez_Post(kk, I_ciabatta) = TGL_Sez_Post(kk, I_ciabatta) - F_x_V
                        MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) - F_x_V * (P_x_V - x_inter) - _
                                F_y_V * (Y2_Sez_Post(kk) + Y1_Sez_Post(kk)) / 2
                        PRP_V(kk, I_ciabatta) = F_x_V
                        PRP_H(kk, I_ciabatta) = F_y_V
                    End If
                End If

                '   Inserimento della sottospinta sotto la fondazione
                If (Hw > 0 Or HwA > 0) Then
                    If Considera_Sottospinta = 1 Then
                        ' Uplift applies only when Hw or HwA is positive, Considera_Sottospinta is
                        ' 1 and the cut lies before node 2 of the original profile. The stress
                        ' varies linearly from Sigma1 at x = 0 to Sigma2 at the base width.
                        If x_inter < X(1, 2) - Tolleranza Then
                            Spessore_Cordolo = X(1, 2) - X(1, 1)
                            ' Combinations up to 7 read the static water stresses, and 8 and 9
                            ' read the RIB ones.
                            If I_ciabatta <= 7 Then
                                Sigma1 = SigV_W1_Stat(I_ciabatta)
                                Sigma2 = Sig_W1_Stat(I_ciabatta, 1)
                            End If
                            If I_ciabatta >= 8 And I_ciabatta <= 9 Then
                                Sigma1 = RIB_SigV_W1_Stat(I_ciabatta)
                                Sigma2 = RIB_Sig_W1_Stat(I_ciabatta, 1)
                            End If
                            ' Splits the uplift into a rectangle at the stress under the cut and a
                            ' triangle up to Sigma2, with arms of half and two thirds of the
                            ' remaining width. Example: width 4, x_inter 1, Sigma1 10 and Sigma2
                            ' 30 give a stress of 15 and parts of 45 at 1.5 and 22.5 at 2, so
                            ' shear drops by 67.5 and moment by 112.5.
                            Sigma_Sic_Parziale = x_inter / Spessore_Cordolo * (Sigma2 - Sigma1) + Sigma1
                            F_Sott_1 = Sigma_Sic_Parziale * (Spessore_Cordolo - x_inter)
                            P_Sott_1 = (Spessore_Cordolo - x_inter) / 2
                            F_Sott_2 = (Sigma2 - Sigma_Sic_Parziale) * (Spessore_Cordolo - x_inter) / 2
                            P_Sott_2 = (Spessore_Cordolo - x_inter) * 2 / 3
                            TGL_Sez_Post(kk, I_ciabatta) = TGL_Sez_Post(kk, I_ciabatta) - F_Sott_1 - F_Sott_2
                            MOM_Sez_Post(kk, I_ciabatta) = MOM_Sez_Post(kk, I_ciabatta) - F_Sott_1 * P_Sott_1 - F_Sott_2 * P_Sott_2

                            ' Stores the uplift resultant and its distance from the cut, 112.5 /
                            ' 67.5 = 1.67 in the example.
                            PRW_V(kk, I_ciabatta) = F_Sott_1 + F_Sott_2
                            PX_RW(kk, I_ciabatta) = (F_Sott_1 * P_Sott_1 + F_Sott_2 * P_Sott_2) / (F_Sott_1 + F_Sott_2)
                        Else

                        End If
                    End If

                End If

            Next I_ciabatta

        Next kk


    End Sub
End Module
