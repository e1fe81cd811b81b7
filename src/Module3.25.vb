' Computes load envelopes and the front-soil layer profile for a wall. The three
' Calcola_Invil_MNT_* subs share one scheme: pick a list of load combinations from
' Vedi_TUTTE_Comb_MNT, Normativa and Approccio_Calcolo, then for each section store the largest
' and smallest moment, normal force and shear over that list. Calcola_Profilo_di_Spinta_Passiva
' turns the front soil layers into depth segments y1_SegmA/y2_SegmA. It calls Calcola_XminMuro
' first, for the wall X limit at the layer base, and Calcola_Ymax_Passiva after the water split,
' for the passive depth limit. Both helpers overwrite the spare wall node slot Numnp(1)+1 in X and
' Y at first index 1, so call order decides which node that slot copies.
Imports System.Math

Partial Module Module3

    Public Sub Calcola_Invil_MNT_Elevazione()

        Dim comb, jcomb, ncomb, N_Comb_Print As Single
        Dim ncombJ_Print(), ncombJ As Integer

        Dim JMOM_Max As Single, JMOM_Min As Single, JNRM_Max As Single, JNRM_Min As Single
        Dim JTGL_Max As Single, JTGL_Min As Single

        ' Calcolo INVILUPPO Elevazione
        ncombJ = 3
        ' ReDim gives slots 0 to 9, but only 1 to ncombJ are read; the default list is
        ' combinations 1, 4 and 5.
        ReDim ncombJ_Print(9)
        ncombJ_Print(1) = 1
        ncombJ_Print(2) = 4
        ncombJ_Print(3) = 5
        ' When all combinations are requested, the list depends on the standard; a Normativa other
        ' than the two tested keeps the default three combinations.
        If Vedi_TUTTE_Comb_MNT = True Then
            ' NTC08 approach 1 takes all seven combinations 1 to 7 in order.
            If Normativa = "NTC08" And Approccio_Calcolo = 1 Then
                ' (spostata la combinazione rara alla fine dell'elenco delle combinazioni)
                ncombJ = 7
                ncombJ_Print(1) = 1
                ncombJ_Print(2) = 2
                ncombJ_Print(3) = 3
                ncombJ_Print(4) = 4
                ncombJ_Print(5) = 5
                ncombJ_Print(6) = 6
                ncombJ_Print(7) = 7
            End If
            ' NTC08 approach 2 takes four combinations, leaving out combination 2.
            If Normativa = "NTC08" And Approccio_Calcolo = 2 Then
                ncombJ = 4
                ncombJ_Print(1) = 1
                ncombJ_Print(2) = 3
                ncombJ_Print(3) = 4
                ncombJ_Print(4) = 5
            End If
            ' NTC18 takes six combinations, leaving out 2, 6 and 7.
            If Normativa = "NTC18" Then
                ncombJ = 6
                ncombJ_Print(1) = 1
                ncombJ_Print(2) = 3
                ncombJ_Print(3) = 4
                ncombJ_Print(4) = 5
                ncombJ_Print(5) = 8
                ncombJ_Print(6) = 9
            End If
        End If

        ' One pass per section, indices 0 to N_Tot_Sezioni inclusive; MOM_Sez, N_Sez and TGL_Sez
        ' are indexed as (section, combination).
        For ncomb = 0 To N_Tot_Sezioni

            ' Seeding with the first listed combination instead of zero keeps the envelope right
            ' when all values share a sign: moments -3, -5 and -1 give max -1 and min -5, where a
            ' zero seed would report max 0.
            JMOM_Max = MOM_Sez(ncomb, ncombJ_Print(1))
            JMOM_Min = MOM_Sez(ncomb, ncombJ_Print(1))

            JNRM_Max = N_Sez(ncomb, ncombJ_Print(1))
            JNRM_Min = N_Sez(ncomb, ncombJ_Print(1))

            JTGL_Max = TGL_Sez(ncomb, ncombJ_Print(1))
            JTGL_Min = TGL_Sez(ncomb, ncombJ_Print(1))

            ' The loop starts at 1, so the seed combination is compared with itself again, which
            ' leaves the extremes unchanged.
            For jcomb = 1 To ncombJ

                If MOM_Sez(ncomb, ncombJ_Print(jcomb)) > JMOM_Max Then
                    JMOM_Max = MOM_Sez(ncomb, ncombJ_Print(jcomb))
                End If

                If MOM_Sez(ncomb, ncombJ_Print(jcomb)) < JMOM_Min Then
                    JMOM_Min = MOM_Sez(ncomb, ncombJ_Print(jcomb))
                End If

                If N_Sez(ncomb, ncombJ_Print(jcomb)) > JNRM_Max Then
                    JNRM_Max = N_Sez(ncomb, ncombJ_Print(jcomb))
                End If

                If N_Sez(ncomb, ncombJ_Print(jcomb)) < JNRM_Min Then
                    JNRM_Min = N_Sez(ncomb, ncombJ_Print(jcomb))
                End If

                If TGL_Sez(ncomb, ncombJ_Print(jcomb)) > JTGL_Max Then
                    JTGL_Max = TGL_Sez(ncomb, ncombJ_Print(jcomb))
                End If

                If TGL_Sez(ncomb, ncombJ_Print(jcomb)) < JTGL_Min Then
                    JTGL_Min = TGL_Sez(ncomb, ncombJ_Print(jcomb))
                End If

            Next jcomb

            ' Each section's six extremes go to arrays indexed like the sections, replacing any
            ' earlier results.
            MOM_Elev_Max(ncomb) = JMOM_Max
            MOM_Elev_Min(ncomb) = JMOM_Min

            NRM_Elev_Max(ncomb) = JNRM_Max
            NRM_Elev_Min(ncomb) = JNRM_Min

            TGL_Elev_Max(ncomb) = JTGL_Max
            TGL_Elev_Min(ncomb) = JTGL_Min

        Next ncomb

    End Sub

    ''' <summary>
    ''' Applies the same combination choice and max/min scan to the rear (Spalla) section arrays,
    ''' over sections 0 to N_Sezioni_Post.
    ''' </summary>
    Public Sub Calcola_Invil_MNT_Posteriore()

        Dim comb, jcomb, ncomb, N_Comb_Print As Single
        Dim ncombJ_Print(), ncombJ As Integer

        Dim JMOM_Max As Single, JMOM_Min As Single, JNRM_Max As Single, JNRM_Min As Single
        Dim JTGL_Max As Single, JTGL_Min As Single

        ' Calcolo INVILUPPO Posteriore (Spalla)
        ncombJ = 3
        ReDim ncombJ_Print(9)
        ncombJ_Print(1) = 1
        ncombJ_Print(2) = 4
        ncombJ_Print(3) = 5
        If Vedi_TUTTE_Comb_MNT = True Then
            If Normativa = "NTC08" And Approccio_Calcolo = 1 Then
                ' (spostata la combinazione rara alla fine dell'elenco delle combinazioni)
                ncombJ = 7
                ncombJ_Print(1) = 1
                ncombJ_Print(2) = 2
                ncombJ_Print(3) = 3
                ncombJ_Print(4) = 4
                ncombJ_Print(5) = 5
                ncombJ_Print(6) = 6
                ncombJ_Print(7) = 7
            End If
            If Normativa = "NTC08" And Approccio_Calcolo = 2 Then
                ncombJ = 4
                ncombJ_Print(1) = 1
                ncombJ_Print(2) = 3
                ncombJ_Print(3) = 4
                ncombJ_Print(4) = 5
            End If
            If Normativa = "NTC18" Then
                ncombJ = 6
                ncombJ_Print(1) = 1
                ncombJ_Print(2) = 3
                ncombJ_Print(3) = 4
                ncombJ_Print(4) = 5
                ncombJ_Print(5) = 8
                ncombJ_Print(6) = 9
            End If
        End If

        For ncomb = 0 To N_Sezioni_Post

            JMOM_Max = MOM_Sez_Post(ncomb, ncombJ_Print(1))
            JMOM_Min = MOM_Sez_Post(ncomb, ncombJ_Print(1))

            JNRM_Max = NRM_Sez_Post(ncomb, ncombJ_Print(1))
            JNRM_Min = NRM_Sez_Post(ncomb, ncombJ_Print(1))

            JTGL_Max = TGL_Sez_Post(ncomb, ncombJ_Print(1))
            JTGL_Min = TGL_Sez_Post(ncomb, ncombJ_Print(1))

            For jcomb = 1 To ncombJ

                If MOM_Sez_Post(ncomb, ncombJ_Print(jcomb)) > JMOM_Max Then
                    JMOM_Max = MOM_Sez_Post(ncomb, ncombJ_Print(jcomb))
                End If

                If MOM_Sez_Post(ncomb, ncombJ_Print(jcomb)) < JMOM_Min Then
                    JMOM_Min = MOM_Sez_Post(ncomb, ncombJ_Print(jcomb))
                End If

                If NRM_Sez_Post(ncomb, ncombJ_Print(jcomb)) > JNRM_Max Then
                    JNRM_Max = NRM_Sez_Post(ncomb, ncombJ_Print(jcomb))
                End If

                If NRM_Sez_Post(ncomb, ncombJ_Print(jcomb)) < JNRM_Min Then
                    JNRM_Min = NRM_Sez_Post(ncomb, ncombJ_Print(jcomb))
                End If

                If TGL_Sez_Post(ncomb, ncombJ_Print(jcomb)) > JTGL_Max Then
                    JTGL_Max = TGL_Sez_Post(ncomb, ncombJ_Print(jcomb))
                End If

                If TGL_Sez_Post(ncomb, ncombJ_Print(jcomb)) < JTGL_Min Then
                    JTGL_Min = TGL_Sez_Post(ncomb, ncombJ_Print(jcomb))
                End If

            Next jcomb

            ' Rear extremes are stored per section in the *_Post_Max and *_Post_Min arrays.
            MOM_Post_Max(ncomb) = JMOM_Max
            MOM_Post_Min(ncomb) = JMOM_Min

            NRM_Post_Max(ncomb) = JNRM_Max
            NRM_Post_Min(ncomb) = JNRM_Min

            TGL_Post_Max(ncomb) = JTGL_Max
            TGL_Post_Min(ncomb) = JTGL_Min

        Next ncomb

    End Sub

    ''' <summary>
    ''' Applies the same combination choice and max/min scan to the front section arrays, over
    ''' sections 0 to N_Sezioni_Ant.
    ''' </summary>
    Public Sub Calcola_Invil_MNT_Anteriore()

        Dim comb, jcomb, ncomb, N_Comb_Print As Single
        Dim ncombJ_Print(), ncombJ As Integer

        Dim JMOM_Max As Single, JMOM_Min As Single, JNRM_Max As Single, JNRM_Min As Single
        Dim JTGL_Max As Single, JTGL_Min As Single


        ' Calcolo INVILUPPO Anteriore
        ncombJ = 3
        ReDim ncombJ_Print(9)
        ncombJ_Print(1) = 1
        ncombJ_Print(2) = 4
        ncombJ_Print(3) = 5
        If Vedi_TUTTE_Comb_MNT = True Then
            If Normativa = "NTC08" And Approccio_Calcolo = 1 Then
                ' (spostata la combinazione rara alla fine dell'elenco delle combinazioni)
                ncombJ = 7
                ncombJ_Print(1) = 1
                ncombJ_Print(2) = 2
                ncombJ_Print(3) = 3
                ncombJ_Print(4) = 4
                ncombJ_Print(5) = 5
                ncombJ_Print(6) = 6
                ncombJ_Print(7) = 7
            End If
            If Normativa = "NTC08" And Approccio_Calcolo = 2 Then
                ncombJ = 4
                ncombJ_Print(1) = 1
                ncombJ_Print(2) = 3
                ncombJ_Print(3) = 4
                ncombJ_Print(4) = 5
            End If
            If Normativa = "NTC18" Then
                ncombJ = 6
                ncombJ_Print(1) = 1
                ncombJ_Print(2) = 3
                ncombJ_Print(3) = 4
                ncombJ_Print(4) = 5
                ncombJ_Print(5) = 8
                ncombJ_Print(6) = 9
            End If
        End If

        For ncomb = 0 To N_Sezioni_Ant

            JMOM_Max = MOM_Sez_Ant(ncomb, ncombJ_Print(1))
            JMOM_Min = MOM_Sez_Ant(ncomb, ncombJ_Print(1))

            JNRM_Max = NRM_Sez_Ant(ncomb, ncombJ_Print(1))
            JNRM_Min = NRM_Sez_Ant(ncomb, ncombJ_Print(1))

            JTGL_Max = TGL_Sez_Ant(ncomb, ncombJ_Print(1))
            JTGL_Min = TGL_Sez_Ant(ncomb, ncombJ_Print(1))

            For jcomb = 1 To ncombJ

                If MOM_Sez_Ant(ncomb, ncombJ_Print(jcomb)) > JMOM_Max Then
                    JMOM_Max = MOM_Sez_Ant(ncomb, ncombJ_Print(jcomb))
                End If

                If MOM_Sez_Ant(ncomb, ncombJ_Print(jcomb)) < JMOM_Min Then
                    JMOM_Min = MOM_Sez_Ant(ncomb, ncombJ_Print(jcomb))
                End If

                If NRM_Sez_Ant(ncomb, ncombJ_Print(jcomb)) > JNRM_Max Then
                    JNRM_Max = NRM_Sez_Ant(ncomb, ncombJ_Print(jcomb))
                End If

                If NRM_Sez_Ant(ncomb, ncombJ_Print(jcomb)) < JNRM_Min Then
                    JNRM_Min = NRM_Sez_Ant(ncomb, ncombJ_Print(jcomb))
                End If

                If TGL_Sez_Ant(ncomb, ncombJ_Print(jcomb)) > JTGL_Max Then
                    JTGL_Max = TGL_Sez_Ant(ncomb, ncombJ_Print(jcomb))
                End If

                If TGL_Sez_Ant(ncomb, ncombJ_Print(jcomb)) < JTGL_Min Then
                    JTGL_Min = TGL_Sez_Ant(ncomb, ncombJ_Print(jcomb))
                End If

            Next jcomb

            ' Front extremes are stored per section in the *_Ant_Max and *_Ant_Min arrays.
            MOM_Ant_Max(ncomb) = JMOM_Max
            MOM_Ant_Min(ncomb) = JMOM_Min

            NRM_Ant_Max(ncomb) = JNRM_Max
            NRM_Ant_Min(ncomb) = JNRM_Min

            TGL_Ant_Max(ncomb) = JTGL_Max
            TGL_Ant_Min(ncomb) = JTGL_Min

        Next ncomb

    End Sub

    ''' <summary>
    ''' Builds contiguous depth segments for the front soil, one per layer, drops zero-length ones,
    ''' then splits a segment at the water level HwA and at YmaxPassiva; N_terreno_SegmA keeps each
    ''' segment's layer index.
    ''' </summary>
    Public Sub Calcola_Profilo_di_Spinta_Passiva()

        Dim ncomb As Integer, xprMuroPass As Single, Jproc As Integer, Jmur As Integer, Dit, Dit_Comodo As Single, Ygf As Single
        Dim xprMuroA As Single, Jtrov As Integer, YprA As Single, YgfA As Single, Xgcor As Single
        Dim nstr, nseg, ns, i, k As Integer

        ' Runs first because it sets XminMuro and copies node 1 into slot Numnp(1)+1, where the
        ' node walk below starts.
        Call Calcola_XminMuro()
        ' dati profilo terreno anteriore
        If Numstrati_Ant = 0 Then
            ' With no front layers there are no segments, and Calcola_Ymax_Passiva is not called,
            ' so YmaxPassiva keeps its earlier value.
            Nro_SegmA = 0
        Else
            ' Two spare slots hold the at most two splits below, one at HwA and one at
            ' YmaxPassiva.
            ReDim y1_SegmA(Numstrati_Ant + 2), y2_SegmA(Numstrati_Ant + 2), N_terreno_SegmA(Numstrati_Ant + 2)
            '
            Nro_SegmA = Numstrati_Ant
            '
            y1_SegmA(1) = 0       'terreno male del muro
            '
            Dit = 0
            ' Dit sums the layer thicknesses, so it is the depth of the bottom of layer nstr on
            ' the same axis as the wall Y coordinates.
            For nstr = 1 To Numstrati_Ant
                Dit = Dit + H_Strato_Ant(nstr)
                ' A zero cumulative depth, from leading layers of zero thickness, gives a boundary
                ' at 0 with no slope correction.
                If Dit = 0 Then
                    Ygf = Dit
                Else
                    '
                    ' sposto nodo della generica unita in  x = XmaxPassiva
                    Jproc = Numnp(1) + 1
                    ' Walks the wall nodes downward in index to find X where the wall meets depth
                    ' Dit: an exact node within Tolleranza, or a crossing where node Jmur is above
                    ' Dit and node Jmur-1 below it; if nothing matches, Xgcor keeps its value from
                    ' the previous layer.
                    For Jmur = Jproc To 2 Step -1
                        Jtrov = Jmur - 1
                        If Abs(Y(1, Jmur) - Dit) <= Tolleranza Then
                            Xgcor = X(1, Jmur)
                            Exit For
                        ElseIf Y(1, Jmur) < Dit And Y(1, Jtrov) > Dit Then
                            If X(1, Jmur) = X(1, Jtrov) Then
                                Xgcor = X(1, Jmur)
                                Exit For
                            Else
                                ' Linear interpolation along the edge: with Y(Jmur)=0, Y(Jtrov)=4,
                                ' X(Jmur)=2, X(Jtrov)=1 and Dit=1, Xgcor = 2 + 1/4 * (1 - 2) =
                                ' 1.75.
                                Xgcor = X(1, Jmur) + (Dit - Y(1, Jmur)) / (Y(1, Jtrov) - Y(1, Jmur)) * (X(1, Jtrov) - X(1, Jmur))
                                Exit For
                            End If
                        End If
                    Next Jmur
                    ' A sloped layer bottom is shifted by the horizontal run from XminMuro to
                    ' Xgcor times the tangent of the angle in degrees: Dit=2, Xgcor=1.5,
                    ' XminMuro=1 and 45 degrees give Ygf = 2 + 0.5 * 1 = 2.5.
                    If Alpha_Strato_Ant(nstr) = 0 Then
                        xprMuroA = XminMuro
                        Ygf = Dit
                    Else
                        xprMuroA = XminMuro
                        Ygf = Dit + (Xgcor - xprMuroA) * Tan(Alpha_Strato_Ant(nstr) * PI / 180)
                    End If
                    '
                End If
                ' The bottom of this segment is also the top of the next, so segments stay
                ' contiguous with no gaps.
                y2_SegmA(nstr) = Ygf
                y1_SegmA(nstr + 1) = Ygf
                ' vettore per verifiche pressione neutra
                N_terreno_SegmA(nstr) = nstr
            Next nstr
            '
            If Numstrati_Ant = 1 Then
            Else
                ' riscontro strati con perimetro interno di lunghezza nulla
                nseg = 1
                ' After a removal nseg is not advanced, so the segment shifted into place is
                ' checked too; the Nro_SegmA > 1 test keeps at least one segment.
                Do
                    If Nro_SegmA > 1 And Abs(y2_SegmA(nseg) - y1_SegmA(nseg)) <= Tolleranza Then
                        For ns = nseg + 1 To Nro_SegmA
                            y1_SegmA(ns - 1) = y1_SegmA(ns)
                            y2_SegmA(ns - 1) = y2_SegmA(ns)
                            N_terreno_SegmA(ns - 1) = N_terreno_SegmA(ns)
                        Next ns
                        Nro_SegmA = Nro_SegmA - 1
                    Else
                        nseg = nseg + 1
                    End If
                    If nseg > Nro_SegmA Then Exit Do
                Loop
            End If
            '
            If HwA <= 0 Then
            ElseIf HwA < y2_SegmA(Nro_SegmA) Then
                ' Splits only the segment that strictly contains HwA, and both halves keep its
                ' layer index; the scan goes on, but the next segment then starts at HwA and fails
                ' the strict test, so there is one split at most, and HwA on a boundary causes
                ' none.
                i = 0
                Do
                    i = i + 1
                    If i > Nro_SegmA Then Exit Do
                    If HwA > y1_SegmA(i) And HwA < y2_SegmA(i) Then
                        Nro_SegmA = Nro_SegmA + 1
                        For k = Nro_SegmA - 1 To i Step -1
                            y1_SegmA(k + 1) = y1_SegmA(k)
                            y2_SegmA(k + 1) = y2_SegmA(k)
                            N_terreno_SegmA(k + 1) = N_terreno_SegmA(k)
                        Next k
                        y1_SegmA(i + 1) = HwA
                        y2_SegmA(i) = HwA
                        N_terreno_SegmA(i + 1) = N_terreno_SegmA(i)
                    End If
                Loop
            End If

            ' Needs the segments built above, since it reads the bottom of the last one.
            Call Calcola_Ymax_Passiva()
            '
            If Abs(YmaxPassiva) <= Tolleranza Then
            ElseIf YmaxPassiva < y2_SegmA(Nro_SegmA) - Tolleranza Then
                i = 0
                Do
                    i = i + 1
                    If i > Nro_SegmA Then Exit Do
                    ' The Tolleranza margins keep a boundary within tolerance of an existing one
                    ' from being inserted as a near-empty segment.
                    If YmaxPassiva > y1_SegmA(i) + Tolleranza And YmaxPassiva < y2_SegmA(i) - Tolleranza Then
                        Nro_SegmA = Nro_SegmA + 1
                        For k = Nro_SegmA - 1 To i Step -1
                            y1_SegmA(k + 1) = y1_SegmA(k)
                            y2_SegmA(k + 1) = y2_SegmA(k)
                            N_terreno_SegmA(k + 1) = N_terreno_SegmA(k)
                        Next k
                        y1_SegmA(i + 1) = YmaxPassiva
                        y2_SegmA(i) = YmaxPassiva
                        N_terreno_SegmA(i + 1) = N_terreno_SegmA(i)
                        Exit Do
                    End If
                Loop
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets Y_Intersect to the total front soil depth and X_Intersect to the wall X at that depth,
    ''' then lowers XminMuro to the smallest X among the nodes passed in the walk.
    ''' </summary>
    Public Sub Calcola_XminMuro()
        Dim Y_mur, Y_app, dit As Single
        Dim nstr, nr, Jmur, Jappo, Jintercetta, Jprec As Integer
        '
        dit = 0
        For nstr = 1 To Numstrati_Ant
            dit = dit + H_Strato_Ant(nstr)
        Next nstr
        ' With no front layers the depth is 0.
        Y_Intersect = dit
        '
        X(1, Numnp(1) + 1) = X(1, 1)
        Y(1, Numnp(1) + 1) = Y(1, 1)
        Jmur = Numnp(1) + 1
        For Jappo = Jmur To 2 Step -1
            Jprec = Jappo - 1
            If Abs(Y(1, Jappo) - dit) <= Tolleranza Then
                X_Intersect = X(1, Jappo)
                Jintercetta = Jappo
                Exit For
            ElseIf Y(1, Jappo) < dit And Y(1, Jprec) > dit Then
                If X(1, Jappo) = X(1, Jprec) Then
                    X_Intersect = X(1, Jappo)
                    Jintercetta = Jprec
                    Exit For
                Else
                    ' Same interpolation as in the profile sub; Jintercetta marks the lower end of
                    ' the crossing edge.
                    X_Intersect = X(1, Jappo) + (dit - Y(1, Jappo)) / (Y(1, Jprec) - Y(1, Jappo)) * (X(1, Jprec) - X(1, Jappo))
                    Jintercetta = Jprec
                    Exit For
                End If
            End If
        Next Jappo
        '
        XminMuro = X_Intersect
        ' The minimum covers X_Intersect and nodes Jintercetta+1 to Numnp(1)+1; if no crossing is
        ' found, Jintercetta stays 0 and every node from 1 is scanned, with X_Intersect keeping
        ' its earlier value.
        For nr = Jintercetta + 1 To Numnp(1) + 1
            If X(1, nr) < XminMuro Then XminMuro = X(1, nr)
        Next nr

    End Sub

    ''' <summary>
    ''' Sets the depth and X where passive soil ends; it reads y2_SegmA(Nro_SegmA), so it needs at
    ''' least one segment built first.
    ''' </summary>
    Public Sub Calcola_Ymax_Passiva()

        Dim nseg As Integer, ns As Integer, dit As Single, Dit_Comodo As Single, Jmur As Integer, Jproc As Integer
        Dim Jtrov As Integer

        YmaxPassiva = 0
        ' Zero when front soil is not considered, which makes the profile sub skip its second
        ' split.
        If Considera_Terreno_Anteriore = False Then Exit Sub

        ' Default limit: the bottom of the last segment, at XminMuro.
        YmaxPassiva = y2_SegmA(Nro_SegmA)
        XmaxPassiva = XminMuro
        If Considera_Terreno_Su_Fondazione = False Then
            ' terreno solidale con muro
            X(1, Numnp(1) + 1) = X(1, Numnp(1))
            Y(1, Numnp(1) + 1) = Y(1, Numnp(1))

            Jproc = Numnp(1) + 1
            For Jmur = Jproc To 2 Step -1
                Jtrov = Jmur - 1
                ' The first node in the walk whose lower-index neighbour lies at larger X becomes
                ' the limit; the walk stops and keeps the defaults once that neighbour's Y reaches
                ' the soil bottom.
                If X(1, Jtrov) > X(1, Jmur) Then
                    YmaxPassiva = Y(1, Jmur)
                    XmaxPassiva = X(1, Jmur)
                    Exit For
                ElseIf Y(1, Jtrov) >= y2_SegmA(Nro_SegmA) Then
                    Exit For
                End If
            Next Jmur
        End If

    End Sub

End Module
