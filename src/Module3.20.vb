' Computes the area, weight and centroid of the part of polygon 1 (X(1,·), Y(1,·)) that lies left
' of a vertical cut at X_Sez_Ant(k). It also fills a grid of trial circle centres, each with a
' radius and two endpoints where its circle crosses a front ground line and a back ground line.
' Both routines read module-level geometry (X, Y, Numnp, Tolleranza). The second one writes the
' per-centre arrays and widens the shared bounds xmin, ymin, xmax and ymax.
Imports System.Math
Partial Module Module3

    Sub Calcola_Peso_Fondaz_Anteriore(ByVal k As Integer, ByRef Area_Fond As Single, ByRef Peso_Fond As Single, ByRef Xg_Fond As Single, ByRef Yg_Fond As Single)

        Dim i, j As Integer
        Dim Xa As New Single
        Dim Ya As New Single
        Dim Xb As New Single
        Dim Yb As New Single
        Dim d_Area_Conci As New Single
        Dim d_Area_Terre As New Single
        Dim d_Area_Concr As New Single
        Dim Xg_C As New Single
        Dim Xg_T As New Single

        Dim X_SezAnt As Single
        ' Cut abscissa. Y1_Sez_Ant(k) becomes the point where the boundary enters the cut region,
        ' and Y2_Sez_Ant(k) the point where it leaves.
        X_SezAnt = X_Sez_Ant(k)


        ' The outputs are ByRef and are accumulated into below, so they must start from zero.
        Area_Fond = 0
        Peso_Fond = 0

        Xg_C = 0
        Xg_T = 0
        Dim Esci As Boolean = False
        Dim chiudi As Boolean = False
        ' Walks the polygon backwards as edges 2→1, 1→N, then N→N-1 down to 3→2, where N =
        ' Numnp(1).
        For i = Numnp(1) + 2 To 3 Step -1

            ' The previous edge left the cut region, so this pass adds the vertical closing edge
            ' along the cut from Y2 down to Y1 and then stops.
            If Esci = True Then
                Xa = X_SezAnt
                Ya = Y2_Sez_Ant(k)
                Xb = X_SezAnt
                Yb = Y1_Sez_Ant(k)
                chiudi = True
                GoTo Conteggio_Parziale
            End If

            If i = Numnp(1) + 2 Then
                'Punto relativo all'origine dell'opera
                Xa = X(1, 2)
                Ya = Y(1, 2)
                'Punto relativo alla testa del muro
                Xb = X(1, 1)
                Yb = Y(1, 1)
            End If

            If i = Numnp(1) + 1 Then
                'Punto relativo all'origine dell'opera
                Xa = X(1, 1)
                Ya = Y(1, 1)
                'Punto relativo alla testa del muro
                Xb = X(1, Numnp(1))
                Yb = Y(1, Numnp(1))
            End If

            If i <= Numnp(1) Then
                j = i - 1

                'Punto relativo all'origine dell'opera
                Xa = X(1, i)
                Ya = Y(1, i)
                'Punto relativo alla testa del muro
                Xb = X(1, j)
                Yb = Y(1, j)
            End If


            ' Clips each edge against the cut line, with Tolleranza as slack. Edges wholly at or
            ' right of the cut are skipped. An edge crossing inward starts on the cut. An edge
            ' crossing outward ends on the cut and triggers the closing edge.
            If Xa >= X_SezAnt - Tolleranza And Xb >= X_SezAnt - Tolleranza Then
                '
                'il concio non è interessato dalla fondazione
                '
                GoTo Concio_Successivo
            ElseIf Xa >= X_SezAnt - Tolleranza And Xb < X_SezAnt - Tolleranza Then
                '
                'determino le coordinate della curva
                '
                Xa = X_SezAnt
                Ya = Y1_Sez_Ant(k)

            ElseIf Xa < X_SezAnt - Tolleranza And Xb >= X_SezAnt - Tolleranza Then
                '
                'determino le coordinate della curva
                '
                Xb = X_SezAnt
                Yb = Y2_Sez_Ant(k)
                Esci = True

            ElseIf Xa < X_SezAnt - Tolleranza And Xb < X_SezAnt - Tolleranza Then

            End If

