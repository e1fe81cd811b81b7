Option Strict Off
Option Explicit On

Partial Module Module3

    ''' <summary>
    ''' End points of the soil layer lines, read by the calculations and by both drawings. Back
    ''' layer i runs from the wall's back face, at the top level of layer i (the sum of H_Strato(1
    ''' to i)), rightward along Alpha_Strato(i); front layer i runs from the left end leftward and
    ''' up along Alpha_Strato_Ant(i) to the wall's front face at the sum of H_Strato_Ant(1 to i),
    ''' or to XminMuro when the front soil does not rest on the foundation. The plain arrays end at
    ''' the view (XminZoom, XmaxZoom), the _Plot twins at the sheet's xmin and xmax. Index 0 is
    ''' the base line on each side. Also sets Xt_tot (where the top back layer meets the wall) and
    ''' X1/Y1_Sup_Ant, X2/Y2_Sup_Ant (left and right ends of the top front layer).
    ''' </summary>
    Public Sub Calcola_Estremi_Strati()
        Dim i As Integer, k As Integer, kp1 As Integer, n As Integer
        Dim livello As Single, xw As Single, ymax_trovato As Single
        Dim tg As Single

        n = Numnp(1)
        If n < 2 Then Exit Sub

        '-->Strati di monte: la parete posteriore si percorre dal punto 2 in avanti
        Estremo_SX_Strato(0).X = X(1, 2) : Estremo_SX_Strato(0).Y = 0
        Estremo_SX_Strato_Plot(0) = Estremo_SX_Strato(0)
        tg = Math.Tan(Alpha_Monte_Base * Math.PI / 180)
        Estremo_DX_Strato(0).X = XmaxZoom : Estremo_DX_Strato(0).Y = (XmaxZoom - X(1, 2)) * tg
        Estremo_DX_Strato_Plot(0).X = xmax : Estremo_DX_Strato_Plot(0).Y = (xmax - X(1, 2)) * tg
        livello = 0
        For i = 1 To Numstrati
            livello = livello + H_Strato(i)
            ' First vertex within Tolleranza of the level, otherwise the first edge rising through
            ' it; a level above the wall takes its highest back vertex.
            xw = X(1, 2) : ymax_trovato = Y(1, 2)
            For k = 2 To n
                kp1 = k + 1 : If k = n Then kp1 = 1
                If Y(1, k) > ymax_trovato Then xw = X(1, k) : ymax_trovato = Y(1, k)
                If Math.Abs(Y(1, k) - livello) <= Tolleranza Then
                    xw = X(1, k) : Exit For
                End If
                If Y(1, k) < livello And Y(1, kp1) > livello Then
                    xw = X(1, k) + (livello - Y(1, k)) / (Y(1, kp1) - Y(1, k)) * (X(1, kp1) - X(1, k))
                    Exit For
                End If
            Next k
            tg = Math.Tan(Alpha_Strato(i) * Math.PI / 180)
            Estremo_SX_Strato(i).X = xw : Estremo_SX_Strato(i).Y = livello
            Estremo_DX_Strato(i).X = XmaxZoom : Estremo_DX_Strato(i).Y = livello + (XmaxZoom - xw) * tg
            Estremo_SX_Strato_Plot(i) = Estremo_SX_Strato(i)
            Estremo_DX_Strato_Plot(i).X = xmax : Estremo_DX_Strato_Plot(i).Y = livello + (xmax - xw) * tg
        Next i
        Xt_tot = Estremo_SX_Strato(Numstrati).X

        '-->Strati di valle: la parete anteriore si percorre all'indietro dal punto 1
        tg = Math.Tan(Alpha_Valle_Base * Math.PI / 180)
        Estremo_SX_Strato_Ant(0).X = XminZoom : Estremo_SX_Strato_Ant(0).Y = -XminZoom * tg
        Estremo_SX_Strato_Ant_Plot(0).X = xmin : Estremo_SX_Strato_Ant_Plot(0).Y = -xmin * tg
        Estremo_DX_Strato_Ant(0).X = X(1, 1) : Estremo_DX_Strato_Ant(0).Y = 0
        Estremo_DX_Strato_Ant_Plot(0) = Estremo_DX_Strato_Ant(0)
        If Numstrati_Ant > 0 And Considera_Terreno_Su_Fondazione = False Then Calcola_XminMuro()
        livello = 0
        For i = 1 To Numstrati_Ant
            livello = livello + H_Strato_Ant(i)
            xw = X(1, 1) : ymax_trovato = Y(1, 1)
            For k = n + 1 To 2 Step -1
                ' Index n + 1 stands for point 1, closing the outline.
                Dim kk As Integer, kpr As Integer
                kk = k : If k = n + 1 Then kk = 1
                kpr = k - 1
                If Y(1, kk) > ymax_trovato Then xw = X(1, kk) : ymax_trovato = Y(1, kk)
                If Math.Abs(Y(1, kk) - livello) <= Tolleranza Then
                    xw = X(1, kk) : Exit For
                End If
                If Y(1, kk) < livello And Y(1, kpr) > livello Then
                    xw = X(1, kk) + (livello - Y(1, kk)) / (Y(1, kpr) - Y(1, kk)) * (X(1, kpr) - X(1, kk))
                    Exit For
                End If
            Next k
            If Considera_Terreno_Su_Fondazione = False And XminMuro < xw Then xw = XminMuro
            tg = Math.Tan(Alpha_Strato_Ant(i) * Math.PI / 180)
            Estremo_DX_Strato_Ant(i).X = xw : Estremo_DX_Strato_Ant(i).Y = livello
            Estremo_SX_Strato_Ant(i).X = XminZoom : Estremo_SX_Strato_Ant(i).Y = livello + (xw - XminZoom) * tg
            Estremo_DX_Strato_Ant_Plot(i) = Estremo_DX_Strato_Ant(i)
            Estremo_SX_Strato_Ant_Plot(i).X = xmin : Estremo_SX_Strato_Ant_Plot(i).Y = livello + (xw - xmin) * tg
        Next i
        X1_Sup_Ant = Estremo_SX_Strato_Ant(Numstrati_Ant).X : Y1_Sup_Ant = Estremo_SX_Strato_Ant(Numstrati_Ant).Y
        X2_Sup_Ant = Estremo_DX_Strato_Ant(Numstrati_Ant).X : Y2_Sup_Ant = Estremo_DX_Strato_Ant(Numstrati_Ant).Y
    End Sub

End Module
