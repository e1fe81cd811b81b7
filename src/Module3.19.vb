' Computes the axial force, shear and bending moment at a series of vertical sections along the
' front foundation projection, for every load combination, and stores them in NRM_Sez_Ant,
' TGL_Sez_Ant and MOM_Sez_Ant by section and combination. The sections come from the outline in
' X(1,·)/Y(1,·): abscissae 0.1 apart from the leftmost point of the outline's closing run to
' S_Dente, plus outline vertices and micropile abscissae, sorted, with bottom and top ordinates
' interpolated on the outline. Section zero takes only passive thrust and groundwater. Each later
' section adds its own self-weight, soil blocks (computed by Calcola_Aree_Terreno_su_Fondazione on
' a temporarily clipped outline that is then restored), surcharge, ground or micropile reactions,
' uplift, passive thrust, water and user loads. Factors follow the combination number: 1–3 use the
' A1, A2 and EQU sets, higher ones the CSI2 set with seismic coefficients, and 8–9 the RIB
' coefficients.
Option Strict Off
Option Explicit On
Partial Module Module3

    ''' <summary>
    ''' Reads and writes only shared module arrays. It needs the outline, the passive pressure
    ''' segments, the base stresses and resultant positions per combination, and the load lists to
    ''' be filled before the call. Sections are indexed from 0 and combinations from 1 to N_Comb.
    ''' </summary>
    Sub Calcola_MNT_Fondazione_Anteriore()

        Dim S_FAnt_C As Single, QFA_RS As Single, X_QFA_RS As Single, Y_QFA_RS As Single
        Dim Area_Arm As Single, Peso_Arm As Single, Xg_Arm As Single, Yg_Arm As Single, Peso_Terreno As Single
        Dim ASpUK As Single

        Dim iv, ic, i As Integer, Dente_Max_rilevato As Integer
        Dim X_Ancora As Single, Y1_Min_Generale As Single, Y2_Max_Generale As Single, Y_Baric_Ancora As Single
        Dim i_sez, iw, iv1, iy, Numnp_Orig As Integer
        Dim Xv, Xvp1, Xvs1, Emme, Emmec, Emmep1, Emmes1, X_Alfa, Y_Alfa, Y_Omega As Single
        Dim SV_Est1, SV_Est2, SV_EstT, SV_EstX, SV_EstY, SV_Est_Ax, SV_Est_AT As Single
        Dim SigmaT_Mon, SigmaT_Val, T_Mon, N_mon, M_mon, T_Val, N_Val, TT_Mon, NN_Mon As Single
        Dim X_Conio, Y1_Conio, Y2_Conio, HwC, HwS, Coeff, Pp_AT As Single
        Dim Lungh_sez, Ascissa, Ax, A_res, SigmaT_M, A_resV, A_minV, Dist_mu_asse_P As Single
        Dim SigV_W1, Sig_W1, A_max, A_mean, Ax_W, Bx As Single
        Dim SforzoAssiale, Braccio, Momento As Single
        Dim Flag_Ancora As Boolean

        'incluso muro antimanufatto che è verso valle  (aggiunto 03/2015)


        Dente_Max_rilevato = 1  'el numero del dente más a valle del rilevato
        ' Starts at node 1 and walks the outline backwards from its last node for as long as each
        ' node lies more than Tolleranza to the left of the previous one. X_Ancora ends as the
        ' leftmost abscissa of that run and Dente_Max_rilevato as the index of the node that holds
        ' it. If the last node is not further left, the index stays 1 and X_Ancora stays at node
        ' 1.
        X_Ancora = X(1, 1)
        For iv = Numnp(1) To 2 Step -1
            If X(1, iv) < X_Ancora - Tolleranza Then
                Dente_Max_rilevato = iv
                X_Ancora = X(1, iv)
            Else
                Exit For
            End If
        Next iv
        ' determina il numero e le coordinate delle sezioni da considerare:

        ' aree sotto il muro

        Dim X_Dente, Passo, Delta_x_Sez_Ant, Modulo_Delta As Single
        Dim AddSezione As Boolean

        X_Dente = S_Dente

        Passo = 0.1
        ' Counts the whole 0.1 steps between X_Ancora and X_Dente, and adds one more section if
        ' the fractional remainder exceeds Tolleranza. Example: X_Ancora = -1.25 and X_Dente = 0
        ' give 12.5 steps, so 13 sections after section zero, at -1.25, -1.15, … -0.05, plus a
        ' last one computed at 0.05 that is then moved to 0.
        N_Sezioni_Ant = Int((X_Dente - X_Ancora) / Passo)
        Delta_x_Sez_Ant = (X_Dente - X_Ancora) / Passo - N_Sezioni_Ant
        Modulo_Delta = Math.Abs(Delta_x_Sez_Ant)

        If Modulo_Delta <= Tolleranza Then
        Else
            N_Sezioni_Ant = N_Sezioni_Ant + 1
        End If
        ' With no step and no remainder there are no sections, and the sub returns before any
        ' force array is written.
        If N_Sezioni_Ant = 0 Then Exit Sub
        For i = 0 To N_Sezioni_Ant
            X_Sez_Ant(i) = X_Ancora + i * Passo
        Next i
        ' The last regular abscissa is overwritten with X_Dente, so the final section always sits
        ' on S_Dente even when the span is not a multiple of 0.1.
        X_Sez_Ant(N_Sezioni_Ant) = X_Dente

        ' aree antecedenti la parete, a monte del dente
        If Dente_Max_rilevato = 1 Then GoTo PP10
        ' Adds each vertex of the leftward run as an extra section unless an existing section
        ' abscissa matches it within Tolleranza. New sections are appended at the end of the array
        ' and put in order by the sort below.
        For iv = Numnp(1) To Dente_Max_rilevato Step -1
            AddSezione = True
            Xv = X(1, iv)
            For ic = 0 To N_Sezioni_Ant
                If Math.Abs(X_Sez_Ant(ic) - Xv) <= Tolleranza Then
                    AddSezione = False
                    Exit For
                End If
            Next
            If AddSezione Then
                N_Sezioni_Ant = N_Sezioni_Ant + 1
                X_Sez_Ant(N_Sezioni_Ant) = Xv
            End If
        Next iv
PP10:
        Dim Id As Integer
        ' The next vertex pass starts just before the run, or at the last node when there was no
        ' run.
        If Dente_Max_rilevato = 1 Then
            Id = Numnp(1)
        Else
            Id = Dente_Max_rilevato - 1
        End If
        ' Walks backwards, adding vertices as sections until the first vertex at or right of
        ' X_Dente. This pass stops at node 2, so node 1 is not examined here. The same duplicate
        ' check against Tolleranza applies.
        For iv = Id To 2 Step -1
            AddSezione = True
            Xv = X(1, iv)
            If Xv >= X_Dente Then Exit For
            For ic = 0 To N_Sezioni_Ant
                If Math.Abs(X_Sez_Ant(ic) - Xv) <= Tolleranza Then
                    AddSezione = False
                    Exit For
                End If
            Next
            If AddSezione Then
                N_Sezioni_Ant = N_Sezioni_Ant + 1
                X_Sez_Ant(N_Sezioni_Ant) = Xv
            End If
        Next iv


        ' With micropiles, each pile abscissa strictly inside the section range becomes a section
        ' too, so pile reactions start exactly at a section. These are added without the duplicate
        ' check used for vertices.
        If i_micro = 1 Then
            If xv_Micro > X_Ancora And xv_Micro < X_Dente Then
                N_Sezioni_Ant = N_Sezioni_Ant + 1
                X_Sez_Ant(N_Sezioni_Ant) = xv_Micro
            End If
            If xm_Micro > X_Ancora And xm_Micro < X_Dente Then
                N_Sezioni_Ant = N_Sezioni_Ant + 1
                X_Sez_Ant(N_Sezioni_Ant) = xm_Micro
            End If
        End If

        ' Exchange sort that puts the section abscissae in ascending order. The Y1/Y2 entries are
        ' swapped along with them, but both are recomputed from the outline just below, so only
        ' the abscissa order matters here.
        For i = 0 To N_Sezioni_Ant - 1
            For iv = i + 1 To N_Sezioni_Ant
                If X_Sez_Ant(iv) < X_Sez_Ant(i) Then
                    Xv = X_Sez_Ant(iv)
                    Emme = Y1_Sez_Ant(iv)
                    Emmec = Y2_Sez_Ant(iv)
                    X_Sez_Ant(iv) = X_Sez_Ant(i)
                    Y1_Sez_Ant(iv) = Y1_Sez_Ant(i)
                    Y2_Sez_Ant(iv) = Y2_Sez_Ant(i)
                    X_Sez_Ant(i) = Xv
                    Y1_Sez_Ant(i) = Emme
                    Y2_Sez_Ant(i) = Emmec
                End If
            Next iv
        Next i

        For ic = 0 To N_Sezioni_Ant
            X_Alfa = X_Sez_Ant(ic)
            ' Sections at or right of x = 0 (within Tolleranza) get bottom ordinate 0. A section
            ' further left gets its bottom by interpolation on the first outline edge whose x
            ' range holds it, scanning from node Dente_Max_rilevato onward and closing from the
            ' last node back to node 1. If no edge matches, Y1 keeps its earlier value.
            If X_Alfa >= -Tolleranza Then
                Y1_Sez_Ant(ic) = 0
            Else
                For iv = Dente_Max_rilevato To Numnp(1)
                    Xv = X(1, iv)
                    Emme = Y(1, iv)
                    If iv = Numnp(1) Then
                        Xvp1 = X(1, 1)
                        Emmep1 = Y(1, 1)
                    Else
                        Xvp1 = X(1, iv + 1)
                        Emmep1 = Y(1, iv + 1)
                    End If
                    ' Example: an edge from (-1.5, -0.4) to (0, 0) with X_Alfa = -0.75 gives Y1 =
                    ' -0.4 + (0.4 / 1.5) × 0.75 = -0.2.
                    If X_Alfa >= Xv - Tolleranza And X_Alfa <= Xvp1 + Tolleranza Then
                        Y1_Sez_Ant(ic) = Emme + (Emmep1 - Emme) / (Xvp1 - Xv) * (X_Alfa - Xv)
                        Exit For
                    End If
                Next iv
            End If
            'esame ad intradosso rilevato
            If Dente_Max_rilevato = 1 Then
                Id = Numnp(1)
            Else
                Id = Dente_Max_rilevato
            End If
            ' Finds the top ordinate by walking edges backwards from node Id (the leftmost node of
            ' the run, or the last node). It uses the first edge whose lower-indexed node lies to
            ' the right and whose x range holds X_Alfa. Vertical edges and edges running leftwards
            ' are skipped through PP20. If no edge matches, Y2 keeps its earlier value.
            For iv = Id To 2 Step -1
                Xv = X(1, iv)
                Emme = Y(1, iv)
                Xvs1 = X(1, iv - 1)
                Emmes1 = Y(1, iv - 1)
                If Xvs1 = Xv Then GoTo PP20
                If Xvs1 < Xv Then GoTo PP20
                If X_Alfa < Xvs1 + Tolleranza And X_Alfa >= Xv - Tolleranza Then
                    Y2_Sez_Ant(ic) = Emme + (Emmes1 - Emme) / (Xvs1 - Xv) * (X_Alfa - Xv)  'intradosso rilevato
                    Exit For
                End If
PP20:
            Next iv
        Next ic


        'caso senza sezioni terrazzate
        If N_Sezioni_Ant = 0 Then Exit Sub
        'caso di sezioni terrazzate
        Dim Y1_Max_Generale, Y2_Min_Generale, Y_Mean_Generale, X_SigmaTe, X_SigmaTs As Single
        ' Y1_Min_Generale and Y2_Max_Generale start as the bottom and top of section zero and are
        ' later widened to form the height band used for the passive thrust diagram.
        ' Y_Baric_Ancora, the mid-height of section zero, is the pole for moments of horizontal
        ' forces there.
        Y1_Min_Generale = Y1_Sez_Ant(0)
        Y2_Max_Generale = Y2_Sez_Ant(0)
        Y_Baric_Ancora = (Y1_Sez_Ant(0) + Y2_Sez_Ant(0)) / 2

        Dim A_min, Im, a_M, M_M, M_V, TGL_Mon, NRM_Mon As Single

        ' For section zero each combination starts from zero and receives only passive thrust and
        ' groundwater. Self-weight, reactions and user loads begin at section 1.
        For ic = 1 To N_Comb
            MOM_Sez_Ant(0, ic) = 0
            NRM_Sez_Ant(0, ic) = 0
            TGL_Sez_Ant(0, ic) = 0

            ' Passive thrust is added only when front soil and passive resistance are both
            ' enabled, Spinte_ko is 1, and there are front layers and pressure segments.
            If Considera_Terreno_Anteriore = True Then
                If Considera_Resistenza_Passiva = True Then
                    If Spinte_ko = 1 Then
                        If Numstrati_Ant > 0 Then
                            If Nro_SegmA > 0 Then
                                ' A section of zero height takes no thrust. The jump skips only
                                ' the segment loop; the groundwater block below still runs.
                                If Math.Abs(Y1_Sez_Ant(0) - Y2_Sez_Ant(0)) <= Tolleranza Then GoTo PP01
                                ' Each segment i of the front pressure diagram runs from
                                ' y1_SegmA(i) up to y2_SegmA(i), with ordinate SV_Est1 at its
                                ' lower end and SV_Est2 at its upper end. SV_EstX and SV_EstY are
                                ' its components, SV_EstT their reference size, and the resultant
                                ' acts at XminMuro and height SV_Est_AT. Combinations 1–3 read the
                                ' static arrays and 4–7 the seismic ones; 8–9 read the RIB arrays
                                ' only when Spinte_ko is 0. Segments wholly below the section
                                ' bottom or wholly above its top are skipped.
                                For i = 1 To Nro_SegmA
                                    T_Mon = 0 : N_mon = 0 : M_mon = 0
                                    Emme = y1_SegmA(i) : Emmec = y2_SegmA(i)
                                    If ic <= 3 Then
                                        SV_Est1 = SigmaVR_Stat_ris1(ic, i)
                                        SV_Est2 = SigmaVR_Stat_ris2(ic, i)
                                        SV_EstT = SV_Stat_FT(ic, i)
                                        SV_EstX = SV_Stat_FX(ic, i)
                                        SV_EstY = SV_Stat_FY(ic, i)
                                        SV_Est_Ax = XminMuro
                                        SV_Est_AT = SV_Stat_Py(ic, i)
                                    End If
                                    If ic >= 4 And ic <= 7 Then
                                        SV_Est1 = SigmaVR_Sism_ris1(ic, i)
                                        SV_Est2 = SigmaVR_Sism_ris2(ic, i)
                                        SV_EstT = SV_Sism_FT(ic, i)
                                        SV_EstX = SV_Sism_FX(ic, i)
                                        SV_EstY = SV_Sism_FY(ic, i)
                                        SV_Est_Ax = XminMuro
                                        SV_Est_AT = SV_Sism_Py(ic, i)
                                    End If
                                    If ic >= 8 And ic <= 9 And Spinte_ko = 0 Then
                                        SV_Est1 = RIB_SigmaVR_Sism_ris1(ic, i)
                                        SV_Est2 = RIB_SigmaVR_Sism_ris2(ic, i)
                                        SV_EstT = RIB_SV_Sism_FT(ic, i)
                                        SV_EstX = RIB_SV_Sism_FX(ic, i)
                                        SV_EstY = RIB_SV_Sism_FY(ic, i)
                                        SV_Est_Ax = XminMuro
                                        SV_Est_AT = RIB_SV_Sism_Py(ic, i)
                                    End If

                                    'Sollecitazione diagramma trapezio (esterna al conio)
                                    If Emmec <= (Y1_Sez_Ant(0) + Tolleranza) Then GoTo PP02
                                    If Emme >= (Y2_Sez_Ant(0) - Tolleranza) Then GoTo PP02
                                    ' The segment lies entirely within the section height, so its
                                    ' whole resultant is used. Because the section is vertical,
                                    ' the horizontal component enters the axial force NRM and the
                                    ' vertical one the shear TGL. The moment is taken about the
                                    ' section mid-height, with the vertical component acting at
                                    ' XminMuro.
                                    If Emme >= (Y1_Sez_Ant(0) - Tolleranza) And Emmec <= (Y2_Sez_Ant(0) + Tolleranza) Then
                                        T_Mon = SV_EstX : N_mon = SV_EstY
                                        M_mon = N_mon * (SV_Est_Ax - X_Sez_Ant(0)) + T_Mon * (SV_Est_AT - Y_Baric_Ancora)
                                        TGL_Sez_Ant(0, ic) = TGL_Sez_Ant(0, ic) + N_mon
                                        NRM_Sez_Ant(0, ic) = NRM_Sez_Ant(0, ic) + T_Mon
                                        MOM_Sez_Ant(0, ic) = MOM_Sez_Ant(0, ic) + M_mon
                                    ElseIf Emme <= (Y1_Sez_Ant(0) + Tolleranza) And Emmec >= (Y2_Sez_Ant(0) - Tolleranza) Then
                                        'Sollecitazione diagramma triangolare (comprende tutto il diagramma trapezio)
                                        SigmaT_Mon = SV_Est2 + (SV_Est1 - SV_Est2) / (Emmec - Emme) * (Emmec - Y2_Sez_Ant(0))
                                        ' The segment covers the whole section. The ordinates at
                                        ' the section top and bottom are interpolated on the
                                        ' segment, and the trapezoid between them gives the force.
                                        ' SV_Est_AT becomes the centroid distance from the bottom:
                                        ' a rectangle at h/2 and the extra triangle at h/3,
                                        ' weighted by area. Example: top 10, bottom 20, h = 2 give
                                        ' force 30 and distance (20 + 6.67)/30 ≈ 0.89. The force
                                        ' is then split in the segment's own X/Y proportions.
                                        SigmaT_Val = SV_Est2 + (SV_Est1 - SV_Est2) / (Emmec - Emme) * (Emmec - Y1_Sez_Ant(0))
                                        T_Mon = (SigmaT_Mon + SigmaT_Val) / 2 * (Y2_Sez_Ant(0) - Y1_Sez_Ant(0))
                                        SV_Est_AT = SigmaT_Mon * (Y2_Sez_Ant(0) - Y1_Sez_Ant(0)) * (Y2_Sez_Ant(0) - Y1_Sez_Ant(0)) / 2
                                        SV_Est_AT = SV_Est_AT + (SigmaT_Val - SigmaT_Mon) * (Y2_Sez_Ant(0) - Y1_Sez_Ant(0)) / 2 * (Y2_Sez_Ant(0) - Y1_Sez_Ant(0)) / 3
                                        SV_Est_AT = SV_Est_AT / (SigmaT_Mon * (Y2_Sez_Ant(0) - Y1_Sez_Ant(0)) + (SigmaT_Val - SigmaT_Mon) * (Y2_Sez_Ant(0) - Y1_Sez_Ant(0)) / 2)
                                        N_mon = T_Mon * (SV_EstY / SV_EstT)
                                        T_Mon = T_Mon * (SV_EstX / SV_EstT)
                                        M_mon = N_mon * (SV_Est_Ax - X_Sez_Ant(0)) + T_Mon * (SV_Est_AT - Y_Baric_Ancora)
                                        TGL_Sez_Ant(0, ic) = TGL_Sez_Ant(0, ic) + N_mon
                                        NRM_Sez_Ant(0, ic) = NRM_Sez_Ant(0, ic) + T_Mon
                                        MOM_Sez_Ant(0, ic) = MOM_Sez_Ant(0, ic) + M_mon
                                    ElseIf Emme < (Y1_Sez_Ant(0) - Tolleranza) And Emmec < (Y2_Sez_Ant(0) - Tolleranza) Then
                                        'Sollecitazione diagramma triangolare (comprende la parte inferiore di quello del trapezio)
                                        SigmaT_Mon = SV_Est2
                                        ' The segment starts below the section and ends inside it.
                                        ' Only the part from the section bottom to the segment top
                                        ' is loaded, between SV_Est2 at the segment top and the
                                        ' ordinate interpolated at the section bottom. The same
                                        ' centroid and X/Y split rules apply.
                                        SigmaT_Val = SV_Est2 + (SV_Est1 - SV_Est2) / (Emmec - Emme) * (Emmec - Y1_Sez_Ant(0))
                                        T_Val = (SigmaT_Mon + SigmaT_Val) / 2 * (Emmec - Y1_Sez_Ant(0))
                                        SV_Est_AT = SigmaT_Mon * (Emmec - Y1_Sez_Ant(0)) * (Emmec - Y1_Sez_Ant(0)) / 2
                                        SV_Est_AT = SV_Est_AT + (SigmaT_Val - SigmaT_Mon) * (Emmec - Y1_Sez_Ant(0)) / 2 * (Emmec - Y1_Sez_Ant(0)) / 3
                                        SV_Est_AT = SV_Est_AT / (SigmaT_Mon * (Emmec - Y1_Sez_Ant(0)) + (SigmaT_Val - SigmaT_Mon) * (Emmec - Y1_Sez_Ant(0)) / 2)
                                        N_Val = T_Val * (SV_EstY / SV_EstT)
                                        T_Val = T_Val * (SV_EstX / SV_EstT)
                                        N_mon = N_mon + N_Val
                                        T_Mon = T_Mon + T_Val
                                        M_mon = N_mon * (SV_Est_Ax - X_Sez_Ant(0)) + T_Mon * (SV_Est_AT - Y_Baric_Ancora)
                                        TGL_Sez_Ant(0, ic) = TGL_Sez_Ant(0, ic) + N_mon
                                        NRM_Sez_Ant(0, ic) = NRM_Sez_Ant(0, ic) + T_Mon
                                        MOM_Sez_Ant(0, ic) = MOM_Sez_Ant(0, ic) + M_mon
                                    ElseIf Emme > Y1_Sez_Ant(0) + Tolleranza And Emmec > Y2_Sez_Ant(0) + Tolleranza Then
                                        'Sollecitazione diagramma triangolare (comprende la parte superiore di quello del trapezio)
                                        SigmaT_Val = SV_Est1
                                        ' The segment starts inside the section and ends above it.
                                        ' Only the part from the segment bottom to the section top
                                        ' is loaded, between SV_Est1 at the segment bottom and the
                                        ' ordinate interpolated at the section top.
                                        SigmaT_Mon = SV_Est2 + (SV_Est1 - SV_Est2) / (Emmec - Emme) * (Emmec - Y2_Sez_Ant(0))
                                        TT_Mon = (SigmaT_Mon + SigmaT_Val) / 2 * (Y2_Sez_Ant(0) - Emme)
                                        SV_Est_AT = SigmaT_Mon * (Y2_Sez_Ant(0) - Emme) * (Y2_Sez_Ant(0) - Emme) / 2
                                        SV_Est_AT = SV_Est_AT + (SigmaT_Val - SigmaT_Mon) * (Y2_Sez_Ant(0) - Emme) / 2 * (Y2_Sez_Ant(0) - Emme) / 3
                                        SV_Est_AT = SV_Est_AT / (SigmaT_Mon * (Y2_Sez_Ant(0) - Emme) + (SigmaT_Val - SigmaT_Mon) * (Y2_Sez_Ant(0) - Emme) / 2)
                                        NN_Mon = TT_Mon * (SV_EstY / SV_EstT)
                                        TT_Mon = TT_Mon * (SV_EstX / SV_EstT)
                                        N_mon = N_mon + NN_Mon
                                        T_Mon = T_Mon + TT_Mon
                                        M_mon = N_mon * (SV_Est_Ax - X_Sez_Ant(0)) + T_Mon * (SV_Est_AT - Y_Baric_Ancora)
                                        TGL_Sez_Ant(0, ic) = TGL_Sez_Ant(0, ic) + N_mon
                                        NRM_Sez_Ant(0, ic) = NRM_Sez_Ant(0, ic) + T_Mon
                                        MOM_Sez_Ant(0, ic) = MOM_Sez_Ant(0, ic) + M_mon
                                    End If
PP02:
                                Next i
PP01:
                            End If
                        End If
                    End If
                End If
            End If
            ' The moment pole for the water thrust on section zero is reset to its mid-height.
            ' When water lies at or below the section bottom, control jumps to the next
            ' combination.
            X_Conio = X_Sez_Ant(0) : Y1_Conio = Y1_Sez_Ant(0) : Y2_Conio = Y2_Sez_Ant(0)
            Y_Baric_Ancora = (Y1_Conio + Y2_Conio) / 2

            'in presenza di falda
            If HwA <= Y1_Sez_Ant(0) + Tolleranza Then GoTo PP03P
            ' Hydrostatic pressure Gw × depth acts from the section bottom (depth HwC) up to the
            ' lower of the water level and the section top (depth HwS, clamped at 0). It is split
            ' into a rectangle at the HwS pressure, placed at h/2, and a triangle placed at h/3
            ' above the bottom. Example: HwA = 3, Y1 = 0, Y2 = 2, Gw = 10 give pressures 30 and
            ' 10, rectangle 20, triangle 20, force 40, and moment about mid-height 20 × 0 + 20 ×
            ' (0.667 − 1) ≈ −6.67.
            HwC = HwA - Y1_Sez_Ant(0)
            HwS = HwA - Y2_Sez_Ant(0) : If HwS < 0 Then HwS = 0
            SigmaT_Mon = Gw * HwC : SigmaT_Val = Gw * HwS
            A_min = SigmaT_Val * (HwC - HwS)
            Im = (SigmaT_Mon - SigmaT_Val) * (HwC - HwS) / 2
            TT_Mon = A_min + Im
            T_Mon = A_min * (Y1_Sez_Ant(0) + (HwC - HwS) / 2 - Y_Baric_Ancora)
            T_Mon = T_Mon + Im * (Y1_Sez_Ant(0) + (HwC - HwS) / 3 - Y_Baric_Ancora)

            ' The water factor is A1_1, A2_1 or EQU_1 for combinations 1–3 and CSI2(1) for any
            ' higher combination.
            If ic = 1 Then Coeff = A1_1
            If ic = 2 Then Coeff = A2_1
            If ic = 3 Then Coeff = EQU_1
            If ic > 3 Then Coeff = CSI2(1)

            TT_Mon = TT_Mon * Coeff : T_Mon = T_Mon * Coeff
            ' Vertical seismic scaling: (1 − k_sism_V) for combinations 4 and 6, (1 + k_sism_V)
            ' for 5 and 7, and the RIB coefficient the same way for 8 and 9. Water changes only
            ' the axial force and the moment.
            If ic = 4 Or ic = 6 Then
                TT_Mon = TT_Mon * (1 - k_sism_V)
                T_Mon = T_Mon * (1 - k_sism_V)
            End If
            If ic = 5 Or ic = 7 Then
                TT_Mon = TT_Mon * (1 + k_sism_V)
                T_Mon = T_Mon * (1 + k_sism_V)
            End If
            If ic = 8 Then
                TT_Mon = TT_Mon * (1 - RIB_k_sism_V)
                T_Mon = T_Mon * (1 - RIB_k_sism_V)
            End If
            If ic = 9 Then
                TT_Mon = TT_Mon * (1 + RIB_k_sism_V)
                T_Mon = T_Mon * (1 + RIB_k_sism_V)
            End If
            NRM_Sez_Ant(0, ic) = NRM_Sez_Ant(0, ic) + TT_Mon
            MOM_Sez_Ant(0, ic) = MOM_Sez_Ant(0, ic) + T_Mon
PP03P:
        Next ic

        ' Each later section receives its own self-weight, the soil blocks over the projection as
        ' clipped at its abscissa, and then the forces for every combination.
        For i_sez = 1 To N_Sezioni_Ant

            X_Alfa = X_Sez_Ant(i_sez)

            ' valori dei carichi ed azioni nella sezione:
            Call Calcola_Peso_Fondaz_Anteriore(i_sez, Area_Arm, Peso_Arm, Xg_Arm, Yg_Arm)
            Area_Fond_Ant(i_sez) = Area_Arm
            Peso_Fond_Ant(i_sez) = Peso_Arm
            Xg_Fond_Ant(i_sez) = Xg_Arm
            Yg_Fond_Ant(i_sez) = Yg_Arm

            'determinazione peso terreno su mensola per ogni sezione i-sima 
            If Considera_Terreno_Anteriore = True Then
                If Considera_Terreno_Su_Fondazione = True Then
                    If Num_Aree_TerrenoA > 0 Then
                        'definizione geometria modificata per ciascuna sezione
                        Numnp_Orig = Numnp(1)
                        ' Calcola_Aree_Terreno_su_Fondazione works on the global outline
                        ' X(1,·)/Y(1,·) and Numnp(1). So the outline is first copied to XXX/YYY,
                        ' with node 1 repeated as closing node Numnp+1, then replaced by a clipped
                        ' outline for this section, and finally restored. The restore is required
                        ' because the reaction code below reads X(1,1) and X(1,2).
                        Dim XXX(Numnp_Orig + 1), YYY(Numnp_Orig + 1) As Single, Y_Ult_Strato As Single
                        'definizione originale
                        For i = 1 To Numnp(1)
                            XXX(i) = X(1, i)
                            YYY(i) = Y(1, i)
                        Next
                        XXX(Numnp(1) + 1) = X(1, 1)
                        YYY(Numnp(1) + 1) = Y(1, 1)
                        '---------------------
                        Y_Ult_Strato = 0
                        ' Y_Ult_Strato is the summed thickness of the front layers. The backward
                        ' walk of the outline stops at the first node at or above it.
                        For iv = 1 To Numstrati_Ant
                            Y_Ult_Strato = Y_Ult_Strato + H_Strato_Ant(iv)
                        Next
                        Flag_Ancora = False 'questa istruzione funziona bene
                        'definizione modificata per la sezione
                        X_Alfa = X_Sez_Ant(i_sez)
                        ' Builds the clipped outline in XX1/YY1, starting from node 1. It walks
                        ' the closed outline backwards from the closing node, copying vertices and
                        ' inserting interpolated points where an edge crosses the section abscissa
                        ' X_Alfa or the section-zero abscissa, so the outline is cut by verticals
                        ' there. Flag_Ancora marks that the rightward crossing of X_Alfa has been
                        ' met; after that, PP19 handles the remaining edges.
                        Dim XX1(Numnp_Orig * 2), YY1(Numnp_Orig * 2) As Single
                        iv = 1
                        XX1(1) = XXX(iv) : YY1(1) = YYY(iv)
                        For iw = Numnp(1) + 1 To 3 Step -1
                            If YYY(iw) >= Y_Ult_Strato - Tolleranza Then Exit For
                            iv1 = iw - 1
                            If Flag_Ancora = True Then GoTo PP19
                            ' On the first edge passing rightwards over X_Alfa, a point on the
                            ' edge at X_Alfa is added if the edge starts left of it. A point at
                            ' X_Alfa with the far node's height is then added, forming the
                            ' vertical cut.
                            If XXX(iw) <= X_Alfa + Tolleranza And XXX(iv1) > X_Alfa + Tolleranza Then
                                Flag_Ancora = True
                                If XXX(iw) < X_Alfa - Tolleranza Then
                                    iv = iv + 1
                                    XX1(iv) = X_Alfa
                                    YY1(iv) = YYY(iw) + (YYY(iv1) - YYY(iw)) / (XXX(iv1) - XXX(iw)) * (X_Alfa - XXX(iw))
                                End If
                                iv = iv + 1
                                XX1(iv) = X_Alfa : YY1(iv) = YYY(iv1)
                                GoTo PP18
                            End If
                            ' Before that crossing, an edge whose far node is left of section zero
                            ' is cut there. It gets an interpolated point at X_Sez_Ant(0) and a
                            ' point at that abscissa with the far node's height; any other edge
                            ' has its far node copied.
                            If XXX(iv1) < X_Sez_Ant(0) - Tolleranza Then
                                iv = iv + 1
                                XX1(iv) = X_Sez_Ant(0)
                                YY1(iv) = YYY(iw) + (YYY(iv1) - YYY(iw)) / (XXX(iv1) - XXX(iw)) * (X_Sez_Ant(0) - XXX(iw))
                                iv = iv + 1
                                XX1(iv) = X_Sez_Ant(0)
                                YY1(iv) = YYY(iv1)
                                GoTo PP18
                            End If
                            iv = iv + 1
                            XX1(iv) = XXX(iv1)
                            YY1(iv) = YYY(iv1)
                            GoTo PP18
PP19:
                            ' After the crossing, an edge passing back leftwards over X_Alfa gets
                            ' a point at X_Alfa. It then gets the section-zero cut if its far node
                            ' is left of section zero, and its far node otherwise.
                            If XXX(iw) >= X_Alfa - Tolleranza And XXX(iv1) < X_Alfa - Tolleranza Then
                                If XXX(iv1) < X_Sez_Ant(0) - Tolleranza Then
                                    iv = iv + 1
                                    XX1(iv) = X_Alfa
                                    YY1(iv) = YYY(iw) + (YYY(iv1) - YYY(iw)) / (XXX(iv1) - XXX(iw)) * (X_Alfa - XXX(iw))
                                    iv = iv + 1
                                    XX1(iv) = X_Sez_Ant(0)
                                    YY1(iv) = YYY(iw) + (YYY(iv1) - YYY(iw)) / (XXX(iv1) - XXX(iw)) * (X_Sez_Ant(0) - XXX(iw))
                                    iv = iv + 1
                                    XX1(iv) = X_Sez_Ant(0)
                                    YY1(iv) = YYY(iv1)
                                    GoTo PP18
                                Else
                                    iv = iv + 1
                                    XX1(iv) = X_Alfa
                                    YY1(iv) = YYY(iw) + (YYY(iv1) - YYY(iw)) / (XXX(iv1) - XXX(iw)) * (X_Alfa - XXX(iw))
                                    iv = iv + 1
                                    XX1(iv) = XXX(iv1)
                                    YY1(iv) = YYY(iv1)
                                    GoTo PP18
                                End If
                            Else
                                ' For other edges after the crossing, a near node right of X_Alfa
                                ' adds a point at X_Alfa with the far node's height. A near node
                                ' left of X_Alfa has its far node copied or cut at section zero.
                                If XXX(iw) >= X_Alfa + Tolleranza Then
                                    iv = iv + 1
                                    XX1(iv) = X_Alfa
                                    YY1(iv) = YYY(iv1)
                                End If
                                If XXX(iw) < X_Alfa - Tolleranza Then
                                    If XXX(iv1) < X_Sez_Ant(0) - Tolleranza Then
                                        iv = iv + 1
                                        XX1(iv) = X_Sez_Ant(0)
                                        YY1(iv) = YYY(iw) + (YYY(iv1) - YYY(iw)) / (XXX(iv1) - XXX(iw)) * (X_Sez_Ant(0) - XXX(iw))
                                        iv = iv + 1
                                        XX1(iv) = X_Sez_Ant(0)
                                        YY1(iv) = YYY(iv1)
                                        GoTo PP18
                                    Else
                                        iv = iv + 1
                                        XX1(iv) = XXX(iv1)
                                        YY1(iv) = YYY(iv1)
                                        GoTo PP18
                                    End If
                                End If
                            End If
PP18:
                        Next iw


                        ' Appends the original nodes from just below the stopping node down to
                        ' node 2. When the walk reached node 3 without stopping, iw is 2 here and
                        ' nothing is appended.
                        iw = iw - 1
                        For iy = iw To 2 Step -1
                            iv = iv + 1
                            XX1(iv) = XXX(iy)
                            YY1(iv) = YYY(iy)
                        Next iy
                        'definizione impronta modificata
                        Numnp(1) = iv
                        ' Loads the clipped outline into the global arrays in reverse order,
                        ' without its first point, and sets node 1 to the origin. Numnp(1) already
                        ' holds the new point count.
                        X(1, 1) = 0 : Y(1, 1) = 0
                        For iw = 2 To iv
                            iy = iv - iw + 2
                            X(1, iw) = XX1(iy)
                            Y(1, iw) = YY1(iy)
                        Next iw
                        ' The soil-area routine runs on the clipped outline. Its areas, weights
                        ' and centroids are copied per section before the original outline is put
                        ' back.
                        Call Calcola_Aree_Terreno_su_Fondazione()
                        Nr_AT(i_sez) = Num_Aree_TerrenoA
                        For iy = 1 To Nr_AT(i_sez)
                            Area_AT(i_sez, iy) = Area_TerrenoA(iy)
                            Peso_AT(i_sez, iy) = Massa_TerrenoA(iy)
                            Xg_AT(i_sez, iy) = Xg_massa_TerrenoA(iy)
                            Yg_AT(i_sez, iy) = Yg_Massa_TerrenoA(iy)
                        Next iy
                        'definizione Improta originale
                        Numnp(1) = Numnp_Orig
                        ' Restores the original outline and Numnp(1) from the copies, so the next
                        ' section clips from the same starting geometry.
                        For iw = 1 To Numnp(1)
                            X(1, iw) = XXX(iw)
                            Y(1, iw) = YYY(iw)
                        Next
                    End If
                End If
            End If
            ' The forces for this section and combination start from zero. Y_Baric_Ancora (the
            ' section mid-height) is the pole for horizontal forces and X_Alfa the pole for
            ' vertical ones. Coeff is the permanent-load factor: A1_1, A2_1, EQU_1, or CSI2(1)
            ' above 3.
            For ic = 1 To N_Comb
                MOM_Sez_Ant(i_sez, ic) = 0 : NRM_Sez_Ant(i_sez, ic) = 0 : TGL_Sez_Ant(i_sez, ic) = 0
                Xv = X_Sez_Ant(i_sez) : Y_Alfa = Y1_Sez_Ant(i_sez) : Y_Omega = Y2_Sez_Ant(i_sez)
                Y_Baric_Ancora = (Y_Alfa + Y_Omega) / 2
                If ic = 1 Then Coeff = A1_1
                If ic = 2 Then Coeff = A2_1
                If ic = 3 Then Coeff = EQU_1
                If ic > 3 Then Coeff = CSI2(1)
                ' fondazione :
                Peso_Arm = Peso_Fond_Ant(i_sez)

                ' Horizontal seismic inertia of the foundation weight adds −W·k_sism_H to the
                ' axial force in combinations 4–7 (the RIB coefficient in 8–9), with lever from
                ' the weight's centroid height to mid-height. It uses the unfactored weight,
                ' before the vertical coefficient and Coeff below.
                If ic >= 4 And ic <= 7 Then
                    NRM_Sez_Ant(i_sez, ic) = NRM_Sez_Ant(i_sez, ic) - Peso_Arm * k_sism_H
                    MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) - Peso_Arm * k_sism_H * (Yg_Fond_Ant(i_sez) - Y_Baric_Ancora)
                End If

                If ic >= 8 And ic <= 9 Then
                    NRM_Sez_Ant(i_sez, ic) = NRM_Sez_Ant(i_sez, ic) - Peso_Arm * RIB_k_sism_H
                    MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) - Peso_Arm * RIB_k_sism_H * (Yg_Fond_Ant(i_sez) - Y_Baric_Ancora)
                End If

                ' Vertical seismic scaling follows the same pattern as for water: minus in 4, 6
                ' and 8, plus in 5, 7 and 9.
                If ic = 4 Or ic = 6 Then
                    Peso_Arm = Peso_Arm * (1 - k_sism_V)
                End If
                If ic = 5 Or ic = 7 Then
                    Peso_Arm = Peso_Arm * (1 + k_sism_V)
                End If

                If ic = 8 Then
                    Peso_Arm = Peso_Arm * (1 - RIB_k_sism_V)
                End If
                If ic = 9 Then
                    Peso_Arm = Peso_Arm * (1 + RIB_k_sism_V)
                End If

                ' The factored weight reduces shear and moment, with lever X_Alfa − Xg. Example: W
                ' = 10, k_sism_V = 0.1 in combination 4 and Coeff taken as 1 give 9; with X_Alfa =
                ' 1.2 and Xg = 0.6, the moment falls by 5.4.
                Peso_Arm = Peso_Arm * Coeff
                TGL_Sez_Ant(i_sez, ic) = TGL_Sez_Ant(i_sez, ic) - Peso_Arm
                MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) - Peso_Arm * (X_Alfa - Xg_Fond_Ant(i_sez))


                'Terreno mensola fondazione:
                'Pesi dei torrini:
                If Considera_Terreno_Anteriore = True Then
                    If Considera_Terreno_Su_Fondazione = True Then
                        If Num_Aree_TerrenoA > 0 Then
                            ' Each soil block stored for this section is handled like the
                            ' foundation weight but without horizontal inertia: vertical seismic
                            ' scaling, then Coeff, then shear and moment about X_Alfa from the
                            ' block's centroid.
                            For iy = 1 To Nr_AT(i_sez)
                                Pp_AT = Peso_AT(i_sez, iy)
                                If ic = 4 Or ic = 6 Then
                                    Pp_AT = Pp_AT * (1 - k_sism_V)
                                End If
                                If ic = 5 Or ic = 7 Then
                                    Pp_AT = Pp_AT * (1 + k_sism_V)
                                End If
                                If ic = 8 Then
                                    Pp_AT = Pp_AT * (1 - RIB_k_sism_V)
                                End If
                                If ic = 9 Then
                                    Pp_AT = Pp_AT * (1 + RIB_k_sism_V)
                                End If
                                Pp_AT = Pp_AT * Coeff
                                NRM_Sez_Ant(i_sez, ic) = NRM_Sez_Ant(i_sez, ic) + 0.0
                                TGL_Sez_Ant(i_sez, ic) = TGL_Sez_Ant(i_sez, ic) - Pp_AT
                                MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) - Pp_AT * (X_Alfa - Xg_AT(i_sez, iy))
                            Next iy
                        End If
                    End If
                End If

                If Considera_Terreno_Anteriore = True Then
                    If Considera_Terreno_Su_Fondazione = True Then
                        'terreno retrostante la fondazione sporgente 
                        X_QFA_RS = X2_Sup_Ant
                        ' The surcharge QValle acts on a length that runs from section zero to
                        ' X_Alfa, or only to X2_Sup_Ant when that lies before X_Alfa. Example:
                        ' QValle = 20, section zero at −1.5 and X_Alfa = 0 give length 1.5, force
                        ' 30, and moment −30 × 0.75 = −22.5 before factors.
                        Y_QFA_RS = Y2_Sup_Ant
                        S_FAnt_C = X_Alfa - X_Sez_Ant(0)     'ATTENZIONE: corrispondente alla sezione retrostante zero
                        If X_QFA_RS < X_Alfa Then S_FAnt_C = X_QFA_RS - X_Sez_Ant(0)
                        QFA_RS = QValle * S_FAnt_C
                        ' A zero load or a zero loaded length skips the factor selection and goes
                        ' straight to the reactions.
                        If QFA_RS = 0 Then GoTo PP04

                        If QValle = 0 Then GoTo PP04

                        ' The factor depends on the load's type, matched against Tipo_Forza(1..4),
                        ' and on its sign: a negative load takes the even factor of the set (_2,
                        ' _4, _6, _8), a positive one the odd factor. A1_5 is the fallback for
                        ' combinations 1–3 when no type matches.
                        If ic = 1 Then
                            Coeff = A1_5
                            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then Coeff = A1_2
                            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then Coeff = A1_4
                            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then Coeff = A1_6
                            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then Coeff = A1_8
                            If Tipo_QValle = Tipo_Forza(1) And QValle > 0 Then Coeff = A1_1
                            If Tipo_QValle = Tipo_Forza(2) And QValle > 0 Then Coeff = A1_3
                            If Tipo_QValle = Tipo_Forza(3) And QValle > 0 Then Coeff = A1_5
                            If Tipo_QValle = Tipo_Forza(4) And QValle > 0 Then Coeff = A1_7
                        End If
                        If ic = 2 Then
                            Coeff = A1_5
                            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then Coeff = A2_2
                            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then Coeff = A2_4
                            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then Coeff = A2_6
                            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then Coeff = A2_8
                            If Tipo_QValle = Tipo_Forza(1) And QValle > 0 Then Coeff = A2_1
                            If Tipo_QValle = Tipo_Forza(2) And QValle > 0 Then Coeff = A2_3
                            If Tipo_QValle = Tipo_Forza(3) And QValle > 0 Then Coeff = A2_5
                            If Tipo_QValle = Tipo_Forza(4) And QValle > 0 Then Coeff = A2_7
                        End If
                        If ic = 3 Then
                            Coeff = A1_5
                            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then Coeff = EQU_2
                            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then Coeff = EQU_4
                            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then Coeff = EQU_6
                            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then Coeff = EQU_8
                            If Tipo_QValle = Tipo_Forza(1) And QValle > 0 Then Coeff = EQU_1
                            If Tipo_QValle = Tipo_Forza(2) And QValle > 0 Then Coeff = EQU_3
                            If Tipo_QValle = Tipo_Forza(3) And QValle > 0 Then Coeff = EQU_5
                            If Tipo_QValle = Tipo_Forza(4) And QValle > 0 Then Coeff = EQU_7
                        End If
                        ' Seismic combinations use Csi2_QValle for every type and sign, except
                        ' positive loads of type 3 (factor 0) and type 4 (Csi2_Sovra). CSI2(3)
                        ' applies when no type matches.
                        If ic > 3 Then
                            Coeff = CSI2(3)
                            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then Coeff = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then Coeff = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then Coeff = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then Coeff = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(1) And QValle > 0 Then Coeff = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(2) And QValle > 0 Then Coeff = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(3) And QValle > 0 Then Coeff = 0
                            If Tipo_QValle = Tipo_Forza(4) And QValle > 0 Then Coeff = Csi2_Sovra
                        End If
                        'modificato 30-03-2015
                        If (ic = 4 Or ic = 6) And QValle > 0 Then
                            QFA_RS = QFA_RS * (1 - k_sism_V)
                        End If
                        If (ic = 5 Or ic = 7) And QValle > 0 Then
                            QFA_RS = QFA_RS * (1 + k_sism_V)
                        End If
                        If ic = 8 And QValle > 0 Then
                            QFA_RS = QFA_RS * (1 - RIB_k_sism_V)
                        End If
                        If ic = 9 And QValle > 0 Then
                            QFA_RS = QFA_RS * (1 + RIB_k_sism_V)
                        End If


                        ' For a negative surcharge the vertical seismic factors are reversed
                        ' relative to a positive one: increased in combinations 4, 6 and 8,
                        ' reduced in 5, 7 and 9.
                        If (ic = 4 Or ic = 6) And QValle < 0 Then
                            QFA_RS = QFA_RS * (1 + k_sism_V)
                        End If
                        If (ic = 5 Or ic = 7) And QValle < 0 Then
                            QFA_RS = QFA_RS * (1 - k_sism_V)
                        End If
                        If ic = 8 And QValle < 0 Then
                            QFA_RS = QFA_RS * (1 + RIB_k_sism_V)
                        End If
                        If ic = 9 And QValle < 0 Then
                            QFA_RS = QFA_RS * (1 - RIB_k_sism_V)
                        End If

                        'modificato 30-03-2015
                        QFA_RS = QFA_RS * Coeff
                        ' The factored surcharge acts as downward shear, and its moment uses half
                        ' the loaded length as lever.
                        NRM_Sez_Ant(i_sez, ic) = NRM_Sez_Ant(i_sez, ic) + 0.0
                        TGL_Sez_Ant(i_sez, ic) = TGL_Sez_Ant(i_sez, ic) - QFA_RS
                        MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) - QFA_RS * S_FAnt_C / 2
                    End If
                End If
PP04:
                'terreno a reazione, secondo uno schema lineare, solo su sezioni sotto monte muro
                'successivo alla prima
                If X_Alfa <= X(1, 1) + Tolleranza Then GoTo PP05
                ' Base reactions apply only to sections past the footprint start X(1,1). A section
                ' at or before it skips straight to the uplift.
                Select Case i_micro
                    ' Without micropiles, the ground reaction is a linear stress diagram over the
                    ' footprint of length Lungh_sez, with X_Alfa used as the distance from the
                    ' footprint start. Ascissa is the eccentricity of X_RISULTANTE(ic) from the
                    ' footprint middle. With |e| ≥ L/2 nothing is added or stored. With |e| ≤ L/6
                    ' the diagram is a full trapezoid, SigmaT_Valle at 0 and SigmaT_Monte at L.
                    ' Otherwise it is a triangle vanishing at X_SigmaT_Valle or X_SigmaT_Monte.
                    Case 0                                                                          'senza micropali
                        Lungh_sez = X(1, 2) - X(1, 1)
                        Ascissa = Lungh_sez / 2 - X_RISULTANTE(ic)
                        Select Case Math.Abs(Ascissa)
                            Case Is >= Lungh_sez / 2
                                A_min = 0 : A_res = 0
                                GoTo PP05
                            Case Is <= Lungh_sez / 6
                                ' Example: L = 3 and the resultant at 1.2 give e = 0.3 ≤ 0.5. With
                                ' SigmaT_Valle = 100, SigmaT_Monte = 40 and X_Alfa = 1, the stress
                                ' at the section is 80, the reaction (80 + 100)/2 = 90, and Ax =
                                ' (40 + 3.33)/90 ≈ 0.48. The horizontal reaction is the share
                                ' X_Alfa/L of RISULTANTE_H, reduced by Fatt_sic_Sciv when that is
                                ' below 1.
                                If Ascissa >= 0 Then
                                    SigmaT_M = SigmaT_Monte(ic) + (SigmaT_Valle(ic) - SigmaT_Monte(ic)) / Lungh_sez * (Lungh_sez - X_Alfa)
                                    A_min = (SigmaT_M + SigmaT_Valle(ic)) / 2 * X_Alfa
                                    Ax = SigmaT_M * X_Alfa ^ 2 / 2
                                    Ax = Ax + (SigmaT_Valle(ic) - SigmaT_M) * X_Alfa ^ 2 / 6
                                    Ax = Ax / A_min
                                    A_res = (RISULTANTE_H(ic) / Lungh_sez) * X_Alfa
                                    If Fatt_sic_Sciv(ic) < 1 Then A_res = A_res * Fatt_sic_Sciv(ic)
                                End If
                                ' The same trapezoid is used for e < 0, but its centroid is built
                                ' from the ordinate at 0, with the excess triangle placed at two
                                ' thirds of X_Alfa.
                                If Ascissa < 0 Then
                                    SigmaT_M = SigmaT_Valle(ic) + (SigmaT_Monte(ic) - SigmaT_Valle(ic)) / Lungh_sez * X_Alfa
                                    A_min = (SigmaT_M + SigmaT_Valle(ic)) / 2 * X_Alfa
                                    Ax = SigmaT_Valle(ic) * X_Alfa ^ 2 / 2
                                    Ax = Ax + (SigmaT_M - SigmaT_Valle(ic)) * X_Alfa ^ 2 / 3
                                    Ax = Ax / A_min
                                    A_res = RISULTANTE_H(ic) / Lungh_sez * X_Alfa
                                    If Fatt_sic_Sciv(ic) < 1 Then A_res = A_res * Fatt_sic_Sciv(ic)
                                End If
                            Case Else
                                ' Partial contact with e < 0: stress rises from zero at
                                ' X_SigmaT_Valle to SigmaT_Monte at L. A section before the zero
                                ' point takes nothing. Otherwise it takes the triangle up to
                                ' X_Alfa, with centroid a third of its base back from X_Alfa, and
                                ' a horizontal share in proportion to the contact length covered.
                                If Ascissa < 0 Then
                                    If X_SigmaT_Valle(ic) >= X_Alfa Then A_min = 0 : A_res = 0
                                    If X_SigmaT_Valle(ic) < X_Alfa Then
                                        SigmaT_M = SigmaT_Monte(ic) / (Lungh_sez - X_SigmaT_Valle(ic)) * (X_Alfa - X_SigmaT_Valle(ic))
                                        A_min = SigmaT_M / 2 * (X_Alfa - X_SigmaT_Valle(ic))
                                        Ax = X_Alfa - (X_Alfa - X_SigmaT_Valle(ic)) / 3
                                        A_res = (RISULTANTE_H(ic) / (Lungh_sez - X_SigmaT_Valle(ic))) * (X_Alfa - X_SigmaT_Valle(ic))
                                        If Fatt_sic_Sciv(ic) < 1 Then A_res = A_res * Fatt_sic_Sciv(ic)
                                    End If
                                End If
                                ' Partial contact with e > 0: stress falls from SigmaT_Valle at 0
                                ' to zero at X_SigmaT_Monte. Past that point the section takes the
                                ' whole triangle and the whole RISULTANTE_H; before it, a
                                ' trapezoid and a proportional share.
                                If Ascissa > 0 Then
                                    If X_SigmaT_Monte(ic) <= X_Alfa Then
                                        A_min = SigmaT_Valle(ic) / 2 * X_SigmaT_Monte(ic)
                                        Ax = X_SigmaT_Monte(ic) / 3
                                        A_res = RISULTANTE_H(ic)
                                        If Fatt_sic_Sciv(ic) < 1 Then A_res = A_res * Fatt_sic_Sciv(ic)
                                    End If
                                    If X_SigmaT_Monte(ic) > X_Alfa Then
                                        SigmaT_M = SigmaT_Valle(ic) / X_SigmaT_Monte(ic) * (X_SigmaT_Monte(ic) - X_Alfa)
                                        A_min = (SigmaT_M + SigmaT_Valle(ic)) / 2 * X_Alfa
                                        Ax = SigmaT_M * X_Alfa ^ 2 / 2
                                        Ax = Ax + (SigmaT_Valle(ic) - SigmaT_M) * X_Alfa ^ 2 / 6
                                        Ax = Ax / A_min
                                        A_res = (RISULTANTE_H(ic) / X_SigmaT_Monte(ic)) * X_Alfa
                                        If Fatt_sic_Sciv(ic) < 1 Then A_res = A_res * Fatt_sic_Sciv(ic)
                                    End If
                                End If
                        End Select

                        ' The vertical reaction pushes up: shear gains +A_min, with moment lever
                        ' X_Alfa − Ax. The horizontal reaction acts at the base, so its lever is
                        ' half the section height. The values are also kept in ART_V, ART_H and
                        ' AX_RTV.
                        NRM_Sez_Ant(i_sez, ic) = NRM_Sez_Ant(i_sez, ic) + A_res
                        TGL_Sez_Ant(i_sez, ic) = TGL_Sez_Ant(i_sez, ic) + A_min
                        MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) + A_min * (X_Alfa - Ax) - A_res * (Y2_Sez_Ant(i_sez) - Y1_Sez_Ant(i_sez)) / 2
                        ART_V(i_sez, ic) = A_min
                        ART_H(i_sez, ic) = A_res
                        AX_RTV(i_sez, ic) = Ax

                    ' With micropiles, each pile row left of the section contributes two parts.
                    ' One is a horizontal share of Azione_Sciv split between rows in inverse
                    ' proportion to iv_Micro and im_Micro. The other is the row's own vertical
                    ' action divided by the same value. Each part is reduced by its factor when
                    ' that is below 1. Example: Azione_Sciv = 100, im_Micro = 2, iv_Micro = 3 give
                    ' 100/(1/2 + 1/3) = 120, so 40 to the xv_Micro row and 60 to the xm_Micro row.
                    Case 1                                             'caso di micropali (terreno a riposo)

                        'I micropali assorbono parte della spinta ST a molle 

                        'Componente verticale (A_minV) 
                        'Con cedimenti differenziali a valle fra la fondazione monte-valle:
                        If xv_Micro >= X_Alfa Then A_resV = 0 : A_minV = 0
                        ' A row at or right of the section contributes zero, so its lever, the
                        ' pile abscissa, has no effect there.
                        If xv_Micro < X_Alfa Then
                            A_resV = Azione_Sciv(ic) / (1 / im_Micro + (1 / iv_Micro))
                            A_resV = A_resV / iv_Micro
                            '1 contando dal muro e spostandosi verso valle
                            A_minV = Azione_su_Pali_Valle(ic)
                            A_minV = A_minV / iv_Micro

                            If Fatt_sic_Sciv(ic) < 1 Then A_resV = A_resV * Fatt_sic_Sciv(ic)
                            If Fatt_sic_Pali_Valle(ic) < 1 Then A_minV = A_minV * Fatt_sic_Pali_Valle(ic)
                            Dist_mu_asse_P = xv_Micro 'le distanze sono contate a partire da x_micro
                            'dal muro verso valle
                        End If
                        NRM_Sez_Ant(i_sez, ic) = NRM_Sez_Ant(i_sez, ic) + A_resV
                        TGL_Sez_Ant(i_sez, ic) = TGL_Sez_Ant(i_sez, ic) + A_minV

                        MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) + A_minV * (X_Alfa - Dist_mu_asse_P) - A_resV * (Y2_Sez_Ant(i_sez) - Y1_Sez_Ant(i_sez)) / 2
                        ARP_VV(i_sez, ic) = A_minV
                        ARP_HV(i_sez, ic) = A_resV

                        If xm_Micro >= X_Alfa Then A_resV = 0 : A_minV = 0
                        If xm_Micro < X_Alfa Then
                            A_resV = Azione_Sciv(ic) / (1 / im_Micro + (1 / iv_Micro))
                            A_resV = A_resV / im_Micro                      '1 contando dal muro e spostandosi verso valle
                            A_minV = Azione_su_Pali_Monte(ic)
                            A_minV = A_minV / im_Micro

                            If Fatt_sic_Sciv(ic) < 1 Then A_resV = A_resV * Fatt_sic_Sciv(ic)
                            If Fatt_sic_Pali_Monte(ic) < 1 Then A_minV = A_minV * Fatt_sic_Pali_Monte(ic)
                            Dist_mu_asse_P = xm_Micro
                        End If
                        NRM_Sez_Ant(i_sez, ic) = NRM_Sez_Ant(i_sez, ic) + A_resV
                        TGL_Sez_Ant(i_sez, ic) = TGL_Sez_Ant(i_sez, ic) + A_minV
                        MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) + A_minV * (X_Alfa - Dist_mu_asse_P) - A_resV * (Y2_Sez_Ant(i_sez) - Y1_Sez_Ant(i_sez)) / 2
                        ARP_V(i_sez, ic) = A_minV
                        ARP_H(i_sez, ic) = A_resV
                End Select
PP05:
                'Caso di falda:
                'spinta assorbita solo dall intera impronta corrispondente alla sezione corrente.
                'oppure un contributo dell armatura - non considerato-.
                If Hw > 0 Or HwA > 0 Then
                    ' Uplift applies when any water level is set and Considera_Sottospinta is 1,
                    ' only past the footprint start. Base pressure varies linearly from SigV_W1 at
                    ' 0 to Sig_W1 at the footprint end and is integrated up to X_Alfa as a
                    ' rectangle (lever X_Alfa/2 from the section) and a triangle (lever X_Alfa/3).
                    ' Example: 10 and 40, L = 3, X_Alfa = 1 give 20 at the section, forces 10 + 5,
                    ' moment 6.67, AX_RW ≈ 0.44.
                    If Considera_Sottospinta = 1 Then
                        If X_Alfa > X(1, 1) + Tolleranza Then  'conio valle non sottospinto	
                            Lungh_sez = X(1, 2) - X(1, 1)    'lungo intera impronta
                            If ic <= 7 Then
                                SigV_W1 = SigV_W1_Stat(ic)
                                Sig_W1 = Sig_W1_Stat(ic, 1)
                            End If
                            ' Combinations up to 7 read the static water arrays and 8–9 the RIB
                            ' ones.
                            If ic >= 8 And ic <= 9 Then
                                SigV_W1 = RIB_SigV_W1_Stat(ic)
                                Sig_W1 = RIB_Sig_W1_Stat(ic, 1)
                            End If
                            A_max = X_Alfa / Lungh_sez * (Sig_W1 - SigV_W1) + SigV_W1
                            A_min = SigV_W1 * X_Alfa : Ax_W = X_Alfa / 2 : A_mean = (A_max - SigV_W1) * X_Alfa / 2                      '(AREA 0 E I BARICENTRO)
                            Bx = X_Alfa / 3
                            TGL_Sez_Ant(i_sez, ic) = TGL_Sez_Ant(i_sez, ic) + A_min + A_mean                             ' solo verticale
                            MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) + A_min * Ax_W + A_mean * Bx
                            ARW_V(i_sez, ic) = A_min + A_mean
                            AX_RW(i_sez, ic) = (A_min * Ax_W + A_mean * Bx) / (A_min + A_mean)       'Xg risultante
                        End If
                    End If
                End If

                ' spinta del terreno sul paramento anteriore


                'inserita controllo per microprocedura
                If Considera_Terreno_Anteriore = True Then
                    ' Passive thrust on this section follows the same cases as section zero, but
                    ' against the band Y1_Min_Generale to Y2_Max_Generale widened by this
                    ' section's bottom and top. The vertical component's lever is measured from
                    ' X_Sez_Ant(i_sez). The band carries over to later sections and combinations
                    ' except where the groundwater block resets it.
                    If Considera_Resistenza_Passiva = True Then
                        If Spinte_ko = 1 Then
                            If Numstrati_Ant > 0 Then
                                If Nro_SegmA > 0 Then
                                    Y_Baric_Ancora = (Y1_Sez_Ant(i_sez) + Y2_Sez_Ant(i_sez)) / 2
                                    If Y1_Sez_Ant(i_sez) < Y1_Min_Generale Then Y1_Min_Generale = Y1_Sez_Ant(i_sez)
                                    If Y2_Sez_Ant(i_sez) > Y2_Max_Generale Then Y2_Max_Generale = Y2_Sez_Ant(i_sez)
                                    For i = 1 To Nro_SegmA
                                        T_Mon = 0 : N_mon = 0 : M_mon = 0
                                        Emme = y1_SegmA(i) : Emmec = y2_SegmA(i)
                                        If ic <= 3 Then
                                            SV_Est1 = SigmaVR_Stat_ris1(ic, i)
                                            SV_Est2 = SigmaVR_Stat_ris2(ic, i)
                                            SV_EstT = SV_Stat_FT(ic, i)
                                            SV_EstX = SV_Stat_FX(ic, i)
                                            SV_EstY = SV_Stat_FY(ic, i)
                                            SV_Est_Ax = XminMuro
                                            SV_Est_AT = SV_Stat_Py(ic, i)
                                        End If
                                        If ic >= 4 And ic <= 7 Then
                                            SV_Est1 = SigmaVR_Sism_ris1(ic, i)
                                            SV_Est2 = SigmaVR_Sism_ris2(ic, i)
                                            SV_EstT = SV_Sism_FT(ic, i)
                                            SV_EstX = SV_Sism_FX(ic, i)
                                            SV_EstY = SV_Sism_FY(ic, i)
                                            SV_Est_Ax = XminMuro
                                            SV_Est_AT = SV_Sism_Py(ic, i)
                                        End If
                                        If ic >= 8 And ic <= 9 And Spinte_ko = 0 Then
                                            SV_Est1 = RIB_SigmaVR_Sism_ris1(ic, i)
                                            SV_Est2 = RIB_SigmaVR_Sism_ris2(ic, i)
                                            SV_EstT = RIB_SV_Sism_FT(ic, i)
                                            SV_EstX = RIB_SV_Sism_FX(ic, i)
                                            SV_EstY = RIB_SV_Sism_FY(ic, i)
                                            SV_Est_Ax = XminMuro
                                            SV_Est_AT = RIB_SV_Sism_Py(ic, i)
                                        End If
                                        'Sollecitazione diagramma trapezio (esterna al conio)
                                        If Emmec <= (Y1_Min_Generale + Tolleranza) Then GoTo PP06
                                        If Emme >= (Y2_Max_Generale - Tolleranza) Then GoTo PP06
                                        If Emme >= (Y1_Min_Generale - Tolleranza) And Emmec <= (Y2_Max_Generale + Tolleranza) Then
                                            T_Mon = SV_EstX : N_mon = SV_EstY
                                            M_mon = N_mon * (SV_Est_Ax - X_Sez_Ant(i_sez)) + T_Mon * (SV_Est_AT - Y_Baric_Ancora)
                                            TGL_Sez_Ant(i_sez, ic) = TGL_Sez_Ant(i_sez, ic) + N_mon
                                            NRM_Sez_Ant(i_sez, ic) = NRM_Sez_Ant(i_sez, ic) + T_Mon
                                            MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) + M_mon
                                        ElseIf Emme <= (Y1_Min_Generale + Tolleranza) And Emmec >= (Y2_Max_Generale - Tolleranza) Then
                                            'Sollecitazione diagramma triangolare (comprende tutto il diagramma trapezio)
                                            SigmaT_Mon = SV_Est2 + (SV_Est1 - SV_Est2) / (Emmec - Emme) * (Emmec - Y2_Max_Generale)
                                            SigmaT_Val = SV_Est2 + (SV_Est1 - SV_Est2) / (Emmec - Emme) * (Emmec - Y1_Min_Generale)
                                            T_Mon = (SigmaT_Mon + SigmaT_Val) / 2 * (Y2_Max_Generale - Y1_Min_Generale)
                                            SV_Est_AT = SigmaT_Mon * (Y2_Max_Generale - Y1_Min_Generale) * (Y2_Max_Generale - Y1_Min_Generale) / 2
                                            SV_Est_AT = SV_Est_AT + (SigmaT_Val - SigmaT_Mon) * (Y2_Max_Generale - Y1_Min_Generale) / 2 * (Y2_Max_Generale - Y1_Min_Generale) / 3
                                            SV_Est_AT = SV_Est_AT / (SigmaT_Mon * (Y2_Max_Generale - Y1_Min_Generale) + (SigmaT_Val - SigmaT_Mon) * (Y2_Max_Generale - Y1_Min_Generale) / 2)
                                            N_mon = T_Mon * (SV_EstY / SV_EstT)
                                            T_Mon = T_Mon * (SV_EstX / SV_EstT)
                                            M_mon = N_mon * (SV_Est_Ax - X_Sez_Ant(i_sez)) + T_Mon * (SV_Est_AT - Y_Baric_Ancora)
                                            TGL_Sez_Ant(i_sez, ic) = TGL_Sez_Ant(i_sez, ic) + N_mon
                                            NRM_Sez_Ant(i_sez, ic) = NRM_Sez_Ant(i_sez, ic) + T_Mon
                                            MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) + M_mon
                                        ElseIf Emme < (Y1_Min_Generale - Tolleranza) And Emmec < (Y2_Max_Generale - Tolleranza) Then
                                            'Sollecitazione diagramma triangolare (comprende tutto il diagramma trapezio)
                                            SigmaT_Mon = SV_Est2
                                            SigmaT_Val = SV_Est2 + (SV_Est1 - SV_Est2) / (Emmec - Emme) * (Emmec - Y1_Min_Generale)
                                            T_Val = (SigmaT_Mon + SigmaT_Val) / 2 * (Emmec - Y1_Min_Generale)
                                            SV_Est_AT = SigmaT_Mon * (Emmec - Y1_Min_Generale) * (Emmec - Y1_Min_Generale) / 2
                                            SV_Est_AT = SV_Est_AT + (SigmaT_Val - SigmaT_Mon) * (Emmec - Y1_Min_Generale) / 2 * (Emmec - Y1_Min_Generale) / 3
                                            SV_Est_AT = SV_Est_AT / (SigmaT_Mon * (Emmec - Y1_Min_Generale) + (SigmaT_Val - SigmaT_Mon) * (Emmec - Y1_Min_Generale) / 2)
                                            N_Val = T_Val * (SV_EstY / SV_EstT)
                                            T_Val = T_Val * (SV_EstX / SV_EstT)
                                            N_mon = N_mon + N_Val
                                            T_Mon = T_Mon + T_Val
                                            M_mon = M_mon + N_mon * (SV_Est_Ax - X_Sez_Ant(i_sez)) + T_Mon * (SV_Est_AT - Y_Baric_Ancora)
                                            TGL_Sez_Ant(i_sez, ic) = TGL_Sez_Ant(i_sez, ic) + N_mon
                                            NRM_Sez_Ant(i_sez, ic) = NRM_Sez_Ant(i_sez, ic) + T_Mon
                                            MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) + M_mon
                                        ElseIf Emme > (Y1_Min_Generale + Tolleranza) And Emmec > (Y2_Max_Generale + Tolleranza) Then
                                            'Sollecitazione diagramma triangolare (comprende tutto il diagramma trapezio)
                                            SigmaT_Val = SV_Est1
                                            SigmaT_Mon = SV_Est2 + (SV_Est1 - SV_Est2) / (Emmec - Emme) * (Emmec - Y2_Max_Generale)
                                            TT_Mon = (SigmaT_Mon + SigmaT_Val) / 2 * (Y2_Max_Generale - Emme)
                                            SV_Est_AT = SigmaT_Mon * (Y2_Max_Generale - Emme) * (Y2_Max_Generale - Emme) / 2
                                            SV_Est_AT = SV_Est_AT + (SigmaT_Val - SigmaT_Mon) * (Y2_Max_Generale - Emme) / 2 * (Y2_Max_Generale - Emme) / 3
                                            SV_Est_AT = SV_Est_AT / (SigmaT_Mon * (Y2_Max_Generale - Emme) + (SigmaT_Val - SigmaT_Mon) * (Y2_Max_Generale - Emme) / 2)
                                            NN_Mon = TT_Mon * (SV_EstY / SV_EstT)
                                            TT_Mon = TT_Mon * (SV_EstX / SV_EstT)
                                            N_mon = N_mon + NN_Mon
                                            T_Mon = T_Mon + TT_Mon
                                            M_mon = M_mon + N_mon * (SV_Est_Ax - X_Sez_Ant(i_sez)) + T_Mon * (SV_Est_AT - Y_Baric_Ancora)
                                            TGL_Sez_Ant(i_sez, ic) = TGL_Sez_Ant(i_sez, ic) + N_mon
                                            NRM_Sez_Ant(i_sez, ic) = NRM_Sez_Ant(i_sez, ic) + T_Mon
                                            MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) + M_mon
                                        End If
PP06:
                                    Next i
                                End If
                            End If
                        End If
                    End If
                End If
                'in presenza di falda
                If HwA > Y1_Sez_Ant(i_sez) + Tolleranza Then
                    ' Groundwater on this section uses the same hydrostatic split as section zero,
                    ' over the combined height of section zero and this section. This resets the
                    ' band to those two sections. Its moment pole is this section's mid-height.
                    Y1_Min_Generale = Y1_Sez_Ant(0) : Y2_Max_Generale = Y2_Sez_Ant(0)
                    If Y1_Sez_Ant(i_sez) < Y1_Min_Generale Then Y1_Min_Generale = Y1_Sez_Ant(i_sez)
                    If Y2_Sez_Ant(i_sez) > Y2_Max_Generale Then Y2_Max_Generale = Y2_Sez_Ant(i_sez)
                    HwC = HwA - Y1_Min_Generale
                    HwS = HwA - Y2_Max_Generale : If HwS < 0 Then HwS = 0
                    SigmaT_Mon = Gw * HwC : SigmaT_Val = Gw * HwS
                    A_min = SigmaT_Val * (HwC - HwS)
                    Im = (SigmaT_Mon - SigmaT_Val) * (HwC - HwS) / 2
                    TT_Mon = A_min + Im
                    T_Mon = A_min * (Y1_Min_Generale + (HwC - HwS) / 2 - Y_Baric_Ancora)
                    T_Mon = T_Mon + Im * (Y1_Min_Generale + (HwC - HwS) / 3 - Y_Baric_Ancora)
                    If ic = 1 Then Coeff = A1_1
                    If ic = 2 Then Coeff = A2_1
                    If ic = 3 Then Coeff = EQU_1
                    If ic > 3 Then Coeff = CSI2(1)
                    TT_Mon = TT_Mon * Coeff : T_Mon = T_Mon * Coeff
                    If ic = 4 Or ic = 6 Then
                        TT_Mon = TT_Mon * (1 - k_sism_V)
                        T_Mon = T_Mon * (1 - k_sism_V)
                    End If
                    If ic = 5 Or ic = 7 Then
                        TT_Mon = TT_Mon * (1 + k_sism_V)
                        T_Mon = T_Mon * (1 + k_sism_V)
                    End If
                    If ic = 8 Then
                        TT_Mon = TT_Mon * (1 - RIB_k_sism_V)
                        T_Mon = T_Mon * (1 - RIB_k_sism_V)
                    End If
                    If ic = 9 Then
                        TT_Mon = TT_Mon * (1 + RIB_k_sism_V)
                        T_Mon = T_Mon * (1 + RIB_k_sism_V)
                    End If
                    NRM_Sez_Ant(i_sez, ic) = NRM_Sez_Ant(i_sez, ic) + TT_Mon
                    MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) + T_Mon
                End If


                ' forze orizzontali agenti localmente su ciascun elemento

                Dim Xss As Single
                ' A box around all sections, widened by 0.01 on every side, selects which user
                ' loads count. Because Ys and Yd start at 0, the box always spans y = 0.
                Xss = X_Sez_Ant(0) - 0.01
                Dim Xsd As Single
                Xsd = X_Sez_Ant(N_Sezioni_Ant) + 0.01
                Dim Ys As Single
                Ys = 0
                Dim Yd As Single
                Yd = 0

                For i = 0 To N_Sezioni_Ant
                    If Y1_Sez_Ant(i) < Ys Then Ys = Y1_Sez_Ant(i)
                    If Y2_Sez_Ant(i) > Yd Then Yd = Y2_Sez_Ant(i)
                Next i

                Ys = Ys - 0.01
                Yd = Yd + 0.01

                'componenti orizzontali agenti sugli elementi (FX, FY):
                'carichi distribuiti orizzontali 

                If Num_FX > 0 Then
                    ' Horizontal loads FX anywhere in the box, including right of the section,
                    ' enter the axial force. The factor follows the sign of FX × y_FX, or of FX
                    ' when that product is zero: negative takes the even factors, positive the odd
                    ' ones, with _6 as fallback.
                    For i = 1 To Num_FX
                        If x_FX(i) < Xss Or x_FX(i) > Xsd Then GoTo PP07
                        If y_FX(i) < Ys Or y_FX(i) > Yd Then GoTo PP07
                        SforzoAssiale = FX(i)
                        Braccio = y_FX(i)
                        Momento = SforzoAssiale * Braccio
                        Select Case ic
                            Case 1
                                Coeff = A1_6
                                If Momento < 0 Or (Momento = 0 And SforzoAssiale < 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then Coeff = A1_2
                                    If Tipo_FX(i) = Tipo_Forza(2) Then Coeff = A1_4
                                    If Tipo_FX(i) = Tipo_Forza(3) Then Coeff = A1_6
                                    If Tipo_FX(i) = Tipo_Forza(4) Then Coeff = A1_8
                                End If
                                If Momento > 0 Or (Momento = 0 And SforzoAssiale > 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then Coeff = A1_1
                                    If Tipo_FX(i) = Tipo_Forza(2) Then Coeff = A1_3
                                    If Tipo_FX(i) = Tipo_Forza(3) Then Coeff = A1_5
                                    If Tipo_FX(i) = Tipo_Forza(4) Then Coeff = A1_7
                                End If
                            Case 2
                                Coeff = A2_6
                                If Momento < 0 Or (Momento = 0 And SforzoAssiale < 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then Coeff = A2_2
                                    If Tipo_FX(i) = Tipo_Forza(2) Then Coeff = A2_4
                                    If Tipo_FX(i) = Tipo_Forza(3) Then Coeff = A2_6
                                    If Tipo_FX(i) = Tipo_Forza(4) Then Coeff = A2_8
                                End If
                                If Momento > 0 Or (Momento = 0 And SforzoAssiale > 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then Coeff = A2_1
                                    If Tipo_FX(i) = Tipo_Forza(2) Then Coeff = A2_3
                                    If Tipo_FX(i) = Tipo_Forza(3) Then Coeff = A2_5
                                    If Tipo_FX(i) = Tipo_Forza(4) Then Coeff = A2_7
                                End If
                            Case 3
                                Coeff = EQU_6
                                If Momento < 0 Or (Momento = 0 And SforzoAssiale < 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then Coeff = EQU_2
                                    If Tipo_FX(i) = Tipo_Forza(2) Then Coeff = EQU_4
                                    If Tipo_FX(i) = Tipo_Forza(3) Then Coeff = EQU_6
                                    If Tipo_FX(i) = Tipo_Forza(4) Then Coeff = EQU_8
                                End If
                                If Momento > 0 Or (Momento = 0 And SforzoAssiale > 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then Coeff = EQU_1
                                    If Tipo_FX(i) = Tipo_Forza(2) Then Coeff = EQU_3
                                    If Tipo_FX(i) = Tipo_Forza(3) Then Coeff = EQU_5
                                    If Tipo_FX(i) = Tipo_Forza(4) Then Coeff = EQU_7
                                End If
                            ' Seismic combinations use the load's own Csi2_FX, except positive
                            ' type 3 loads, which get 0; CSI2(3) applies when no type matches.
                            Case Is > 3
                                Coeff = CSI2(3)
                                If Momento < 0 Or (Momento = 0 And SforzoAssiale < 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then Coeff = Csi2_FX(i)
                                    If Tipo_FX(i) = Tipo_Forza(2) Then Coeff = Csi2_FX(i)
                                    If Tipo_FX(i) = Tipo_Forza(3) Then Coeff = Csi2_FX(i)
                                    If Tipo_FX(i) = Tipo_Forza(4) Then Coeff = Csi2_FX(i)
                                End If
                                If Momento > 0 Or (Momento = 0 And SforzoAssiale > 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then Coeff = Csi2_FX(i)
                                    If Tipo_FX(i) = Tipo_Forza(2) Then Coeff = Csi2_FX(i)
                                    If Tipo_FX(i) = Tipo_Forza(3) Then Coeff = 0
                                    If Tipo_FX(i) = Tipo_Forza(4) Then Coeff = Csi2_FX(i)
                                End If
                        End Select
                        SforzoAssiale = SforzoAssiale * Coeff
                        ' After factoring, the moment lever is the load height minus the section
                        ' mid-height.
                        Braccio = y_FX(i) - (Y1_Sez_Ant(i_sez) + Y2_Sez_Ant(i_sez)) / 2
                        Momento = SforzoAssiale * Braccio
                        NRM_Sez_Ant(i_sez, ic) = NRM_Sez_Ant(i_sez, ic) + SforzoAssiale
                        MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) + Momento
PP07:
                    Next i
                End If

                ' carichi concentrati orizzontali 
                If Num_FY > 0 Then
                    ' FY loads count only between the box start and X_Alfa, and they enter the
                    ' shear. Their sign test mirrors the FX one: a positive FY × x_FY selects the
                    ' even factors.
                    For i = 1 To Num_FY

                        If x_FY(i) < Xss Or x_FY(i) > X_Alfa Then GoTo PP08
                        If y_FY(i) < Ys Or y_FY(i) > Yd Then GoTo PP08
                        SforzoAssiale = FY(i)
                        Braccio = x_FY(i)                               'al contrario di X_FX
                        Momento = SforzoAssiale * Braccio

                        Select Case ic
                            Case 1
                                Coeff = A1_6
                                If Momento > 0 Or (Momento = 0 And SforzoAssiale < 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then Coeff = A1_2
                                    If Tipo_FY(i) = Tipo_Forza(2) Then Coeff = A1_4
                                    If Tipo_FY(i) = Tipo_Forza(3) Then Coeff = A1_6
                                    If Tipo_FY(i) = Tipo_Forza(4) Then Coeff = A1_8
                                End If
                                If Momento < 0 Or (Momento = 0 And SforzoAssiale > 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then Coeff = A1_1
                                    If Tipo_FY(i) = Tipo_Forza(2) Then Coeff = A1_3
                                    If Tipo_FY(i) = Tipo_Forza(3) Then Coeff = A1_5
                                    If Tipo_FY(i) = Tipo_Forza(4) Then Coeff = A1_7
                                End If
                            Case 2
                                Coeff = A2_6
                                If Momento > 0 Or (Momento = 0 And SforzoAssiale < 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then Coeff = A2_2
                                    If Tipo_FY(i) = Tipo_Forza(2) Then Coeff = A2_4
                                    If Tipo_FY(i) = Tipo_Forza(3) Then Coeff = A2_6
                                    If Tipo_FY(i) = Tipo_Forza(4) Then Coeff = A2_8
                                End If
                                If Momento < 0 Or (Momento = 0 And SforzoAssiale > 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then Coeff = A2_1
                                    If Tipo_FY(i) = Tipo_Forza(2) Then Coeff = A2_3
                                    If Tipo_FY(i) = Tipo_Forza(3) Then Coeff = A2_5
                                    If Tipo_FY(i) = Tipo_Forza(4) Then Coeff = A2_7
                                End If
                            Case 3
                                Coeff = EQU_6
                                If Momento > 0 Or (Momento = 0 And SforzoAssiale < 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then Coeff = EQU_2
                                    If Tipo_FY(i) = Tipo_Forza(2) Then Coeff = EQU_4
                                    If Tipo_FY(i) = Tipo_Forza(3) Then Coeff = EQU_6
                                    If Tipo_FY(i) = Tipo_Forza(4) Then Coeff = EQU_8
                                End If
                                If Momento < 0 Or (Momento = 0 And SforzoAssiale > 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then Coeff = EQU_1
                                    If Tipo_FY(i) = Tipo_Forza(2) Then Coeff = EQU_3
                                    If Tipo_FY(i) = Tipo_Forza(3) Then Coeff = EQU_5
                                    If Tipo_FY(i) = Tipo_Forza(4) Then Coeff = EQU_7
                                End If
                            Case Is > 3
                                Coeff = CSI2(3)
                                If Momento > 0 Or (Momento = 0 And SforzoAssiale < 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then Coeff = Csi2_FY(i)
                                    If Tipo_FY(i) = Tipo_Forza(2) Then Coeff = Csi2_FY(i)
                                    If Tipo_FY(i) = Tipo_Forza(3) Then Coeff = Csi2_FY(i)
                                    If Tipo_FY(i) = Tipo_Forza(4) Then Coeff = Csi2_FY(i)
                                End If
                                If Momento < 0 Or (Momento = 0 And SforzoAssiale > 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then Coeff = Csi2_FY(i)
                                    If Tipo_FY(i) = Tipo_Forza(2) Then Coeff = Csi2_FY(i)
                                    If Tipo_FY(i) = Tipo_Forza(3) Then Coeff = 0
                                    If Tipo_FY(i) = Tipo_Forza(4) Then Coeff = Csi2_FY(i)
                                End If
                        End Select
                        SforzoAssiale = SforzoAssiale * Coeff

                        ' Moment = −F·(x_FY − X_Alfa). Example: F = 10, x_FY = 0.5, X_Alfa = 1.2
                        ' and factor 1.5 give shear +15 and moment +10.5.
                        Braccio = x_FY(i) - X_Alfa
                        Momento = -SforzoAssiale * Braccio

                        TGL_Sez_Ant(i_sez, ic) = TGL_Sez_Ant(i_sez, ic) + SforzoAssiale
                        MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) + Momento
PP08:
                    Next i
                End If
                ' Carichi concentrati verticali

                If Num_Ce > 0 Then
                    ' Concentrated couples Ce between the box start and X_Alfa add directly to the
                    ' moment, factored by their sign (negative takes the even factors) and type.
                    ' Zero values are skipped before any factor is chosen.
                    For i = 1 To Num_Ce
                        If Ce(i) = 0 Then GoTo PP09
                        If x_Ce(i) < Xss Or x_Ce(i) > X_Alfa Then GoTo PP09
                        If y_Ce(i) < Ys Or y_Ce(i) > Yd Then GoTo PP09
                        Momento = Ce(i)

                        Select Case ic
                            Case 1
                                Coeff = A1_6
                                If Momento < 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then Coeff = A1_2
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then Coeff = A1_4
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then Coeff = A1_6
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then Coeff = A1_8
                                End If
                                If Momento > 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then Coeff = A1_1
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then Coeff = A1_3
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then Coeff = A1_5
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then Coeff = A1_7
                                End If
                            Case 2
                                Coeff = A2_6
                                If Momento < 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then Coeff = A2_2
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then Coeff = A2_4
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then Coeff = A2_6
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then Coeff = A2_8
                                End If
                                If Momento > 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then Coeff = A2_1
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then Coeff = A2_3
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then Coeff = A2_5
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then Coeff = A2_7
                                End If
                            Case 3
                                Coeff = EQU_6
                                If Momento < 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then Coeff = EQU_2
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then Coeff = EQU_4
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then Coeff = EQU_6
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then Coeff = EQU_8
                                End If
                                If Momento > 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then Coeff = EQU_1
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then Coeff = EQU_3
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then Coeff = EQU_5
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then Coeff = EQU_7
                                End If
                            Case Is > 3
                                Coeff = CSI2(3)
                                If Momento < 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then Coeff = Csi2_Ce(i)
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then Coeff = Csi2_Ce(i)
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then Coeff = Csi2_Ce(i)
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then Coeff = Csi2_Ce(i)
                                End If
                                If Momento > 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then Coeff = Csi2_Ce(i)
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then Coeff = Csi2_Ce(i)
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then Coeff = 0
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then Coeff = Csi2_Ce(i)
                                End If
                        End Select

                        ' Only the moment changes; a couple contributes no axial force or shear.
                        Momento = Momento * Coeff
                        MOM_Sez_Ant(i_sez, ic) = MOM_Sez_Ant(i_sez, ic) + Momento

PP09:
                    Next i
                End If
            Next ic
        Next i_sez    'ciclo sezioni


    End Sub


End Module