Conteggio_Parziale:

            ' Signed trapezoid area under the edge; its sign follows the edge direction. Example:
            ' (1,2)→(3,4) gives (2+4)/2·2 = 6.
            d_Area_Conci = (Ya + Yb) / 2 * (Xb - Xa)
            ' First moment about the x-axis, as a rectangle of height Ya plus a triangle with
            ' centroid at Ya+(Yb-Ya)/3. Example: (1,2)→(3,4) gives 4 + 2·(2+2/3) ≈ 9.33. It feeds
            ' Yg_Fond.
            d_Area_Terre = (Xb - Xa) * Ya * (Ya / 2)
            d_Area_Terre += (Xb - Xa) * (Yb - Ya) / 2 * (Ya + (Yb - Ya) / 3)
            ' Same construction with the axes swapped, giving the moment about the y-axis. It
            ' feeds Xg_Fond, whose sign is flipped below to match the traversal direction.
            d_Area_Concr = (Yb - Ya) * Xa * (Xa / 2)
            d_Area_Concr += (Yb - Ya) * (Xb - Xa) / 2 * (Xa + (Xb - Xa) / 3)

            Area_Fond = Area_Fond + d_Area_Conci
            Xg_T = Xg_T + d_Area_Terre
            Xg_C = Xg_C + d_Area_Concr
            ' Once the closing edge is added the polygon is complete, so the loop ends.
            If chiudi Then GoTo esci_peso
Concio_Successivo:
        Next i

