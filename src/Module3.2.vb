' Builds the soil geometry for a retaining-structure analysis from the structure profile X(1,·),
' Y(1,·) and the layer tables. All inputs and outputs are module-level arrays shared with the rest
' of Module3. Calcola_Aree_Terreno_su_Fondazione finds recesses in the front profile and splits
' their segments at layer interfaces and at the HwA level. It then turns each segment into a
' four-vertex soil block with area, weight and centroid. Calcola_Profilo_di_Spinta_di_Calcolo
' walks the back profile through a GoTo-driven loop to build the chain of thrust segments, and
' Calcola_ParamGEO_di_Calcolo divides layer strength and weight by the partial factors.
Option Strict Off
Option Explicit On
Partial Module Module3
    Private Const pi As Double = Math.PI

    ''' <summary>
    ''' Fills x_MTA/y_MTA, Area_TerrenoA, Massa_TerrenoA and the centroid arrays, counting blocks in
    ''' Num_Aree_TerrenoA. It also writes a closing point into X(1,Numnp(1)+1) and Y(1,Numnp(1)+1).
    ''' </summary>
    Public Sub Calcola_Aree_Terreno_su_Fondazione()
        ' Calcola Nro e Area dei Conci di Terreno appoggiato sulla fondazione

        Dim i, iasc, iasc1, j, k, kk, imax, n0, n1, n2 As Integer
        Dim Dist_tot As Single
        Dim x1, y1, x2, y2, x0, y0, xt, yt, dist2 As Single
        Dim S, s1, X1p, X2p, X1s, X2s, Xm, Ym, Xcoord, Ycoord As Single

        ' With no front layers the sub leaves every output array and counter as it was.
        If (Numstrati_Ant = 0) Then Exit Sub

        'Individuazione Strato Fondazione
        Dist_tot = 0
        ' Dist_tot is the summed thickness of all front layers and serves as the foundation level
        ' for every comparison below.
        For i = 1 To Numstrati_Ant
            Dist_tot = Dist_tot + H_Strato_Ant(i)
        Next i

        'Add point to Left in order to consider the last segment
        X(1, Numnp(1) + 1) = X(1, 1)
        ' A copy of point 1 past the last point lets the backward scan treat the last-to-first
        ' segment like any other.
        Y(1, Numnp(1) + 1) = Y(1, 1)

        'Individuazione Punto piu' alto sopra fondazione
        pnt_alto = Numnp(1) + 1
        ' pnt_alto is the highest-index point at or above Dist_tot. If no point qualifies it stays
        ' on the closing point, and the scan below then stops after its first pair, finding at
        ' most one recess.
        For iasc = Numnp(1) To 1 Step -1
            If Y(1, iasc) >= Dist_tot Then
                pnt_alto = iasc
                Exit For
            End If
        Next iasc

        ' Individuazione delle rientranze
        Nro_Rientranze_Ant = 0

        iasc = Numnp(1) + 1
        ' Walks indices downward from the closing point. A pair where the lower index lies further
        ' right (greater X) opens a recess; pairs that do not advance one step until pnt_alto is
        ' reached.
        Do

            iasc1 = iasc - 1

            'Esamina coppia di punti  iasc - iasc1
            If X(1, iasc1) <= X(1, iasc) Then
                iasc = iasc1
                If iasc <= pnt_alto Then
                    Exit Do
                Else
                    GoTo Salta
                End If
            Else
                Nro_Rientranze_Ant = Nro_Rientranze_Ant + 1
                ' The recess starts at the higher index. Its end is either the next point, when
                ' that is already at or below pnt_alto, or the first later point whose X is back
                ' at or left of the start.
                pnt_ini_rientranza_ant(Nro_Rientranze_Ant) = iasc
                'Se il secondo punto della rientranza e' sotto i punti piu alti
                'memorizza punto
                If iasc1 <= pnt_alto Then
                    pnt_fin_rientranza_ant(Nro_Rientranze_Ant) = iasc1
                Else
                    'Ricerca punti seguenti fino ad individuare un punto piu a destra
                    Do
                        iasc1 = iasc1 - 1
                        If iasc1 = pnt_alto Then
                            pnt_fin_rientranza_ant(Nro_Rientranze_Ant) = iasc1
                            Exit Do
                        Else
                            If X(1, iasc1) <= X(1, iasc) Then
                                pnt_fin_rientranza_ant(Nro_Rientranze_Ant) = iasc1
                                iasc = iasc1
                                GoTo Salta
                            End If
                        End If
                    Loop
                End If
                ' Reached only when a recess ended at or below pnt_alto, so no further recess is
                ' searched.
                Exit Do
            End If
