' Divides trial slip circles into vertical slices for a Bishop stability check and stores, for
' each circle, the slice geometry, the weights of per-layer pieces and pore-pressure terms in
' shared module arrays. CALCOLA_CONCI visits every valid centre (I, J) of the grid. For each one
' it collects breakpoint abscissas where the arc, the X(1,·) vertex chain, layer lines or the
' Hw/HwA crossings change the slice shape, then sorts and thins them and splits each gap into
' slices close to Larghezza_Conci wide. For each slice it finds the arc bottom and the top
' surface, cuts the column into layer pieces with area, centroid and weight, and finally fills Uc.
' Centres, radii, arc end points and layer end points from index 1 upward must already be set;
' results go to NCONCI, XCONCI, Y1CONCI, Y2CONCI, the *_Tratto arrays and Uc.
Partial Module Module3
    ''' <summary>
    ''' Besides the result arrays, this writes shared state: index 0 of the layer property and
    ''' end-point arrays, the falda flags and crossing abscissas for each centre, and the extra
    ''' vertex X(1, Numnp(1) + 1) when front soil is handled. Callers reading those arrays
    ''' afterwards see these values.
    ''' </summary>
    Public Sub CALCOLA_CONCI()
        Dim Xtemp(Nro_Max_CONCI) As Single
        Dim Y1temp(Nro_Max_CONCI) As Single, Y2temp(Nro_Max_CONCI) As Single
        Dim I As Integer, J As Integer, K As Integer, n As Integer
        Dim Ia As Integer, Ib As Integer, Kp As Integer, Ns As Integer
        Dim p As Single, m As Single, dx As Single, DeltaX As Single
        Dim xv2 As Single, yv2 As Single
        Dim Punto_x2 As Integer
        Dim xL As Single
        Dim xA As Single, YA As Single
        Dim XC_Centro As Single, yc_Centro As Single
        Dim xH As Single, Big_N As Single, Big_R As Single, d As Single
        Dim By As Boolean, By1 As Boolean
        Dim Considera_Anche_Terreno_Anteriore_al_Muro As Boolean
        Dim NCS As Integer, Nro_Conci As Integer, ntr As Integer
        Dim x1 As Single, y1 As Single
        Dim x2 As Single, y2 As Single
        Dim h1 As Single, h2 As Single
        Dim y1S As Single, Y2S As Single
        Dim yv1 As Single, yrQ As Single, yra2 As Single
        Dim gamma1 As Single

        'calcola conci Metodo Bishop
        '=============================

        'strato superficiale monte
        '-------------------------------------------
        H_Strato(0) = 0
        ' Layer 0 takes the base soil's properties, so the scans below, which start at index 0,
        ' use the same unit weight and angle as the base.
        Gamma_Strato(0) = Gamma_Base
        Coe_Strato(0) = Coe_Base
        Phi_Strato(0) = Phi_Base
        Alpha_Strato(0) = Alpha_Monte_Base
        '-----------------------------------
        H_Strato_Ant(0) = 0
        ' The front-side layer 0 mirrors the back-side one, but its slope comes from
        ' Alpha_Valle_Base rather than Alpha_Monte_Base.
        Gamma_Strato_Ant(0) = Gamma_Base
        Coe_Strato_Ant(0) = Coe_Base
        Phi_Strato_Ant(0) = Phi_Base
        Alpha_Strato_Ant(0) = Alpha_Valle_Base
        '-------------------------------------
        For I = 0 To Nro_Centri_X - 1
            For J = 0 To Nro_Centri_Y - 1
                If Centro_Valido(I, J) = False Then Continue For
                n = 0
                ' Breakpoints always start with the arc's left end XA_Centro and the first two
                ' X(1,·) abscissas; n is the index of the last filled entry, not a count.
                Xtemp(0) = XA_Centro(I, J)
                n = n + 1
                Xtemp(n) = X(1, 1)
                n = n + 1
                '=======================================================
                Xtemp(n) = X(1, 2)
                '-------------------------------------------------
                interseca_falda(I, J) = False
                ' The circle reaches below height Hw when the centre is less than R above it.
                ' Example: Y_Centro = 10, Hw = 4, R = 10 gives p = acos(0.6), sin p = 0.8, so
                ' X2_falda = X_Centro + 8, the right-hand crossing.
                If (Y_Centro(I, J) - Hw) < R_Centro(I, J) Then interseca_falda(I, J) = True
                If (interseca_falda(I, J)) Then
                    p = Math.Acos((Y_Centro(I, J) - Hw) / R_Centro(I, J))
                    X2_falda(I, J) = X_Centro(I, J) + R_Centro(I, J) * Math.Sin(p)
                    n = n + 1
                    Xtemp(n) = X2_falda(I, J)
                End If
                'aggiunto valle
                '-----------------
                interseca_falda_valle(I, J) = False
                ' The same test against HwA gives the left-hand crossing X_Centro − R·sin p. That
                ' crossing is added as a breakpoint only when it is not left of the arc's start,
                ' but X1_falda is stored either way.
                If (Y_Centro(I, J) - HwA) < R_Centro(I, J) Then interseca_falda_valle(I, J) = True
                If (interseca_falda_valle(I, J)) Then
                    p = Math.Acos((Y_Centro(I, J) - HwA) / R_Centro(I, J))
                    X1_falda(I, J) = X_Centro(I, J) - R_Centro(I, J) * Math.Sin(p)
                    If X1_falda(I, J) < XA_Centro(I, J) Then
                    Else
                        n = n + 1
                        Xtemp(n) = X1_falda(I, J)
                    End If
                End If
                '-------------------------------------
                'inserisce intersezioni maggiori con superfici

                'strato inferiore valle
                '---------------------------------------------
                Estremo_SX_Strato(0).X = (X(1, 2))
                ' Back-side layer 0 is the line starting at (X(1,2), 0) and rising at
                ' Alpha_Strato(0) out to XmaxZoom; it is rebuilt for each centre because X(1,2) is
                ' its anchor.
                Estremo_SX_Strato(0).Y = (0)
                Estremo_DX_Strato(0).X = (XmaxZoom)
                Estremo_DX_Strato(0).Y = ((XmaxZoom - X(1, 2)) * Math.Tan(Alpha_Strato(0) * Math.PI / 180.0#))

                XC_Centro = X_Centro(I, J)
                yc_Centro = Y_Centro(I, J)

                'verifica intersezione con superfici 
                For K = 0 To Numstrati - 1
                    ' Each of layers 0 to Numstrati − 1 contributes exactly one breakpoint: the
                    ' crossing of its line with the circle that lies further along the layer
                    ' direction (to the right for a normal angle).
                    xA = Estremo_SX_Strato(K).X
                    YA = Estremo_SX_Strato(K).Y
                    m = Math.Tan(Alpha_Strato(K) * Math.PI / 180.0#)
                    ' xH is the foot of the perpendicular from the centre to the line y = YA + m(x
                    ' − xA). Example: m = 0, xA = 0, YA = 2, centre (5, 10): xH = 5, Big_N = 2,
                    ' Big_R = 8, and with R = 10, d = 6, so the crossing is at (11, 2).
                    xH = ((m ^ 2) * xA + m * (yc_Centro - YA) + XC_Centro) / (m ^ 2 + 1)
                    Big_N = m * (xH - xA) + YA
                    Big_R = Math.Sqrt((xH - XC_Centro) ^ 2 + (Big_N - yc_Centro) ^ 2)
                    ' d is the half-chord √(R² − Big_R²); it is real only when the line passes
                    ' within R of the centre.
                    d = R_Centro(I, J) * Math.Sin(Math.Acos(Big_R / R_Centro(I, J)))
                    Inters_Strato(I, J, K).X = (xH + d * Math.Cos(Alpha_Strato(K) * Math.PI / 180.0#))
                    Inters_Strato(I, J, K).Y = (Big_N + d * Math.Sin(Alpha_Strato(K) * Math.PI / 180.0#))
                    n = n + 1
                    Xtemp(n) = Inters_Strato(I, J, K).X
                Next
                'una volta soddisfacente la stabilita' della scarpata 
                'bisogna includere anche il muro

                'strato inferiore monte
                '---------------------
                Estremo_SX_Strato_Ant(0).X = (XminZoom)
                ' Front-side layer 0 runs from XminZoom to (X(1,1), 0). Its left end lies on the
                ' line through the origin with slope −tan(Alpha_Valle_Base), the same line used
                ' later for the front surface.
                Estremo_SX_Strato_Ant(0).Y = (-XminZoom * Math.Tan(Alpha_Valle_Base * Math.PI / 180.0#))
                Estremo_DX_Strato_Ant(0).X = (X(1, 1))
                Estremo_DX_Strato_Ant(0).Y = (0)
                XC_Centro = X_Centro(I, J)
                yc_Centro = Y_Centro(I, J)

                'verifica intersezione con superfici
                For K = 0 To Numstrati_Ant - 1
                    ' Unless Considera_Terreno_Anteriore is set, only front layer 0 is
                    ' intersected, so further front layers add no breakpoints.
                    If Considera_Terreno_Anteriore = False And K > 0 Then Exit For
                    xA = Estremo_SX_Strato_Ant(K).X
                    YA = Estremo_SX_Strato_Ant(K).Y
                    ' The angle is negated because front layers descend to the left. Subtracting
                    ' d·cos steps along the direction (−cos α, sin α) and so picks the left-hand
                    ' crossing.
                    m = Math.Tan(-Alpha_Strato_Ant(K) * Math.PI / 180.0#)
                    xH = ((m ^ 2) * xA + m * (yc_Centro - YA) + XC_Centro) / (m ^ 2 + 1)
                    Big_N = m * (xH - xA) + YA
                    Big_R = Math.Sqrt((xH - XC_Centro) ^ 2 + (Big_N - yc_Centro) ^ 2)
                    d = R_Centro(I, J) * Math.Sin(Math.Acos(Big_R / R_Centro(I, J)))
                    Inters_Strato_Ant(I, J, K).X = (xH - d * Math.Cos(Alpha_Strato_Ant(K) * Math.PI / 180.0#))
                    Inters_Strato_Ant(I, J, K).Y = (Big_N + d * Math.Sin(Alpha_Strato_Ant(K) * Math.PI / 180.0#))
                    n = n + 1
                    Xtemp(n) = Inters_Strato_Ant(I, J, K).X
                Next
                'inserisce spigolo muro in verticale
                'ricerca se terrapieno in pendenza
                By = False
                ' By becomes True when any vertex from index 2 onward lies more than Tolleranza to
                ' the right of X(1,2). That marks a chain reaching into the backfill, whose
                ' vertices must become breakpoints.
                For K = 2 To Numnp(1)
                    If X(1, K) > X(1, 2) + Tolleranza Then By = True
                Next
                If By Then
                    xv2 = X(1, 2)
                    yv2 = Y(1, 2)
                    Punto_x2 = 2
                    ' The search keeps the right-most vertex: xv2 moves only on a strictly larger
                    ' abscissa (beyond Tolleranza), so among near-equal abscissas the first vertex
                    ' met wins.
                    For K = 2 To Numnp(1)
                        If X(1, K) > xv2 + Tolleranza Then
                            xv2 = X(1, K)
                            yv2 = Y(1, K)
                            Punto_x2 = K
                        End If
                    Next
                    ' If the top surface point (Xt_tot, Ht_tot) is lower than that vertex, it
                    ' replaces it as the point where the chain meets the ground.
                    If Ht_tot < yv2 - Tolleranza Then
                        xv2 = Xt_tot
                        yv2 = Ht_tot
                    End If
                    xL = X(1, 2)
                    ' Adds the intermediate vertices between X(1,2) and xv2 whose abscissas keep
                    ' increasing; vertices that step back or repeat an abscissa within Tolleranza
                    ' are skipped, and the scan stops at the vertex at xv2.
                    For K = 3 To Numnp(1)
                        If Math.Abs(X(1, K) - xv2) <= Tolleranza Then Exit For
                        If X(1, K) > xL + Tolleranza And X(1, K) < xv2 - Tolleranza Then
                            n = n + 1
                            Xtemp(n) = X(1, K)
                            xL = X(1, K)
                        End If
                    Next
                    n = n + 1
                    Xtemp(n) = xv2
                End If
                'Ricerca se superfice strato superiore(i)interseca muro se non c'e' 
                'intersezione allora termina 
                If By = False Then
                Else
                    ' The left end of each back layer 1..Numstrati is added only if no vertex from
                    ' index 3 lies both at or right of it and at or below its height, that is,
                    ' only when no vertex sits at or beyond and below that end.
                    For K = 1 To Numstrati
                        xA = Estremo_SX_Strato(K).X
                        YA = Estremo_SX_Strato(K).Y
                        By1 = True
                        For Kp = 3 To Numnp(1)
                            If X(1, Kp) >= xA - Tolleranza And Y(1, Kp) <= YA + Tolleranza Then
                                By1 = False
                                Exit For
                            End If
                        Next
                        If By1 Then
                            n = n + 1
                            Xtemp(n) = xA
                            xL = xA
                        End If
                    Next
                End If
                ' parzializza il problema a sinistra muro
                'non fa nulla se il terreno a valle e' orizzontale
                '-----------------------------------------
                n = n + 1
                ' XB_Centro, the arc's right end, is always a breakpoint.
                Xtemp(n) = XB_Centro(I, J)
                Considera_Anche_Terreno_Anteriore_al_Muro = False
                ' Front soil is treated in detail only when requested, when front layers exist,
                ' and when some vertex after the first lies left of X(1,1).
                If Considera_Terreno_Anteriore And Numstrati_Ant > 0 Then
                    For K = Numnp(1) To 2 Step -1
                        If X(1, K) < X(1, 1) - Tolleranza Then
                            Considera_Anche_Terreno_Anteriore_al_Muro = True
                            Exit For
                        End If
                    Next
                    If Considera_Anche_Terreno_Anteriore_al_Muro Then
                        'calcola x minimo muro
                        Calcola_XminMuro()
                        n = n + 1
                        Xtemp(n) = XminMuro
                        ' Punto_di_XminMuro ends up as the highest-indexed vertex at or left of
                        ' XminMuro; it stays 1 if none qualifies. Later interpolation along the
                        ' chain starts from it.
                        Punto_di_XminMuro = 1
                        'effettua l'interpolazione per trovare in quale tratto del muro si trova XminMuro
                        For K = Numnp(1) To 2 Step -1
                            If X(1, K) <= XminMuro + Tolleranza Then
                                Punto_di_XminMuro = K
                                Exit For
                            End If
                        Next
                        xL = X(1, 1)
                        ' Walking back from the last vertex, vertices strictly between XminMuro
                        ' and X(1,1) with decreasing abscissas become breakpoints; the walk stops
                        ' at the vertex lying on XminMuro.
                        For K = Numnp(1) To 2 Step -1
                            If Math.Abs(X(1, K) - XminMuro) <= Tolleranza Then Exit For
                            If X(1, K) < xL - Tolleranza And X(1, K) > XminMuro + Tolleranza Then
                                n = n + 1
                                Xtemp(n) = X(1, K)
                                xL = X(1, K)
                            End If
                        Next

                        'inserisce lo spigolo a valle muro e terrapieno strato 1
                        'piu' esterno
                        For K = 1 To Numstrati_Ant
                            xA = Estremo_DX_Strato_Ant(K).X
                            YA = Estremo_DX_Strato_Ant(K).Y
                            By1 = True
                            For Kp = Numnp(1) To 2 Step -1
                                If X(1, Kp) <= xA - Tolleranza And Y(1, Kp) <= YA + Tolleranza Then
                                    By1 = False
                                    Exit For
                                End If
                            Next
                            If By1 Then
                                n = n + 1
                                Xtemp(n) = xA
                                xL = xA
                            End If
                        Next
                    End If
                End If

                'Ordina le intersezioni in ordine crescente
                '-----------------------------------------
                For Ia = 0 To n - 1
                    For Ib = Ia + 1 To n
                        If Xtemp(Ib) < Xtemp(Ia) Then
                            dx = Xtemp(Ib)
                            Xtemp(Ib) = Xtemp(Ia)
                            Xtemp(Ia) = dx
                        End If
                    Next
                Next
                'trova conci intercettati da superfici diverse
                'elimina intersezioni troppo vicine
                '------------------------------------------
                K = 0
                ' Removes near-duplicates in place, keeping the earlier of each close pair by
                ' shifting the tail left. Example with Tolleranza 0.01: 0, 2.001, 2.003, 5 becomes
                ' 0, 2.001, 5. A close final pair is settled by dropping the last entry.
                Do
                    If Math.Abs(Xtemp(K + 1) - Xtemp(K)) <= Tolleranza Then
                        If K = n - 1 Then
                            n = n - 1
                            Exit Do
                        End If
                        For Ia = K + 1 To n - 1
                            Xtemp(Ia) = Xtemp(Ia + 1)
                        Next
                        n = n - 1
                    Else
                        K = K + 1
                        If K >= n Then Exit Do
                    End If
                Loop
                Nro_Conci = 0
                ' First pass only counts slices, so the capacity check happens before anything is
                ' written. Each gap gets its width over Larghezza_Conci slices, rounded, with at
                ' least one; Math.Round rounds halves to even, so a width ratio of 2.5 gives 2.
                For K = 1 To n
                    'determina numero di conci compresi x il tratto n
                    NCS = CInt(Math.Round(Math.Abs(Xtemp(K) - Xtemp(K - 1)) / Larghezza_Conci, 0))
                    If NCS = 0 Then NCS = 1
                    Nro_Conci = Nro_Conci + NCS
                Next
                ' Exit Sub stops the whole run, not just this centre; centres handled earlier keep
                ' their results, and later ones keep whatever the arrays held before.
                If Nro_Conci > Nro_Max_CONCI Then
                    MsgBox("Attenzione!  Numero eccessivo di conci di suddivisione della massa scivolante" & vbCrLf & "ridurre la dimensione della superficie di scivolamento" & vbCrLf & "oppure aumentare la larghezza dei conci")
                    Exit Sub
                End If
                'ricostruisce la piu' larga e corretta suddivisione dei conci
                Dim Xtemp2(Nro_Max_CONCI) As Single
                Nro_Conci = 0
                Xtemp2(0) = Xtemp(0)
                ' Each gap is split into NCS equal parts, and the last part ends on x2. Example:
                ' gap 3.2 to 6.4 with Larghezza_Conci = 1 gives NCS = 3 and DeltaX ≈ 1.067, adding
                ' 4.267, 5.333 and 6.4.
                For K = 1 To n
                    x1 = Xtemp(K - 1)
                    x2 = Xtemp(K)
                    NCS = CInt(Math.Round(Math.Abs(x2 - x1) / Larghezza_Conci, 0))
                    If NCS = 0 Then
                        NCS = 1
                    End If
                    DeltaX = Math.Abs(x2 - x1) / NCS
                    For Ia = 1 To NCS
                        Xtemp2(Nro_Conci + Ia) = x1 + Ia * DeltaX
                    Next
                    Nro_Conci = Nro_Conci + NCS
                Next
                n = Nro_Conci
                For K = 0 To n
                    Xtemp(K) = Xtemp2(K)
                Next
                'ne determina lo spessore
                Y1temp(0) = YA_Centro(I, J) : Y2temp(0) = YA_Centro(I, J)
                For K = 1 To n - 1
                    Y1temp(K) = 0
                    Y2temp(K) = 0
                    'parte dal centro e determina l'intersezione a sinistra
                    'della linea di flusso a sinistra del muro
                    'nel caso in cui esista del terrapieno a valle del muro
                    If Considera_Anche_Terreno_Anteriore_al_Muro Then
                        If Xtemp(K) <= XminMuro + Tolleranza Then
                            ' Point on the lower half of the circle at abscissa Xtemp(K). Example:
                            ' centre (5, 10), R = 10, x = 11 gives sin p = −0.6, cos p = 0.8, so y
                            ' = 2, matching the layer example above.
                            p = Math.Asin((X_Centro(I, J) - Xtemp(K)) / R_Centro(I, J))
                            Y1temp(K) = Y_Centro(I, J) - R_Centro(I, J) * Math.Cos(p)
                            If Considera_Terreno_Anteriore And Numstrati_Ant > 0 Then
                                m = Math.Tan(Alpha_Strato_Ant(Numstrati_Ant) * Math.PI / 180.0#)
                                ' Left of XminMuro the top is the front surface line through
                                ' (X1_Sup_Ant, Y1_Sup_Ant), falling with slope tan of the top
                                ' front layer's angle as x grows.
                                Y2temp(K) = Y1_Sup_Ant - m * (Xtemp(K) - X1_Sup_Ant)
                            Else
                                m = Math.Tan(Alpha_Valle_Base * Math.PI / 180.0#)
                                Y2temp(K) = 0 - m * (Xtemp(K) - 0.0)
                            End If
                        End If
                        ' Between XminMuro and X(1,1) the top is read off the vertex chain by
                        ' linear interpolation, starting at Punto_di_XminMuro.
                        If Xtemp(K) > XminMuro + Tolleranza And Xtemp(K) <= X(1, 1) + Tolleranza Then
                            p = Math.Asin((X_Centro(I, J) - Xtemp(K)) / R_Centro(I, J))
                            Y1temp(K) = Y_Centro(I, J) - R_Centro(I, J) * Math.Cos(p)
                            ' Appends a copy of the first vertex after the last one, so the
                            ' interpolation can close the chain back to X(1,1).
                            X(1, Numnp(1) + 1) = X(1, 1)
                            Y(1, Numnp(1) + 1) = Y(1, 1)
                            'determina parte dell'elevazione sx del muro che continua x x<xminmuro
                            For Ia = Punto_di_XminMuro To Numnp(1) + 1
                                If X(1, Ia) < Xtemp(K) - Tolleranza Then Continue For
                                If Math.Abs(X(1, Ia) - Xtemp(K)) <= Tolleranza Then
                                    Y2temp(K) = Y(1, Ia)
                                    Exit For
                                End If
                                If X(1, Ia) > Xtemp(K) Then
                                    Y2temp(K) = Y(1, Ia - 1) + (Xtemp(K) - X(1, Ia - 1)) / (X(1, Ia) - X(1, Ia - 1)) * (Y(1, Ia) - Y(1, Ia - 1))
                                    Exit For
                                End If
                            Next
                        End If
                    Else
                        ' Without front soil, every slice point left of X(1,1) uses the front
                        ' surface line directly.
                        If Xtemp(K) <= X(1, 1) + Tolleranza Then
                            p = Math.Asin((X_Centro(I, J) - Xtemp(K)) / R_Centro(I, J))
                            Y1temp(K) = Y_Centro(I, J) - R_Centro(I, J) * Math.Cos(p)
                            If Considera_Terreno_Anteriore And Numstrati_Ant > 0 Then
                                m = Math.Tan(Alpha_Strato_Ant(Numstrati_Ant) * Math.PI / 180.0#)
                                Y2temp(K) = Y1_Sup_Ant - m * (Xtemp(K) - X1_Sup_Ant)
                            Else
                                m = Math.Tan(Alpha_Valle_Base * Math.PI / 180.0#)
                                Y2temp(K) = 0 - m * (Xtemp(K) - 0.0)
                            End If
                        End If
                    End If
                    ' Between X(1,1) and X(1,2) the top is fixed at height 0.
                    If Xtemp(K) > X(1, 1) + Tolleranza And Xtemp(K) <= X(1, 2) + Tolleranza Then
                        p = Math.Asin((X_Centro(I, J) - Xtemp(K)) / R_Centro(I, J))
                        Y1temp(K) = Y_Centro(I, J) - R_Centro(I, J) * Math.Cos(p)
                        Y2temp(K) = 0
                    End If
                    ' Slope of the top back layer, used for the ground line through (Xt_tot,
                    ' Ht_tot).
                    m = Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180.0#)
                    'Verifica se XTEMP(K) interseca la superfice o se è interno al muro che disturba la superfice
                    If By Then
                        ' Between X(1,2) and xv2 the top comes from the vertex chain. The scan
                        ' starts from the previous slice's abscissa, so vertices already passed
                        ' are skipped.
                        If Xtemp(K) > X(1, 2) + Tolleranza And Xtemp(K) < xv2 - Tolleranza Then
                            p = Math.Asin((X_Centro(I, J) - Xtemp(K)) / R_Centro(I, J))
                            Y1temp(K) = Y_Centro(I, J) - R_Centro(I, J) * Math.Cos(p)
                            xL = Xtemp(K - 1)
                            For Ia = 3 To Numnp(1)
                                If X(1, Ia) < xL - Tolleranza Then
                                Else
                                    If Math.Abs(X(1, Ia) - Xtemp(K)) <= Tolleranza Then
                                        ' On a vertical or backward run of vertices sharing this
                                        ' abscissa, the value is taken only at the vertex after
                                        ' which the chain moves right; the earlier ones are passed
                                        ' over.
                                        If X(1, Ia + 1) <= X(1, Ia) Then
                                        Else
                                            Y2temp(K) = Y(1, Ia)
                                            Exit For
                                        End If
                                    End If
                                    If X(1, Ia) > Xtemp(K) Then
                                        Y2temp(K) = Y(1, Ia - 1) + (Xtemp(K) - X(1, Ia - 1)) / (X(1, Ia) - X(1, Ia - 1)) * (Y(1, Ia) - Y(1, Ia - 1))
                                        Exit For
                                    End If
                                    xL = X(1, Ia)
                                End If
                            Next
                        End If
                        ' From xv2 onward the top is the ground line Ht_tot + m·(x − Xt_tot).
                        If Xtemp(K) >= xv2 - Tolleranza Then
                            p = Math.Asin((X_Centro(I, J) - Xtemp(K)) / R_Centro(I, J))
                            Y1temp(K) = Y_Centro(I, J) - R_Centro(I, J) * Math.Cos(p)
                            Y2temp(K) = Ht_tot + m * (Xtemp(K) - Xt_tot)
                        End If
                    Else
                        ' With no vertex chain in the backfill, the ground line starts at X(1,2).
                        ' At X(1,2) itself this assignment runs after the one setting 0 and
                        ' overrides it.
                        If Xtemp(K) >= X(1, 2) - Tolleranza Then
                            p = Math.Asin((X_Centro(I, J) - Xtemp(K)) / R_Centro(I, J))
                            Y1temp(K) = Y_Centro(I, J) - R_Centro(I, J) * Math.Cos(p)
                            Y2temp(K) = Ht_tot + m * (Xtemp(K) - Xt_tot)
                        End If
                    End If
                Next
                ' The right end closes the slice profile at YB_Centro.
                Y1temp(n) = YB_Centro(I, J) : Y2temp(n) = YB_Centro(I, J)
                'Determina ora i conci per strati successivi
                'vale x tutto il terreno
                '------------------------------------
                For K = 1 To n
                    By = False
                    By1 = False
                    'considera per prima cosa il terreno a valle
                    'perche' e' individuabile in base alla max elevazione dello strato
                    If Xtemp(K) <= X(1, 1) + Tolleranza Then
                        x1 = Xtemp(K - 1)
                        y1 = Y1temp(K - 1)
                        x2 = Xtemp(K)
                        y2 = Y1temp(K)
                        ' ntr counts pieces; the jump back to label 103 restarts with the previous
                        ' piece's top as the new bottom, so Ntratti_Concio ends up holding the
                        ' final piece count.
                        ntr = 1
103:                    Ntratti_Concio(I, J, K) = ntr
                        'ricerca se il vertice è su una linea a valle del muro
                        'cioe' interseca il muro stesso
                        If Considera_Anche_Terreno_Anteriore_al_Muro Then
                            ' If x2 sits on a chain vertex or on a front layer's right end, that
                            ' point's height replaces Y2temp(K) as the top cap at x2; the later
                            ' layer-end match overrides a vertex match.
                            By = False
                            For Ia = Punto_di_XminMuro To Numnp(1) + 1
                                If Math.Abs(X(1, Ia) - x2) <= Tolleranza Then
                                    By = True
                                    yv1 = Y(1, Ia)
                                    Exit For
                                End If
                            Next
                            By1 = False
                            For Ia = Numstrati_Ant To 0 Step -1
                                xA = Estremo_DX_Strato_Ant(Ia).X
                                YA = Estremo_DX_Strato_Ant(Ia).Y
                                If Math.Abs(xA - x2) <= Tolleranza Then
                                    By1 = True
                                    yv1 = YA
                                    Exit For
                                End If
                            Next
                        End If
                        ' Takes the lowest-indexed front layer whose line lies above the current
                        ' bottom at either edge; that line becomes the piece top, and its unit
                        ' weight gives the piece weight.
                        For Ns = 0 To Numstrati_Ant
                            h1 = Estremo_SX_Strato_Ant(Ns).Y - (x1 - Estremo_SX_Strato_Ant(Ns).X) * Math.Tan(Alpha_Strato_Ant(Ns) * Math.PI / 180.0#)
                            h2 = Estremo_SX_Strato_Ant(Ns).Y - (x2 - Estremo_SX_Strato_Ant(Ns).X) * Math.Tan(Alpha_Strato_Ant(Ns) * Math.PI / 180.0#)
                            If y1 < h1 - Tolleranza Or _
                            y2 < h2 - Tolleranza Then
                                'determina lo spessore y1, y2
                                'se y1 e y2 sono maggiori del vertice a sinistra del terreno
                                'posto sulla linea a valle del muro allora
                                'il vertice ricade all`interno della prima linea di campagna
                                'esterna
                                y1S = h1
                                Y2S = h2
                                ' If the layer line rises above the ground at either edge, both
                                ' edges are capped to the ground heights, which makes this the
                                ' last piece.
                                If Considera_Anche_Terreno_Anteriore_al_Muro Then
                                    If By Or By1 Then
                                        yrQ = yv1
                                    Else
                                        yrQ = Y2temp(K)
                                    End If
                                    If h1 > Y2temp(K - 1) + Tolleranza Or _
                                    h2 > yrQ + Tolleranza Then
                                        y1S = Y2temp(K - 1) : Y2S = yrQ
                                    End If
                                End If
                                gamma1 = Gamma_Strato_Ant(Ns)
                                Exit For
                            End If
                        Next
                        Y1i_Tratto(I, J, K, ntr) = y1 'Spigoli superficie Inferiore
                        Y1s_Tratto(I, J, K, ntr) = y1S 'Spigoli superficie Superiore
                        Y2i_Tratto(I, J, K, ntr) = y2
                        Y2s_Tratto(I, J, K, ntr) = Y2S
                        XG_Tratto(I, J, K, ntr) = (x1 + x2) / 2
                        ' The centroid height is the mean of the four corner heights, not the
                        ' exact centroid of the trapezoid.
                        YG_Tratto(I, J, K, ntr) = (y1 + y1S + y2 + Y2S) / 4
                        ' Trapezoid area is the mean height times the width. Example: x1 = 0, x2 =
                        ' 1, bottom 0 and 0.2, top 2 and 2.4 give (2 + 2.2)/2 × 1 = 2.1.
                        Area_Tratto(I, J, K, ntr) = (y1S - y1 + (Y2S - y2)) / 2 * (x2 - x1)
                        N_Strato_Tratto(I, J, K, ntr) = Ns
                        Peso_Tratto(I, J, K, ntr) = Area_Tratto(I, J, K, ntr) * gamma1
                        'trova conci che non richiedono separazione
                        yrQ = Y2temp(K)
                        If Considera_Anche_Terreno_Anteriore_al_Muro Then
                            If By Or By1 Then
                                yrQ = yv1
                            Else
                                yrQ = Y2temp(K)
                            End If
                        End If
                        ' Stacking stops once the piece top matches the ground at both edges
                        ' within Tolleranza; otherwise another piece is built on top.
                        If Math.Abs(y1S - Y2temp(K - 1)) <= Tolleranza And Math.Abs(Y2S - yrQ) <= Tolleranza Then GoTo Fine
                        y1 = y1S
                        y2 = Y2S
                        ntr = ntr + 1
                        GoTo 103
                    End If
Fine:
                    ' Slices between X(1,1) and X(1,2) get a single piece from the arc up to the
                    ' top, weighted with Gamma_Base and recorded as layer 0.
                    If (Xtemp(K) > X(1, 1) + Tolleranza And Xtemp(K) <= X(1, 2) + Tolleranza) Then
                        'Considera qui il tratto del terrapieno a sinistra del muro
                        'fino a max elevazione muro
                        'una sola suddivisione
                        Ntratti_Concio(I, J, K) = 1
                        ntr = 1
                        x1 = Xtemp(K - 1)
                        y1 = Y1temp(K - 1)
                        y1S = Y2temp(K - 1)
                        ' At the X(1,1) and X(1,2) edges the top is forced to 0, whatever the
                        ' neighbouring slice's top was.
                        If Math.Abs(x1 - X(1, 1)) <= Tolleranza Then y1S = 0
                        x2 = Xtemp(K)
                        y2 = Y1temp(K)
                        Y2S = Y2temp(K)
                        If Math.Abs(x2 - X(1, 2)) <= Tolleranza Then Y2S = 0
                        Y1i_Tratto(I, J, K, ntr) = y1 'Spigoli superficie Inferiore
                        Y1s_Tratto(I, J, K, ntr) = y1S 'Spigoli superficie Superiore
                        Y2i_Tratto(I, J, K, ntr) = y2
                        Y2s_Tratto(I, J, K, ntr) = Y2S
                        'ascissa baricentro concio
                        XG_Tratto(I, J, K, ntr) = (x1 + x2) / 2
                        'ordinata baricentro concio
                        YG_Tratto(I, J, K, ntr) = (y1 + y1S + y2 + Y2S) / 4
                        Area_Tratto(I, J, K, ntr) = (y1S - y1 + (Y2S - y2)) / 2 * (x2 - x1)
                        N_Strato_Tratto(I, J, K, ntr) = 0
                        'CALCOLO PESO TRATTO
                        Peso_Tratto(I, J, K, ntr) = Area_Tratto(I, J, K, ntr) * Gamma_Base
                    End If
                    ' Back-side slices repeat the stacking of the front side, but with back
                    ' layers, whose lines rise with x, and with chain vertices from index 3.
                    If Xtemp(K) > X(1, 2) + Tolleranza Then
                        'determina ascisse e ordinate del vertice basso del concio
                        'in quanto esterni al muro
                        'tiene conto della possibilita' dello pseudo-vertice che si viene
                        'a creare nel raccordo muro-linea esterna
                        x1 = Xtemp(K - 1)
                        y1 = Y1temp(K - 1)
                        x2 = Xtemp(K)
                        y2 = Y1temp(K)
                        ntr = 1
101:                    Ntratti_Concio(I, J, K) = ntr
                        'ricerca se il vertice è su una linea a valle del muro
                        'cioe' interseca il muro stesso cambiando Y2S
                        By = False
                        ' Height of a chain vertex at x2, if any; used to cap the top where the
                        ' slice edge meets the chain.
                        For Ia = 3 To Numnp(1)
                            If Math.Abs(X(1, Ia) - x2) <= Tolleranza Then
                                By = True
                                yv1 = Y(1, Ia)
                                Exit For
                            End If
                        Next
                        By1 = False
                        For Ia = 1 To Numstrati
                            xA = Estremo_SX_Strato(Ia).X
                            YA = Estremo_SX_Strato(Ia).Y
                            If Math.Abs(xA - x2) <= Tolleranza Then
                                By1 = True
                                yv1 = YA
                                Exit For
                            End If
                        Next
                        ' Back layer lines are evaluated from their left ends with a positive
                        ' slope, unlike the front side.
                        For Ns = 0 To Numstrati
                            h1 = Estremo_SX_Strato(Ns).Y + (x1 - Estremo_SX_Strato(Ns).X) * Math.Tan(Alpha_Strato(Ns) * Math.PI / 180.0#)
                            h2 = Estremo_SX_Strato(Ns).Y + (x2 - Estremo_SX_Strato(Ns).X) * Math.Tan(Alpha_Strato(Ns) * Math.PI / 180.0#)
                            If y1 < h1 - Tolleranza Or _
                            y2 < h2 - Tolleranza Then
                                'determina lo spessore y1, y2
                                'se y1 e y2 sono maggiori del vertice a sinistra del terreno
                                'posto sulla linea a valle del muro allora
                                'il vertice ricade all`interno della prima linea di campagna
                                'esterna
                                y1S = h1
                                Y2S = h2
                                If By Or By1 Then
                                    yrQ = yv1
                                Else
                                    yrQ = Y2temp(K)
                                End If
                                If h1 > Y2temp(K - 1) + Tolleranza Or _
                                h2 > yrQ + Tolleranza Then
                                    y1S = Y2temp(K - 1) : Y2S = yrQ
                                End If
                                gamma1 = Gamma_Strato(Ns)
                                Exit For
                            End If
                        Next
                        Y1i_Tratto(I, J, K, ntr) = y1 'Spigoli superficie Inferiore
                        Y1s_Tratto(I, J, K, ntr) = y1S 'Spigoli superficie Superiore
                        Y2i_Tratto(I, J, K, ntr) = y2
                        Y2s_Tratto(I, J, K, ntr) = Y2S
                        'ascissa baricentro concio
                        XG_Tratto(I, J, K, ntr) = (x1 + x2) / 2
                        'ordinata baricentro concio
                        YG_Tratto(I, J, K, ntr) = (y1 + y1S + y2 + Y2S) / 4
                        Area_Tratto(I, J, K, ntr) = (y1S - y1 + (Y2S - y2)) / 2 * (x2 - x1)
                        N_Strato_Tratto(I, J, K, ntr) = Ns
                        Peso_Tratto(I, J, K, ntr) = Area_Tratto(I, J, K, ntr) * gamma1
                        'trova conci che non richiedono separazione
                        If By Or By1 Then
                            yrQ = yv1
                        Else
                            yrQ = Y2temp(K)
                        End If
                        ' Same stopping rule as the front side: the top must reach the ground, or
                        ' the chain or layer-end cap, at both edges.
                        If Math.Abs(y1S - Y2temp(K - 1)) <= Tolleranza And Math.Abs(Y2S - yrQ) <= Tolleranza Then GoTo Fine1
                        y1 = y1S
                        y2 = Y2S
                        ntr = ntr + 1
                        GoTo 101
                    End If
Fine1:
                Next
                ' Stores n slices with their n + 1 boundary abscissas, base heights and top
                ' heights for this centre.
                NCONCI(I, J) = n
                For K = 0 To n
                    XCONCI(I, J, K) = Xtemp(K)
                    Y1CONCI(I, J, K) = Y1temp(K)
                    Y2CONCI(I, J, K) = Y2temp(K)
                Next
                'ora bisogna inserire pressione neutra
                '----------------------------------------------
                For K = 1 To n
                    Uc(I, J, K) = 0
                Next
                If interseca_falda(I, J) = False And interseca_falda_valle(I, J) = False Then Continue For
                'per il terreno a valle muro
                For K = 1 To n
                    ' Front-side slices take a pressure term only if their left edge is at or
                    ' right of X1_falda; the mean base and top heights are kept in x1 and x2.
                    If Xtemp(K) > X(1, 1) + Tolleranza Then
                    Else
                        Uc(I, J, K) = 0

                        'trattamento in caso di intersezione tra falda a valle e conci
                        'si suppone valore costante tra estremo superiore e inferiore falda
                        '-----------------------------------------------------------------
                        If Xtemp(K - 1) >= X1_falda(I, J) - Tolleranza Then
                            ' The head is HwA minus the mean base, limited to the slice height.
                            ' Example: mean base 1, mean top 4, HwA 3 give (3 − 1) × Gw.
                            x1 = (Y1temp(K - 1) + Y1temp(K)) / 2
                            x2 = (Y2temp(K - 1) + Y2temp(K)) / 2
                            If HwA > x2 Then
                                Uc(I, J, K) = (x2 - x1) * Gw
                            Else
                                Uc(I, J, K) = (HwA - x1) * Gw
                            End If
                        End If
                    End If
                Next
                'calcolo delle pressioni neutre
                '------------------------------------
                'per il terreno trattato al centro direttamente sotto il muro
                '---------------------------------------------------------------
                For K = 1 To n
                    ' Slices between X(1,1) and X(1,2) use a level varying linearly from HwA at
                    ' X(1,1) to Hw at X(1,2); this needs X(1,2) ≠ X(1,1).
                    If Xtemp(K) <= X(1, 1) + Tolleranza Then Continue For
                    If Xtemp(K) > X(1, 2) + Tolleranza Then Continue For
                    Uc(I, J, K) = 0
                    If Xtemp(K - 1) >= X1_falda(I, J) - Tolleranza And Xtemp(K) <= X2_falda(I, J) + Tolleranza Then
                        x1 = (Y1temp(K - 1) + Y1temp(K)) / 2
                        ' Example: HwA = 1, Hw = 3, X(1,1) = 0, X(1,2) = 2 and a slice from 0.5 to
                        ' 1.0 give levels 1.5 and 2, so the mean level is 1.75.
                        yra2 = HwA + (Hw - HwA) / (X(1, 2) - X(1, 1)) * (Xtemp(K - 1) - X(1, 1))
                        yrQ = HwA + (Hw - HwA) / (X(1, 2) - X(1, 1)) * (Xtemp(K) - X(1, 1))
                        x2 = (yra2 + yrQ) / 2
                        Uc(I, J, K) = (x2 - x1) * Gw
                    End If
                Next
                'determina infine le Uc per l'ultima parte
                For K = 1 To n
                    ' Back-side slices whose right edge is at or left of X2_falda take a term from
                    ' Hw, computed the same way as on the front side.
                    If Xtemp(K) > X(1, 2) + Tolleranza Then
                        Uc(I, J, K) = 0
                        If Xtemp(K) <= X2_falda(I, J) + Tolleranza Then
                            x1 = (Y1temp(K - 1) + Y1temp(K)) / 2
                            x2 = (Y2temp(K - 1) + Y2temp(K)) / 2
                            ' If Hw is above the mean top, the head is limited to the slice
                            ' height; otherwise it is Hw minus the mean base.
                            If Hw > x2 Then
                                Uc(I, J, K) = (x2 - x1) * Gw
                            Else
                                Uc(I, J, K) = (Hw - x1) * Gw
                            End If
                        End If
                    End If
                Next
            Next
        Next

    End Sub

End Module