esci_peso:

        ' A zero area would divide by zero, so the centroid is reported as the origin.
        If Area_Fond = 0 Then
            Xg_Fond = 0
            Yg_Fond = 0
        Else
            Xg_Fond = -Xg_C / Area_Fond
            Yg_Fond = Xg_T / Area_Fond


        End If

        ' Abs is applied only after the centroid division, so both centroid coordinates use the
        ' signed area. The weight uses the unit weight of material 1.
        Area_Fond = Abs(Area_Fond)
        Peso_Fond = Area_Fond * Gamma_Mat(1)

    End Sub

    ''' <summary>
    ''' For each grid centre, takes the larger distance to the two base points as the radius. It
    ''' then finds where the circle cuts the front and back lines, and marks the centre invalid at
    ''' the first failed check.
    ''' </summary>
    Sub CALCOLA_SUPERFICI_SCIVOLAMENTO()

        Dim Xc, Yc, Xp, Yp, Rc, Rc1, Rc2 As Single

        For I1 = 0 To Nro_Centri_X - 1
            For J1 = 0 To Nro_Centri_Y - 1
                Xc = Origine_Maglia.X + I1 * Passo
                Yc = Origine_Maglia.Y + J1 * Passo
                X_Centro(I1, J1) = Xc
                Y_Centro(I1, J1) = Yc
                Centro_Valido(I1, J1) = True

                ' Distances from the centre to polygon nodes 1 and 2. The circle must reach at
                ' least as far as both.
                Rc1 = Sqrt((Xc - X(1, 1)) ^ 2 + (Yc - Y(1, 1)) ^ 2)
                Rc2 = Sqrt((Xc - X(1, 2)) ^ 2 + (Yc - Y(1, 2)) ^ 2)


                Dim R1 As Single = Sqrt((Punto_Base_1.X - Xc) ^ 2 + (Punto_Base_1.Y - Yc) ^ 2)
                Dim R2 As Single = Sqrt((Punto_Base_2.X - Xc) ^ 2 + (Punto_Base_2.Y - Yc) ^ 2)
                Rc = R1
                If R2 > Rc Then Rc = R2

                If Rc < Rc1 Or Rc < Rc2 Then
                    Centro_Valido(I1, J1) = False
                    GoTo Centro_Successivo
                End If
                Dim XA_Tang, YA_Tang, XB_Tang, YB_Tang As Single
                Dim Xt, Yt As Single

                If Considera_Terreno_Anteriore Then

                    Dim A_tg, DC As Single
                    ' Foot of the perpendicular from the centre onto the front line through
                    ' (X1_Sup_Ant, Y1_Sup_Ant), whose slope is -tan of the last front layer angle.
                    A_tg = Tan((-1) * Alpha_Strato_Ant(Numstrati_Ant) * PI / 180)
                    Xt = (A_tg ^ 2 * X1_Sup_Ant + A_tg * (Yc - Y1_Sup_Ant) + Xc) / (A_tg ^ 2 + 1)
                    Yt = A_tg * (Xt - X1_Sup_Ant) + Y1_Sup_Ant
                    DC = Sqrt((Xt - Xc) ^ 2 + (Yt - Yc) ^ 2)
                    If DC >= Rc Then
                        Centro_Valido(I1, J1) = False
                        GoTo Centro_Successivo
                    End If

                    Dim DT As Single
                    ' Half-chord length, sqrt(Rc²-DC²). Example: Rc=5, DC=3 gives acos(0.6), sine
                    ' 0.8, so DT=4.
                    DT = Rc * Sin(Acos(DC / Rc))
                    ' Steps the half-chord along the line towards decreasing X, giving the left
                    ' crossing point.
                    XA_Tang = Xt - DT * Cos(Alpha_Strato_Ant(Numstrati_Ant) * PI / 180)
                    YA_Tang = Yt + DT * Sin(Alpha_Strato_Ant(Numstrati_Ant) * PI / 180)

                Else

                    Dim A_tg, DC As Single
                    A_tg = Tan((-1) * Alpha_Valle_Base * PI / 180)
                    ' Without front soil the line passes through the origin with slope
                    ' -tan(Alpha_Valle_Base).
                    Xt = (A_tg ^ 2 * 0.0 + A_tg * (Yc - 0.0) + Xc) / (A_tg ^ 2 + 1)
                    Yt = A_tg * (Xt - 0.0) + 0.0
                    DC = Sqrt((Xt - Xc) ^ 2 + (Yt - Yc) ^ 2)
                    If DC >= Rc Then
                        Centro_Valido(I1, J1) = False
                        GoTo Centro_Successivo
                    End If

                    Dim DT As Single
                    DT = Rc * Sin(Acos(DC / Rc))
                    XA_Tang = Xt - DT * Cos(Alpha_Valle_Base * PI / 180)
                    YA_Tang = Yt + DT * Sin(Alpha_Valle_Base * PI / 180)

                End If


                Dim Ac_tg, DCx As Single
                Ac_tg = Tan((Alpha_Strato(Numstrati)) * PI / 180)
                ' Projects onto the back line through (Xt_Tot, Ht_Tot) with the last layer angle;
                ' Xt and Yt are reused and overwritten.
                Xt = (Ac_tg ^ 2 * Xt_Tot + Ac_tg * (Yc - Ht_Tot) + Xc) / (Ac_tg ^ 2 + 1)
                Yt = Ac_tg * (Xt - Xt_Tot) + Ht_Tot
                DCx = Sqrt((Xt - Xc) ^ 2 + (Yt - Yc) ^ 2)

                If DCx >= Rc Then
                    Centro_Valido(I1, J1) = False
                    GoTo Centro_Successivo
                End If

                Dim DTx, DTy, DTz, DTxyz As Single

                DTxyz = Rc * Sin(Acos(DCx / Rc))
                ' Steps towards increasing X to get the right crossing point.
                XB_Tang = Xt + DTxyz * Cos(Alpha_Strato(Numstrati) * PI / 180)
                YB_Tang = Yt + DTxyz * Sin(Alpha_Strato(Numstrati) * PI / 180)

                '
                'Controllo secondo X rispetto alla sagoma
                '
                If YA_Tang >= Yc Or YB_Tang >= Yc Then
                    ' Both crossing points must lie strictly below the centre.
                    Centro_Valido(I1, J1) = False
                    GoTo Centro_Successivo
                End If

                ' The right crossing must not fall left of Xt_Tot beyond Tolleranza.
                If XB_Tang < (Xt_Tot - Tolleranza) Then
                    Centro_Valido(I1, J1) = False
                    GoTo Centro_Successivo
                End If


                ' Only valid centres get the radius and endpoints written, so readers must check
                ' Centro_Valido first.
                R_Centro(I1, J1) = Rc
                XA_Centro(I1, J1) = XA_Tang
                YA_Centro(I1, J1) = YA_Tang
                XB_Centro(I1, J1) = XB_Tang
                YB_Centro(I1, J1) = YB_Tang

                ' The bounds are never reset here; they only widen from whatever values they hold
                ' on entry.
                If XA_Tang < xmin Then xmin = XA_Tang
                If YA_Tang < ymin Then ymin = YA_Tang
                If XB_Tang > xmax Then xmax = XB_Tang
                If YB_Tang > ymax Then ymax = YB_Tang

Centro_Successivo:


            Next J1

        Next I1


    End Sub

End Module