Salta:
        Loop

        ' Memorizzazione dati punti rientranze
        For i = 1 To Nro_Rientranze_Ant
            'Esamina le rientranze dall alto verso il basso: la prima verificata 
            ' e' l+ultima da inserire nella copertura
            Nro_pti_RA(i) = pnt_ini_rientranza_ant(i) - pnt_fin_rientranza_ant(i) + 1
            ' Points are copied in increasing profile index, so entry 1 is the recess end and the
            ' last entry is its start.
            For iasc = 1 To Nro_pti_RA(i)
                x_pto_RA(i, iasc) = X(1, pnt_fin_rientranza_ant(i) + iasc - 1)
                y_pto_RA(i, iasc) = Y(1, pnt_fin_rientranza_ant(i) + iasc - 1)
            Next iasc

            'Completa l'ultima rientranza al livello di fondazione
            If i = Nro_Rientranze_Ant Then
                ' Only the last recess is clipped. Its first point is moved down along the line
                ' through points 2 and 1 to the foundation level Dist_tot.
                If y_pto_RA(i, 1) > Dist_tot Then
                    x1 = x_pto_RA(i, 2)
                    y1 = y_pto_RA(i, 2)
                    x2 = x_pto_RA(i, 1)
                    y2 = y_pto_RA(i, 1)
                    y0 = Dist_tot
                    If x2 = x1 Then
                        x0 = x2
                    Else
                        x0 = x1 + (x2 - x1) / (y2 - y1) * (y0 - y1)
                    End If
                    x_pto_RA(i, 1) = x0
                    y_pto_RA(i, 1) = y0
                End If
            End If

            ' Ultimo punto rientranza piu' monte - copertura
            If x_pto_RA(i, 1) < x_pto_RA(i, Nro_pti_RA(i)) Then
                ' Moves point 1 along the line through points 2 and 1 to the X of the recess's
                ' last point. After this the next test cannot also fire.
                x1 = x_pto_RA(i, 2)
                y1 = y_pto_RA(i, 2)
                x2 = x_pto_RA(i, 1)
                y2 = y_pto_RA(i, 1)

                xt = x_pto_RA(i, Nro_pti_RA(i))
                yt = y1 + (y2 - y1) / (x2 - x1) * (xt - x1)
                x_pto_RA(i, 1) = xt
                y_pto_RA(i, 1) = yt
            End If

            'Ultimo punto rientranza piu' a valle - copertura
            If x_pto_RA(i, 1) > x_pto_RA(i, Nro_pti_RA(i)) Then
                xt = x_pto_RA(i, Nro_pti_RA(i))
                ' Adds a point at the last point's X on a line rising from Dist_tot at the top
                ' front layer's angle. Example: Dist_tot=5, x of point 1=4, xt=1, angle 45° gives
                ' yt=5+3·1=8.
                yt = Dist_tot + (x_pto_RA(i, 1) - xt) * Math.Tan(Alpha_Strato_Ant(Numstrati_Ant) * pi / 180)
                Nro_pti_RA(i) = Nro_pti_RA(i) + 1
                x_pto_RA(i, Nro_pti_RA(i)) = xt
                y_pto_RA(i, Nro_pti_RA(i)) = yt
            End If

            'Individuazione strati di terreno interessati da terreno e fondazione
            imax = Nro_pti_RA(i)
            ' The last recess leaves its final point out of layer lookup, splitting and block
            ' building.
            If i = Nro_Rientranze_Ant Then imax = Nro_pti_RA(i) - 1
            For iasc = imax To 1 Step -1
                y1 = y_pto_RA(i, iasc)
                dist2 = 0
                ' The layer is the first whose cumulative thickness exceeds y. On an exact
                ' interface the upper layer j+1 is used when the next point is at or above it.
                ' Example: H=2,3 and y=2 gives layer 1, or layer 2 if the following point is
                ' higher.
                For j = 1 To Numstrati_Ant
                    dist2 = dist2 + H_Strato_Ant(j)
                    If dist2 > y1 Then
                        n_strato_ptoA(i, iasc) = j : Exit For
                    Else
                        If dist2 = y1 Then
                            n_strato_ptoA(i, iasc) = j
                            If iasc < imax And y1 <= y_pto_RA(i, iasc + 1) Then
                                n_strato_ptoA(i, iasc) = j + 1
                            End If
                            Exit For
                        End If
                    End If
                Next j
            Next iasc

            '       Frazionamento segmenti halvando cambiamenti interfaccia strati
            iasc = 0
            ' Inserts a point wherever a descending segment crosses a layer interface. Only the
            ' highest interface is inserted per pass, and the new point starts the next segment,
            ' so lower interfaces are caught later. Example: H=2,3,4, segment y 8→1 gains y=5
            ' (layer 2), then y=2 (layer 1).
            Do
                iasc = iasc + 1
                ' The exit test is re-evaluated each pass because insertions grow Nro_pti_RA(i).
                If (i = Nro_Rientranze_Ant) And (iasc = Nro_pti_RA(i) - 1) Then Exit Do
                If iasc = Nro_pti_RA(i) Then Exit Do
                x1 = x_pto_RA(i, iasc)
                y1 = y_pto_RA(i, iasc)
                x2 = x_pto_RA(i, iasc + 1)
                y2 = y_pto_RA(i, iasc + 1)

                dist2 = 0
                For j = 1 To Numstrati_Ant
                    dist2 = dist2 + H_Strato_Ant(j)
                Next j

                'Reparti alti nuova fondazione
                For j = Numstrati_Ant To 1 Step -1
                    dist2 = dist2 - H_Strato_Ant(j)
                    ' Strict inequalities skip rising segments and segments that merely touch an
                    ' interface.
                    If dist2 < y1 And dist2 > y2 Then
                        Nro_pti_RA(i) = Nro_pti_RA(i) + 1

                        For iasc1 = Nro_pti_RA(i) - 1 To iasc + 1 Step -1
                            x_pto_RA(i, iasc1 + 1) = x_pto_RA(i, iasc1)
                            y_pto_RA(i, iasc1 + 1) = y_pto_RA(i, iasc1)
                            n_strato_ptoA(i, iasc1 + 1) = n_strato_ptoA(i, iasc1)
                        Next iasc1

                        y_pto_RA(i, iasc + 1) = dist2
                        x0 = x1 + (x2 - x1) / (y2 - y1) * (dist2 - y1)
                        x_pto_RA(i, iasc + 1) = x0
                        ' The inserted point takes the layer below the interface it lies on.
                        n_strato_ptoA(i, iasc + 1) = j - 1

                        Exit For
                    End If
                Next j

            Loop

            '       Frazionamento con falda se prevista
            If HwA <= 0 Then GoTo CampN
            ' Splits at most one descending segment per recess at y=HwA; Exit Do stops after the
            ' first insertion.
            iasc = 0
            Do
                iasc = iasc + 1
                'Aggiunto 01/06/2015
                'non frazionare ultimo segmento
                If (i = Nro_Rientranze_Ant) And (iasc = Nro_pti_RA(i) - 1) Then Exit Do
                If iasc = Nro_pti_RA(i) Then Exit Do
                x1 = x_pto_RA(i, iasc)
                y1 = y_pto_RA(i, iasc)
                x2 = x_pto_RA(i, iasc + 1)
                y2 = y_pto_RA(i, iasc + 1)

                dist2 = HwA
                If dist2 < y1 And dist2 > y2 Then
                    Nro_pti_RA(i) = Nro_pti_RA(i) + 1
                    For iasc1 = Nro_pti_RA(i) - 1 To iasc + 1 Step -1
                        x_pto_RA(i, iasc1 + 1) = x_pto_RA(i, iasc1)
                        y_pto_RA(i, iasc1 + 1) = y_pto_RA(i, iasc1)
                        n_strato_ptoA(i, iasc1 + 1) = n_strato_ptoA(i, iasc1)
                    Next iasc1
                    y_pto_RA(i, iasc + 1) = dist2
                    x0 = x1 + (x2 - x1) / (y2 - y1) * (dist2 - y1)
                    x_pto_RA(i, iasc + 1) = x0
                    ' The water-level point keeps the layer of the segment's start, since HwA is
                    ' not a layer boundary.
                    n_strato_ptoA(i, iasc + 1) = n_strato_ptoA(i, iasc)
                    Exit Do
                End If
            Loop

