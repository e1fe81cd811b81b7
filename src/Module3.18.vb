' Computes the area, weight and centroid of rear foundation section k. It walks the node chain of
' outline 1 and keeps only the part to the right of X_Sez_Post(k). Each kept edge adds a signed
' trapezoid strip to the area and to two first moments. A clipped start and end are pinned to
' Y1_Sez_Post(k) and Y2_Sez_Post(k), and a vertical edge at the cut closes the shape.
Partial Module Module3

    '********************************************************************************
    '*  Calcola il Peso del fondazione posteriora
    '*  Calcola l'Area e la X e Y del baricentro del Peso della fondazione Posteriora
    '*  in Fondazione
    '********************************************************************************
    Public Sub Calcola_Peso_Fondaz_Posteriore(ByVal k As Integer, _
                                              ByRef Area_Fond As Single, _
                                              ByRef Peso_Fond As Single, _
                                              ByRef Xg_Fond As Single, _
                                              ByRef Yg_Fond As Single)

        Dim im As Integer
        Dim iv As Integer
        Dim xi As Single
        Dim yi As Single
        Dim xf As Single
        Dim yf As Single
        Dim xg_ls As Single
        Dim xg_l As Single
        Dim Area_C As Single
        Dim Xg_Area_Cmb As Single
        Dim Yg_Area_Cmb As Single
        Dim xmin As Single
        Dim Cambia_Tratto As Boolean
        Dim flg_passato As Boolean

        xmin = X_Sez_Post(k)
        Area_Fond = 0.0F
        Peso_Fond = 0.0F
        Xg_Area_Cmb = 0.0F
        Yg_Area_Cmb = 0.0F

        Cambia_Tratto = False
        flg_passato = False
        For im = 1 To Numnp(1)

            ' Extra pass after the chain came back to the cut: the vertical edge from Y2 to Y1 has
            ' zero width, so it changes only Yg_Area_Cmb, and then the loop exits.
            If Cambia_Tratto = True Then
                xi = xmin
                yi = Y2_Sez_Post(k)
                xf = xmin
                yf = Y1_Sez_Post(k)
                flg_passato = True
            Else
                ' The last node has no following edge, so it adds nothing.
                If im = Numnp(1) Then GoTo ENDDO
                iv = im + 1
                xi = X(1, im)
                yi = Y(1, im)
                xf = X(1, iv)
                yf = Y(1, iv)
                ' Both ends are at or left of the cut (within Tolleranza), so the edge is
                ' discarded.
                If (X(1, im) < xmin And X(1, iv) <= xmin + Tolleranza) Or (X(1, im) <= xmin + Tolleranza And X(1, iv) < xmin) Then
                    GoTo ENDDO
                ElseIf X(1, im) <= xmin + Tolleranza And X(1, iv) > xmin Then
                    xi = xmin
                    yi = Y1_Sez_Post(k)
                ElseIf X(1, im) > xmin + Tolleranza And X(1, iv) <= xmin + Tolleranza Then
                    xf = xmin
                    yf = Y2_Sez_Post(k)
                    Cambia_Tratto = True
                Else
                End If
            End If

            ' Signed trapezoid under the edge, e.g. (0,1)→(2,3) gives (3+1)/2*2 = 4; an edge
            ' running right to left gives negative area.
            Area_C = (yf + yi) / 2.0F * (xf - xi)
            xg_ls = (xf - xi) * yi * (yi / 2.0F)
            xg_ls = xg_ls + (xf - xi) * (yf - yi) / 2.0F * (yi + ((yf - yi) / 3.0F))
            xg_l = (yf - yi) * xi * (xi / 2.0F)
            xg_l = xg_l + (yf - yi) * (xf - xi) / 2.0F * (xi + ((xf - xi) / 3.0F))

            Area_Fond = Area_Fond + Area_C
            Xg_Area_Cmb = Xg_Area_Cmb + xg_ls
            Yg_Area_Cmb = Yg_Area_Cmb + xg_l

            If flg_passato = True Then Exit For

ENDDO:


        Next im

        ' An empty or fully clipped outline gives a zero centroid instead of a division by zero.
        If Area_Fond = 0.0F Then
            Xg_Fond = 0.0F
            Yg_Fond = 0.0F
        Else
            Xg_Fond = -Yg_Area_Cmb / Area_Fond
            Yg_Fond = Xg_Area_Cmb / Area_Fond
        End If
        ' Abs is applied only after the division, so the orientation sign of the area cancels in
        ' both centroid ratios.
        Area_Fond = Math.Abs(Area_Fond)
        Peso_Fond = Area_Fond * Gamma_Mat(1)
    End Sub

End Module