CampN:
        Next i

        ' Each segment between consecutive recess points becomes a quadrilateral. It runs from the
        ' segment's two ends to the vertical line x0 through the recess's last point.
        Num_Aree_TerrenoA = 0
        For i = 1 To Nro_Rientranze_Ant
            x0 = x_pto_RA(i, Nro_pti_RA(i))
            imax = Nro_pti_RA(i)
            If i = Nro_Rientranze_Ant Then imax = Nro_pti_RA(i) - 1
            For iasc = 2 To imax
                x1 = x_pto_RA(i, iasc - 1)
                y1 = y_pto_RA(i, iasc - 1)
                n1 = n_strato_ptoA(i, iasc - 1)

                x2 = x_pto_RA(i, iasc)
                y2 = y_pto_RA(i, iasc)
                n2 = n_strato_ptoA(i, iasc)

                ' For iasc=2 this reads column 0 of n_strato_ptoA.
                n0 = n_strato_ptoA(i, iasc - 2)

                Num_Aree_TerrenoA = Num_Aree_TerrenoA + 1

                x_MTA(Num_Aree_TerrenoA, 1) = x1
                y_MTA(Num_Aree_TerrenoA, 1) = y1

                x_MTA(Num_Aree_TerrenoA, 2) = x2
                y_MTA(Num_Aree_TerrenoA, 2) = y2

                x_MTA(Num_Aree_TerrenoA, 3) = x0
                ' Vertex 3 is projected horizontally when both ends share a layer. Otherwise it is
                ' projected along the slope of the end point's layer.
                If n1 = n2 Then
                    y_MTA(Num_Aree_TerrenoA, 3) = y2
                Else
                    y_MTA(Num_Aree_TerrenoA, 3) = y2 + (x2 - x0) * Math.Tan(Alpha_Strato_Ant(n2) * pi / 180)
                End If

                x_MTA(Num_Aree_TerrenoA, 4) = x0
                ' Vertex 4 projects the start point the same way, comparing its layer with the
                ' previous point's.
                If n1 = n0 Then
                    y_MTA(Num_Aree_TerrenoA, 4) = y1
                Else
                    y_MTA(Num_Aree_TerrenoA, 4) = y1 + (x1 - x0) * Math.Tan(Alpha_Strato_Ant(n1) * pi / 180)
                End If

                'Ultima Area quindi completa ultimo punto
                If i = Nro_Rientranze_Ant And iasc = 2 Then
                    x_MTA(Num_Aree_TerrenoA, 1) = x1
                    y_MTA(Num_Aree_TerrenoA, 1) = y1

                    x_MTA(Num_Aree_TerrenoA, 2) = x2
                    y_MTA(Num_Aree_TerrenoA, 2) = y2

                    x_MTA(Num_Aree_TerrenoA, 3) = x0
                    If n2 = n1 Then
                        y_MTA(Num_Aree_TerrenoA, 3) = y2
                    Else
                        y_MTA(Num_Aree_TerrenoA, 3) = y2 + (x2 - x0) * Math.Tan(Alpha_Strato_Ant(n2) * pi / 180)
                    End If

                    x_MTA(Num_Aree_TerrenoA, 4) = x_pto_RA(i, Nro_pti_RA(i))
                    y_MTA(Num_Aree_TerrenoA, 4) = y_pto_RA(i, Nro_pti_RA(i))

                End If

                ' Sums signed trapezoid areas under each edge, plus first moments built from a
                ' rectangle and a triangle per edge. Example, vertices (0,1),(1,1),(1,0),(0,0):
                ' S=1, Ym=0.5, Xm=0.5, centroid (0.5,0.5).
                Xm = 0 : Ym = 0 : S = 0
                For k = 1 To 4
                    kk = k + 1 : If k = 4 Then kk = 1
                    x1 = x_MTA(Num_Aree_TerrenoA, k)
                    y1 = y_MTA(Num_Aree_TerrenoA, k)
                    x2 = x_MTA(Num_Aree_TerrenoA, kk)
                    y2 = y_MTA(Num_Aree_TerrenoA, kk)

                    ' Area under the edge: mean height times signed width. Its sign depends on the
                    ' direction the vertices run.
                    s1 = (y2 + y1) / 2 * (x2 - x1)

                    ' Moments use the rectangle centroid at half height and the triangle centroid
                    ' a third of the rise above y1. X1s and X2s do the same with horizontal
                    ' strips.
                    X1p = (x2 - x1) * y1 * (y1 / 2)
                    X2p = (x2 - x1) * (y2 - y1) / 2 * (y1 + (y2 - y1) / 3)
                    X1s = (y1 - y2) * x1 * (x1 / 2)
                    X2s = (y1 - y2) * (x2 - x1) / 2 * (x1 + (x2 - x1) / 3)


                    S = S + s1
                    Ym = Ym + (X1p + X2p)
                    Xm = Xm + (X1s + X2s)

                Next k


                ' A block whose |S| is within Tolleranza is dropped by stepping the counter back,
                ' so the next block reuses its slot.
                If System.Math.Abs(S) <= Tolleranza Then
                    Xcoord = 0 : Ycoord = 0
                    Num_Aree_TerrenoA = Num_Aree_TerrenoA - 1
                Else
                    ' Xm, Ym and S share the same sign convention, so the division gives the
                    ' centroid for either vertex order.
                    Xcoord = Xm / S
                    Ycoord = Ym / S


                    ' The area is stored with its sign, and the mass inherits it.
                    Area_TerrenoA(Num_Aree_TerrenoA) = S

                    ' The block takes the layer of the segment's start point.
                    Strato_TerrenoA(Num_Aree_TerrenoA) = n_strato_ptoA(i, iasc - 1)

                    Gamma_TerrenoA(Num_Aree_TerrenoA) = Gamma_Strato_Ant(Strato_TerrenoA(Num_Aree_TerrenoA))
                    Massa_TerrenoA(Num_Aree_TerrenoA) = Area_TerrenoA(Num_Aree_TerrenoA) * Gamma_TerrenoA(Num_Aree_TerrenoA)
                    Xg_massa_TerrenoA(Num_Aree_TerrenoA) = Xcoord
                    Yg_Massa_TerrenoA(Num_Aree_TerrenoA) = Ycoord

                End If
            Next iasc
        Next i

    End Sub
    ''' <summary>
    ''' Builds x1_Segm…N_terreno_Segm and N_Segmenti, the segments along which thrust is computed on
    ''' the back side.
    ''' </summary>
    Public Sub Calcola_Profilo_di_Spinta_di_Calcolo()
        Dim dist1 As Single
        Dim x1, y1, x2, y2, x0, y0, dxx0 As Single
        Dim yp2, yyt, csi_in, phi0, xa, ya, xb, yb, x1p, y1p, dist2 As Single
        Dim iasc, i, i1, ip, k As Integer
        Dim Corde_Verificate As Integer


        'Individuazione Strato Fondazione
        dist1 = 0
        ' dist1 is the summed back-layer thickness and stays unchanged even if the last layer is
        ' trimmed below.
        For i = 1 To Numstrati
            dist1 = dist1 + H_Strato(i)
        Next i

        'Verifica che il punto piu' alto dell'opera non sia sotto la fondazione
        yp2 = 0
        ' yp2 starts at 0, so profiles lying entirely below 0 report 0 as their top.
        For i = 1 To Numnp(1)
            If Y(1, i) > yp2 Then
                yp2 = Y(1, i)
            End If
        Next i

        ' When the layers' top coincides with the profile's top within Tolleranza, the last layer
        ' is trimmed by Tolleranza/100. This change stays in H_Strato for every later reader.
        If Math.Abs(dist1 - yp2) <= Tolleranza Then
            H_Strato(Numstrati) = H_Strato(Numstrati) - Tolleranza / 100
        End If


        'Individuazione Punto limite area attiva
        yyt = dist1
        ' dxx0 is where the profile first rises through level dist1, starting from segment 2. If
        ' no segment crosses, it keeps its default of 0.
        For iasc = 2 To Numnp(1) - 1
            x1 = X(1, iasc)
            y1 = Y(1, iasc)
            x2 = X(1, iasc + 1)
            y2 = Y(1, iasc + 1)
            If (y1 < yyt) And (y2 >= yyt) Then
                dxx0 = x1 + (yyt - y1) / (y2 - y1) * (x2 - x1)
                Exit For
            End If
        Next iasc

        ' The first chord runs from profile point 2 to point 3; i1=1 selects the layer-check
        ' branch.
        iasc = 1
        x1 = X(1, 2)
        y1 = Y(1, 2)
        x2 = X(1, 3)
        y2 = Y(1, 3)
        'Numero riferimento corda
        i1 = 1

FaseControllo:
        ' i1 selects the step. 1 means a chord still to be checked against layers and slope; 0
        ' means a chord already built from a layer top is just recorded.
        Select Case i1
            Case 1 'Ricerca limite sotto-strati
                y0 = 0
                ' Finds layer k containing the chord start. A chord crossing that layer's top is
                ' cut there. If the start lies above every layer, k keeps its previous value.
                For i = 1 To Numstrati
                    y0 = y0 + H_Strato(i)

                    If y0 <= y1 Then 'Punto corda sopra quota sotto-strato
                    ElseIf y0 >= y2 Then 'Strato intermedio ITERARE
                        k = i : Exit For
                    Else 'Strato intermedio
                        x0 = x1 + (y0 - y1) / (y2 - y1) * (x2 - x1)
                        x2 = x0 : y2 = y0 : k = i : Exit For
                    End If

                Next i

                If x1 = x2 Then 'Corda verticale
                    N_Segmenti = iasc  'Ultimo conio calcolato
                    x1_Segm(iasc) = x1
                    y1_Segm(iasc) = y1
                    x2_Segm(iasc) = x2
                    y2_Segm(iasc) = y2
                    Csi_Segm(iasc) = 90
                    N_terreno_Segm(iasc) = k
                    Corde_Verificate = 1
                    GoTo VerifConcio
                End If

                ' csi_in is the chord's tilt from vertical. Example: phi=30° gives a 20° limit;
                ' dx=1, dy=4 tilts 14.04°, so Csi=104.04. dx=1, dy=2 tilts 26.57° and falls
                ' through. Horizontal chords are set to ±90° and never pass the limit test.
                If y1 = y2 Then
                    If x2 < x1 Then csi_in = -pi / 2
                    If x2 > x1 Then csi_in = pi / 2
                Else
                    phi0 = Phi_Strato(k) * pi / 180
                    csi_in = Math.Atan((x2 - x1) / (y2 - y1))
                    If Math.Abs(csi_in) <= 2 / 3 * phi0 Then
                        N_Segmenti = iasc
                        x1_Segm(iasc) = x1
                        y1_Segm(iasc) = y1
                        x2_Segm(iasc) = x2
                        y2_Segm(iasc) = y2
                        Csi_Segm(iasc) = 90 + csi_in * 180 / pi
                        N_terreno_Segm(iasc) = k
                        Corde_Verificate = 1
                        GoTo VerifConcio
                    End If

                End If


                ' Negative tilt: the chord heads left. A vertical chord is raised from (x1,y1) up
                ' to whichever is lower, the layer's sloping top or the profile above.
                If csi_in < 0 Then  'Strato Intermedio Parete verso monte

                    For i = 2 To Numnp(1) - 1
                        If Y(1, i) < y0 And Y(1, i + 1) >= y0 Then
                            ' (xa,ya) is where the profile crosses the layer top y0. yb extends
                            ' that surface at Alpha_Strato(k) to x=x1.
                            xa = X(1, i) + (y0 - Y(1, i)) / (Y(1, i + 1) - Y(1, i)) * (X(1, i + 1) - X(1, i))
                            ya = y0
                            xb = x1
                            yb = ya + (xb - xa) * Math.Tan(Alpha_Strato(k) * pi / 180)
                            Exit For
                        End If
                    Next i

                    ' ip is the first point at or above y1 and at or right of x1, where the search
                    ' for the profile above x1 starts.
                    For i = 2 To Numnp(1)
                        If Y(1, i) >= y1 And X(1, i) >= x1 Then
                            ip = i
                            Exit For
                        End If
                    Next i
                    y1p = 0

                    ' y1p is the profile height at x=x1; 0 doubles as the not-found marker.
                    For i = ip To Numnp(1) - 1
                        If X(1, i) < x1 And X(1, i + 1) >= x1 Then
                            x1p = x1
                            y1p = Y(1, i) + (x1p - X(1, i)) / (X(1, i + 1) - X(1, i)) * (Y(1, i + 1) - Y(1, i))
                            Exit For
                        End If
                    Next i

                    ' Ending on the layer surface sets the flag to 0, so the next chord climbs
                    ' into the next layer. Ending on the profile sets it to 1, so the next chord
                    ' follows the profile.
                    If y1p = 0 Then 'Senza parete
                        x2 = xb
                        y2 = yb
                        N_Segmenti = iasc
                        x1_Segm(iasc) = x1
                        y1_Segm(iasc) = y1
                        x2_Segm(iasc) = x2
                        y2_Segm(iasc) = y2
                        Csi_Segm(iasc) = 90
                        N_terreno_Segm(iasc) = k
                        Corde_Verificate = 0

                    Else 'Con parete
                        If y1p > yb Then 'Corda sotto il piano del terreno
                            x2 = xb
                            y2 = yb
                            N_Segmenti = iasc
                            x1_Segm(iasc) = x1
                            y1_Segm(iasc) = y1
                            x2_Segm(iasc) = x2
                            y2_Segm(iasc) = y2
                            Csi_Segm(iasc) = 90
                            N_terreno_Segm(iasc) = k
                            Corde_Verificate = 0
                        Else 'Corda sopra il piano del terreno
                            x2 = x1p
                            y2 = y1p
                            N_Segmenti = iasc
                            x1_Segm(iasc) = x1
                            y1_Segm(iasc) = y1
                            x2_Segm(iasc) = x2
                            y2_Segm(iasc) = y2
                            Csi_Segm(iasc) = 90
                            N_terreno_Segm(iasc) = k
                            Corde_Verificate = 1
                        End If
                    End If

                Else
                    ' A horizontal chord is skipped. Decrementing iasc makes the increment after
                    ' VerifConcio reuse the same slot.
                    If y1 = y2 Then 'Segmento orizzontale non utilizzato
                        iasc = iasc - 1
                    Else ' Solo Strati liberi da parete accitata
                        ' Other over-tilted chords are replaced by a vertical one at x2.
                        x1 = x2
                        N_Segmenti = iasc
                        x1_Segm(iasc) = x1
                        y1_Segm(iasc) = y1
                        x2_Segm(iasc) = x2
                        y2_Segm(iasc) = y2
                        Csi_Segm(iasc) = 90
                        N_terreno_Segm(iasc) = k
                        Corde_Verificate = 1
                    End If
                End If

            Case 0 ' Segmento concluso
                N_Segmenti = iasc
                x1_Segm(iasc) = x1
                y1_Segm(iasc) = y1
                x2_Segm(iasc) = x2
                y2_Segm(iasc) = y2
                Csi_Segm(iasc) = 90
                N_terreno_Segm(iasc) = k

            Case Else
                GoTo CampF

        End Select

' Stops when the chord end is within 1% of the top layer's ground line at x2. Example: yyt=6,
' dxx0=2, x2=5, angle 10° gives xp0=6.529, so any y2 between 6.464 and 6.594 ends the chain.
VerifConcio:
        Dim xp0, dxp0 As Single
        xp0 = yyt + (x2 - dxx0) * Math.Tan(Alpha_Strato(Numstrati) * pi / 180)
        dxp0 = Math.Abs(0.01 * xp0)
        If Math.Abs(y2 - xp0) <= dxp0 Then GoTo CampF

        iasc = iasc + 1
        x1 = x2
        y1 = y2
        ' The flag of the chord just built selects how the next chord is found.
        i1 = Corde_Verificate
        Select Case i1
            Case 1
                ' Case 1: the next end is the first profile point, in index order, that is level
                ' with y1 at a different X or higher than y1.
                For i = 2 To Numnp(1)
                    If Y(1, i) = y1 And X(1, i) <> x1 Then
                        x2 = X(1, i) : y2 = Y(1, i)
                        Exit For
                    End If
                    If Y(1, i) > y1 Then
                        x2 = X(1, i) : y2 = Y(1, i)
                        Exit For
                    End If
                Next i
                Corde_Verificate = 1
                GoTo FaseControllo

            Case Else
                ' Otherwise the walk moves up one layer and repeats the wall/surface choice for
                ' the new layer top.
                k = k + 1
                y0 = y0 + H_Strato(k)

                For i = 2 To Numnp(1) - 1
                    If Y(1, i) < y0 And Y(1, i + 1) >= y0 Then
                        xa = X(1, i) + (y0 - Y(1, i)) / (Y(1, i + 1) - Y(1, i)) * (X(1, i + 1) - X(1, i))
                        ya = y0
                        xb = x1
                        yb = ya + (xb - xa) * Math.Tan(Alpha_Strato(k) * pi / 180)
                        Exit For
                    End If
                Next i

                For i = 2 To Numnp(1)
                    If Y(1, i) >= y1 Then
                        ' Unlike the first search, ip starts one point before the first point at
                        ' or above y1, with no X condition.
                        ip = i - 1
                        Exit For
                    End If
                Next i
                y1p = 0

                For i = ip To Numnp(1) - 1
                    If X(1, i) < x1 And X(1, i + 1) >= x1 Then
                        x1p = x1
                        y1p = Y(1, i) + (x1p - X(1, i)) / (X(1, i + 1) - X(1, i)) * (Y(1, i + 1) - Y(1, i))
                        Exit For
                    End If
                Next i

                If y1p = 0 Then 'Senza parete
                    x2 = xb
                    y2 = yb
                    Corde_Verificate = 0
                Else 'Con parete
                    If y1p > yb Then 'Corda sotto il piano del terreno
                        x2 = xb
                        y2 = yb
                        Corde_Verificate = 0
                    Else  'Corda sopra il piano del terreno
                        x2 = x1p
                        y2 = y1p
                        Corde_Verificate = 1
                    End If
                End If

                GoTo FaseControllo
        End Select

        '----------------------------------------------------------------------
        '----------------------------------------------------------------------
CampF:
        ' If Hw is positive, the first rising segment that strictly crosses Hw is split there. The
        ' segments after it shift up one slot and the sub then returns.
        If Hw <= 0 Then GoTo CampN

        For iasc = 1 To N_Segmenti
            x1 = x1_Segm(iasc)
            y1 = y1_Segm(iasc)
            x2 = x2_Segm(iasc)
            y2 = y2_Segm(iasc)
            dist2 = Hw
            If y1 < dist2 And y2 > dist2 Then
                x0 = x1 + (dist2 - y1) / (y2 - y1) * (x2 - x1)
                y0 = dist2
                N_Segmenti = N_Segmenti + 1
                For i = N_Segmenti To iasc + 1 Step -1
                    x1_Segm(i) = x1_Segm(i - 1)
                    y1_Segm(i) = y1_Segm(i - 1)
                    x2_Segm(i) = x2_Segm(i - 1)
                    y2_Segm(i) = y2_Segm(i - 1)
                    Csi_Segm(i) = Csi_Segm(i - 1)
                    N_terreno_Segm(i) = N_terreno_Segm(i - 1)
                Next i
                x1_Segm(iasc + 1) = x0
                y1_Segm(iasc + 1) = y0
                ' The original segment now ends at the water level. The copy starts there and
                ' keeps the original end, Csi and layer.
                x2_Segm(iasc) = x0
                y2_Segm(iasc) = y0
                Exit Sub
            End If
        Next iasc

CampN:
        '----------------------------------------------------------------------
        '----------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Design values: tan φ divided by M?_1, cohesion by M?_2, unit weight by M?_4, for both factor
    ''' sets. Example: φ=30°, factor 1.25 gives atan(0.5774/1.25)=24.79°.
    ''' </summary>
    Public Sub Calcola_ParamGEO_di_Calcolo()
        Dim i As Integer

        ' Assegna Peso spec., Cu e Phi design
        ReDim Gamma_Strato_D1(Numstrati)
        ReDim Coe_Strato_D1(Numstrati)
        ReDim Phi_Strato_D1(Numstrati)

        ReDim Gamma_Strato_D2(Numstrati)
        ReDim Coe_Strato_D2(Numstrati)
        ReDim Phi_Strato_D2(Numstrati)

        For i = 1 To Numstrati
            Phi_Strato_D1(i) = Math.Atan(Math.Tan(Phi_Strato(i) * pi / 180) / M1_1) * (180 / pi)
            Coe_Strato_D1(i) = Coe_Strato(i) / M1_2
            Gamma_Strato_D1(i) = Gamma_Strato(i) / M1_4

            Phi_Strato_D2(i) = Math.Atan(Math.Tan(Phi_Strato(i) * pi / 180) / M2_1) * (180 / pi)
            Coe_Strato_D2(i) = Coe_Strato(i) / M2_2
            Gamma_Strato_D2(i) = Gamma_Strato(i) / M2_4
        Next i

        ' Front-layer design arrays are rebuilt only when front soil is considered; otherwise they
        ' keep whatever they held.
        If Considera_Terreno_Anteriore Then
            ' Assegna Peso, Cu e Phi design
            ReDim Gamma_StratoA_D1(Numstrati_Ant)
            ReDim Coe_StratoA_D1(Numstrati_Ant)
            ReDim Phi_StratoA_D1(Numstrati_Ant)

            ReDim Gamma_StratoA_D2(Numstrati_Ant)
            ReDim Coe_StratoA_D2(Numstrati_Ant)
            ReDim Phi_StratoA_D2(Numstrati_Ant)

            For i = 1 To Numstrati_Ant
                Phi_StratoA_D1(i) = Math.Atan(Math.Tan(Phi_Strato_Ant(i) * pi / 180) / M1_1) * (180 / pi)
                Coe_StratoA_D1(i) = Coe_Strato_Ant(i) / M1_2
                Gamma_StratoA_D1(i) = Gamma_Strato_Ant(i) / M1_4

                Phi_StratoA_D2(i) = Math.Atan(Math.Tan(Phi_Strato_Ant(i) * pi / 180) / M2_1) * (180 / pi)
                Coe_StratoA_D2(i) = Coe_Strato_Ant(i) / M2_2
                Gamma_StratoA_D2(i) = Gamma_Strato_Ant(i) / M2_4
            Next i
        End If

    End Sub

End Module
