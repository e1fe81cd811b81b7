Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Drawing.Drawing2D

Partial Public Class Form1 : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Last value of Vedi_Profilo_Spinta seen by the paint: the thrust profile is rebuilt only
    ''' when the view option is switched on, since Calcola_Profilo_di_Spinta_di_Calcolo may thin
    ''' the top layer on every call.
    ''' </summary>
    Private Profilo_Visto As Integer

    ''' <summary>
    ''' Draws the section in the view set by Calcola_Limiti, Ottimizza and Zoomma: pixel x = (X −
    ''' XminZoom)·scX, pixel y = Height − (Y − YminZoom)·scY. It draws only while DisegnaOK is 1
    ''' (read, never reset). First it recomputes the layer end points (Calcola_Estremi_Strati), then
    ''' draws wall, layers, base slopes, water levels, piles, anchors and loads with their Vedi_
    ''' flags, the view options, the diagrams of the checked combination after a wall solve, the
    ''' mesh, base points and critical circle in global-stability mode, the zoom rubber band, and
    ''' last the M/N/T diagrams (Disegna_MNT) when CB_MNT is ticked. Elements look as on the
    ''' printed sheet PD_Schede_GSTAB_PrintPage.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        If DisegnaOK <> 1 Then Exit Sub
        Dim g As Graphics = e.Graphics
        Dim i As Integer, j As Integer, k As Integer, ip1 As Integer, NC As Integer
        Dim ox As Single, oy As Single
        ox = -XminZoom * scX
        oy = PictureBox1.Height + YminZoom * scY
        ' World to pixel, the inverse of the mouse maths in PictureBox1_MouseMove.
        Dim px = Function(xv As Single) CSng(ox + xv * scX)
        Dim py = Function(yv As Single) CSng(oy - yv * scY)
        Dim Punto = Function(s As String) s.Replace(",", ".")

        Dim u_forza As String = Scheda_Unita("F"), u_momento As String = Scheda_Unita("M"), u_press As String = Scheda_Unita("P")

        g.SmoothingMode = SmoothingMode.AntiAlias
        Using myPen As New Pen(Color.Black, 1), fnt As New Font("Arial", 8), fntB As New Font("Arial", 9, FontStyle.Bold)

            If Numnp(1) >= 2 Then
                Calcola_Estremi_Strati()

                '-->MATERIALI DEL MURO (il materiale 1 più spesso)
                If Vedi_Aree_Muro = 1 Then Calcola_Aree_Materiali_Muro()
                For k = 1 To Nummat
                    If Numnp(k) < 2 Then Continue For
                    Dim poli(Numnp(k) - 1) As PointF
                    For i = 1 To Numnp(k)
                        poli(i - 1) = New PointF(px(X(k, i)), py(Y(k, i)))
                    Next i
                    If Vedi_Aree_Muro = 1 Then
                        g.FillPolygon(Brushes.Gainsboro, poli)
                    End If
                    myPen.Color = Color.Black : myPen.Width = 1 : myPen.DashStyle = DashStyle.Solid
                    If k = 1 Then myPen.Width = 2
                    g.DrawPolygon(myPen, poli)
                Next k
                If Vedi_Aree_Muro = 1 Then
                    For k = 1 To Nummat
                        Dim testo_mat As String = "Mat." & k & vbCrLf & "A=" & Punto(Format(Area_mat(k), "0.00")) & " m2"
                        g.DrawString(testo_mat, fnt, Brushes.DarkGreen, px(Xg_mat(k)) - 15, py(Yg_mat(k)) - 10)
                    Next k
                End If

                '-->STRATI DI MONTE
                myPen.Color = Color.Black : myPen.Width = 1
                For i = 1 To Numstrati
                    g.DrawLine(myPen, px(Estremo_SX_Strato(i).X), py(Estremo_SX_Strato(i).Y), px(Estremo_DX_Strato(i).X), py(Estremo_DX_Strato(i).Y))
                Next i
                If Vedi_Legenda_Strati = True And Numstrati > 1 Then
                    For i = 1 To Numstrati
                        ' Number in the middle of the layer, near the right end of the view.
                        g.DrawString(i.ToString, fntB, Brushes.Black, px(XmaxZoom) - 18, (py(Estremo_DX_Strato(i - 1).Y) + py(Estremo_DX_Strato(i).Y)) / 2 - 7)
                    Next i
                End If

                '-->BASI SPIOVENTI: valle da XminZoom all'origine, monte dal punto 2 a XmaxZoom
                myPen.Width = 2
                g.DrawLine(myPen, px(XminZoom), py(-XminZoom * CSng(Tan(Alpha_Valle_Base * PI / 180))), px(0), py(0))
                g.DrawLine(myPen, px(Estremo_SX_Strato(0).X), py(Estremo_SX_Strato(0).Y), px(Estremo_DX_Strato(0).X), py(Estremo_DX_Strato(0).Y))

                '-->STRATI DI VALLE
                If Considera_Terreno_Anteriore = True And Numstrati_Ant > 0 Then
                    myPen.Width = 1
                    For i = 1 To Numstrati_Ant
                        g.DrawLine(myPen, px(Estremo_SX_Strato_Ant(i).X), py(Estremo_SX_Strato_Ant(i).Y), px(Estremo_DX_Strato_Ant(i).X), py(Estremo_DX_Strato_Ant(i).Y))
                    Next i
                    ' Soil not resting on the foundation ends on a vertical edge at XminMuro.
                    If Considera_Terreno_Su_Fondazione = False Then
                        Dim yterr As Single = 0
                        For k = Numnp(1) To 2 Step -1
                            If X(1, k) <= XminMuro + Tolleranza Then yterr = Y(1, k) : Exit For
                        Next k
                        If Estremo_DX_Strato_Ant(Numstrati_Ant).Y > yterr + Tolleranza Then
                            g.DrawLine(myPen, px(XminMuro), py(yterr), px(XminMuro), py(Estremo_DX_Strato_Ant(Numstrati_Ant).Y))
                        End If
                    End If
                    If Vedi_Legenda_Strati = True And Numstrati_Ant > 1 Then
                        For i = 1 To Numstrati_Ant
                            g.DrawString(i.ToString, fntB, Brushes.Black, px(XminZoom) + 4, (py(Estremo_SX_Strato_Ant(i - 1).Y) + py(Estremo_SX_Strato_Ant(i).Y)) / 2 - 7)
                        Next i
                    End If
                End If

                '-->FALDA DI MONTE (dalla parete posteriore a XmaxZoom)
                myPen.Color = Color.Blue : myPen.Width = 2 : myPen.DashStyle = DashStyle.Dash
                Dim xhw As Single
                If Hw >= 0 Then
                    xhw = 0
                    For i = 1 To Numnp(1)
                        ip1 = i + 1 : If i = Numnp(1) Then ip1 = 1
                        If Abs(Y(1, i) - Hw) <= Tolleranza Then xhw = X(1, i) : Exit For
                        If Y(1, i) < Hw And Y(1, ip1) > Hw Then
                            xhw = X(1, i) + (Hw - Y(1, i)) / (Y(1, ip1) - Y(1, i)) * (X(1, ip1) - X(1, i))
                            Exit For
                        End If
                    Next i
                    g.DrawLine(myPen, px(xhw), py(Hw), px(XmaxZoom), py(Hw))
                    g.DrawString("WL", fnt, Brushes.Blue, px(XmaxZoom) - 40, py(Hw) - 14)
                ElseIf Abs(Hw) <= (X(1, 2) - X(1, 1)) / 2 Then
                    g.DrawLine(myPen, px(XminZoom), py(Hw), px(XmaxZoom), py(Hw))
                    g.DrawString("WL", fnt, Brushes.Blue, px(XmaxZoom) - 40, py(Hw) - 14)
                End If
                '-->FALDA DI VALLE (dalla parete anteriore a XminZoom)
                If HwA >= 0 Then
                    xhw = X(1, 1)
                    For k = Numnp(1) + 1 To 2 Step -1
                        Dim kk As Integer = k : If k = Numnp(1) + 1 Then kk = 1
                        If Abs(Y(1, kk) - HwA) <= Tolleranza Then xhw = X(1, kk) : Exit For
                        If Y(1, kk) < HwA And Y(1, k - 1) > HwA Then
                            xhw = X(1, kk) + (HwA - Y(1, kk)) / (Y(1, k - 1) - Y(1, kk)) * (X(1, k - 1) - X(1, kk))
                            Exit For
                        End If
                    Next k
                    g.DrawLine(myPen, px(xhw), py(HwA), px(XminZoom), py(HwA))
                    g.DrawString("WL", fnt, Brushes.Blue, px(XminZoom) + 4, py(HwA) - 14)
                End If

                '-->PALI (da y = 0 a ymin) E TIRANTI (fino a XmaxZoom)
                If i_micro <> 0 Then
                    myPen.Color = Color.Black : myPen.Width = 2 : myPen.DashStyle = DashStyle.DashDot
                    g.DrawLine(myPen, px(xm_Micro), py(0), px(xm_Micro), py(ymin))
                    g.DrawLine(myPen, px(xv_Micro), py(0), px(xv_Micro), py(ymin))
                End If
                If i_tiranti <> 0 Then
                    myPen.Color = Color.Red : myPen.Width = 2 : myPen.DashStyle = DashStyle.DashDot
                    g.DrawLine(myPen, px(xo_Tir), py(yo_Tir), px(XmaxZoom), py(yo_Tir - (XmaxZoom - xo_Tir) * CSng(Tan(alpha_Tir * PI / 180))))
                End If

                '-->FORZE: la più grande è lunga 60 pixel
                myPen.Color = Color.Brown : myPen.Width = 2 : myPen.DashStyle = DashStyle.Solid
                If Forza_Max > 0 Then
                    Dim sF As Single = 60 / Forza_Max
                    If Vedi_FX = 1 Then
                        For i = 1 To Num_FX
                            If FX(i) = 0 Then Continue For
                            Disegna_Freccia(g, myPen, px(x_FX(i)), py(y_FX(i)), px(x_FX(i)) + FX(i) * sF, py(y_FX(i)))
                            Dim tx As String = Punto(Format(Abs(FX(i)), "0.00")) & " " & u_forza
                            Dim xt As Single = px(x_FX(i)) + FX(i) * sF + 3
                            If FX(i) < 0 Then xt = xt - 6 - g.MeasureString(tx, fnt).Width
                            g.DrawString(tx, fnt, Brushes.Brown, xt, py(y_FX(i)) - 14)
                        Next i
                    End If
                    If Vedi_FY = 1 Then
                        For i = 1 To Num_FY
                            If FY(i) = 0 Then Continue For
                            Disegna_Freccia(g, myPen, px(x_FY(i)), py(y_FY(i)), px(x_FY(i)), py(y_FY(i)) - FY(i) * sF)
                            g.DrawString(Punto(Format(Abs(FY(i)), "0.00")) & " " & u_forza, fnt, Brushes.Brown, px(x_FY(i)) + 4, py(y_FY(i)) - FY(i) * sF)
                        Next i
                    End If
                End If
                If Vedi_Ce = 1 And Ce_max > 0 Then
                    For i = 1 To Num_Ce
                        Dim rC As Single = Abs(Ce(i)) * 30 / Ce_max
                        If rC < 1 Then Continue For
                        ' Three quarters of a turn from 0°, clockwise on screen for a positive couple.
                        g.DrawArc(myPen, px(x_Ce(i)) - rC, py(y_Ce(i)) - rC, 2 * rC, 2 * rC, 0, If(Ce(i) < 0, -270, 270))
                        g.DrawString(Punto(Format(Abs(Ce(i)), "0.00")) & " " & u_momento, fnt, Brushes.Brown, px(x_Ce(i)) + rC + 2, py(y_Ce(i)) - rC - 12)
                    Next i
                End If

                '-->CARICHI SUPERFICIALI (stessa scala di altezza per monte e valle)
                Dim qmax As Single = Abs(Sovra)
                If Abs(QValle) > qmax Then qmax = Abs(QValle)
                If Vedi_Sovra = 1 And Sovra <> 0 Then
                    Dim tgS As Single = CSng(Tan(Alpha_Strato(Numstrati) * PI / 180))
                    Dim x1s As Single = Xt_tot + x1_Sovra, x2s As Single = Estremo_DX_Strato(Numstrati).X
                    ' 999 means the band runs to the end of the top layer.
                    If x2_Sovra <> 999 Then x2s = Xt_tot + x2_Sovra
                    Disegna_Carico_Superficiale(g, myPen, fntB, x1s, Estremo_SX_Strato(Numstrati).Y + (x1s - Xt_tot) * tgS, x2s, Estremo_SX_Strato(Numstrati).Y + (x2s - Xt_tot) * tgS, Sovra, qmax, "q= ", u_press, px, py)
                End If
                If Vedi_Qvalle = True And QValle <> 0 Then
                    If Considera_Terreno_Anteriore = True And Numstrati_Ant > 0 Then
                        Disegna_Carico_Superficiale(g, myPen, fntB, Estremo_SX_Strato_Ant(Numstrati_Ant).X, Estremo_SX_Strato_Ant(Numstrati_Ant).Y, Estremo_DX_Strato_Ant(Numstrati_Ant).X, Estremo_DX_Strato_Ant(Numstrati_Ant).Y, QValle, qmax, "qv= ", u_press, px, py)
                    Else
                        Disegna_Carico_Superficiale(g, myPen, fntB, Estremo_SX_Strato_Ant(0).X, Estremo_SX_Strato_Ant(0).Y, 0, 0, QValle, qmax, "qv= ", u_press, px, py)
                    End If
                End If

                '-->QUOTE: base sotto il piano di posa, altezza a sinistra del muro
                If Vedi_Quote = 1 And Numnp(1) > 2 Then
                    myPen.Color = Color.Black : myPen.Width = 1
                    Dim yq As Single = py(0) + 20
                    Disegna_Freccia(g, myPen, px(X(1, 1)), yq, px(X(1, 2)), yq)
                    Disegna_Freccia(g, myPen, px(X(1, 2)), yq, px(X(1, 1)), yq)
                    Dim tq As String = Punto(Format(X(1, 2) - X(1, 1), "0.00")) & " m"
                    g.DrawString(tq, fnt, Brushes.Black, (px(X(1, 1)) + px(X(1, 2)) - g.MeasureString(tq, fnt).Width) / 2, yq + 2)
                    Dim yalto As Single = 0
                    For i = 1 To Numnp(1)
                        If Y(1, i) > yalto Then yalto = Y(1, i)
                    Next i
                    Dim xq As Single = px(X_Minimo_Muro) - 30
                    Disegna_Freccia(g, myPen, xq, py(0), xq, py(yalto))
                    Disegna_Freccia(g, myPen, xq, py(yalto), xq, py(0))
                    tq = Punto(Format(yalto, "0.00")) & " m"
                    Dim stato As GraphicsState = g.Save()
                    g.TranslateTransform(xq - 14, (py(0) + py(yalto) + g.MeasureString(tq, fnt).Width) / 2)
                    g.RotateTransform(-90)
                    g.DrawString(tq, fnt, Brushes.Black, 0, 0)
                    g.Restore(stato)
                    g.DrawLine(myPen, px(X(1, 1)), py(0) + 5, px(X(1, 1)), yq + 5)
                    g.DrawLine(myPen, px(X(1, 2)), py(0) + 5, px(X(1, 2)), yq + 5)
                End If

                '-->AREE DEI TERRENI
                If Vedi_Aree_Terreno = 1 Then
                    Calcola_Aree_Terreno_su_Ciabatta()
                    myPen.Color = Color.DarkOrange : myPen.Width = 1
                    For k = 1 To Num_Aree_Terreno
                        For i = 1 To 4
                            ip1 = i + 1 : If i = 4 Then ip1 = 1
                            g.DrawLine(myPen, px(x_MT(k, i)), py(y_MT(k, i)), px(x_MT(k, ip1)), py(y_MT(k, ip1)))
                        Next i
                        g.DrawString(k.ToString, fntB, Brushes.DarkOrange, px(Xg_massa_Terreno(k)) - 5, py(Yg_Massa_Terreno(k)) - 7)
                    Next k
                    If Considera_Terreno_Anteriore = True And Considera_Terreno_Su_Fondazione = True Then
                        Calcola_Aree_Terreno_su_Fondazione()
                        For k = 1 To Num_Aree_TerrenoA
                            For i = 1 To 4
                                ip1 = i + 1 : If i = 4 Then ip1 = 1
                                g.DrawLine(myPen, px(x_MTA(k, i)), py(y_MTA(k, i)), px(x_MTA(k, ip1)), py(y_MTA(k, ip1)))
                            Next i
                            g.DrawString((Num_Aree_Terreno + k).ToString, fntB, Brushes.DarkOrange, px(Xg_massa_TerrenoA(k)) - 5, py(Yg_Massa_TerrenoA(k)) - 7)
                        Next k
                    End If
                End If

                '-->PROFILO DI SPINTA (ricalcolato quando l'opzione viene accesa)
                If Vedi_Profilo_Spinta = 1 And Profilo_Visto = 0 Then Calcola_Profilo_di_Spinta_di_Calcolo()
                Profilo_Visto = Vedi_Profilo_Spinta
                If Vedi_Profilo_Spinta = 1 Then
                    myPen.Color = Color.Magenta : myPen.Width = 3 : myPen.DashStyle = DashStyle.Solid
                    For i = 1 To N_Segmenti
                        g.DrawLine(myPen, px(x1_Segm(i)), py(y1_Segm(i)), px(x2_Segm(i)), py(y2_Segm(i)))
                    Next i
                End If

                '-->DIAGRAMMI DELLA COMBINAZIONE SCELTA, DOPO IL CALCOLO DEL MURO
                NC = Combinazione_Scelta()
                If Calcolato = 1 And Modalita_Gstab = False And NC > 0 And NC <= N_Comb Then
                    ' While a re-solve waits on its prompt (MNT, C.A.), the arrays may still be
                    ' sized for another cut of the wall: the diagrams wait for the next paint.
                    Try
                        Disegna_Diagrammi_Combinazione(g, myPen, fnt, NC, u_forza, u_press, px, py)
                    Catch ex As IndexOutOfRangeException
                    End Try
                End If
            End If

            '-->STABILITA' GLOBALE
            If Modalita_Gstab = True Then
                Disegna_Gstab(g, myPen, fnt, fntB, px, py)
            End If

            '-->RETTANGOLO DI ZOOM tra il primo angolo e il mouse
            If clik_zoom = 2 And Form.ActiveForm Is Me Then
                myPen.Color = Color.Gray : myPen.Width = 1 : myPen.DashStyle = DashStyle.Solid
                Dim xr1 As Single = P1.X - (Form.ActiveForm.Left + PictureBox1.Left + BordoX)
                Dim yr1 As Single = P1.Y - (Form.ActiveForm.Top + PictureBox1.Top + BordoY)
                Dim xr2 As Single = MousePosition.X - (Form.ActiveForm.Left + PictureBox1.Left + BordoX)
                Dim yr2 As Single = MousePosition.Y - (Form.ActiveForm.Top + PictureBox1.Top + BordoY)
                g.DrawRectangle(myPen, Min(xr1, xr2), Min(yr1, yr2), Abs(xr2 - xr1), Abs(yr2 - yr1))
            End If
        End Using

        '-->DIAGRAMMI M, N, T
        If CB_MNT.Checked = True Then
            Disegna_MNT(g, ox, scX, oy, scY)
        End If
    End Sub

    ''' <summary>
    ''' Line from (x1, y1) to (x2, y2) in pixels with an arrowhead at (x2, y2), 8 pixels long.
    ''' </summary>
    Private Sub Disegna_Freccia(ByVal g As Graphics, ByVal myPen As Pen, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
        g.DrawLine(myPen, x1, y1, x2, y2)
        Dim L As Single = CSng(Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2))
        If L < 1 Then Exit Sub
        Dim ux As Single = (x2 - x1) / L, uy As Single = (y2 - y1) / L
        ' Two strokes back from the tip, about 25 degrees either side of the shaft.
        g.DrawLine(myPen, x2, y2, x2 - 8 * ux + 3.7F * uy, y2 - 8 * uy - 3.7F * ux)
        g.DrawLine(myPen, x2, y2, x2 - 8 * ux - 3.7F * uy, y2 - 8 * uy + 3.7F * ux)
    End Sub

    ''' <summary>
    ''' Arrows of a surface load q over the band (x1, y1)–(x2, y2), in model units, about 8 pixels
    ''' apart. Their length is |q|/qmax of 30 pixels, held between 8 and 40; a negative load points
    ''' away from the ground. The label (prefix, value, unit) sits above the middle of the band.
    ''' </summary>
    Private Sub Disegna_Carico_Superficiale(ByVal g As Graphics, ByVal myPen As Pen, ByVal fnt As Font, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal q As Single, ByVal qmax As Single, ByVal prefisso As String, ByVal unita As String, ByVal px As Func(Of Single, Single), ByVal py As Func(Of Single, Single))
        Dim h As Single, n As Integer, i As Integer, xa As Single, ya As Single
        h = Abs(q) / qmax * 30
        If h > 40 Then h = 40
        If h < 8 Then h = 8
        n = CInt(Int(Abs(px(x2) - px(x1)) / 8))
        If n = 0 Then n = 1
        If n > 200 Then n = 200
        For i = 0 To n
            xa = px(x1 + (x2 - x1) * i / n) : ya = py(y1 + (y2 - y1) * i / n)
            If q > 0 Then
                Disegna_Freccia(g, myPen, xa, ya - h, xa, ya)
            Else
                Disegna_Freccia(g, myPen, xa, ya, xa, ya - h)
            End If
        Next i
        Dim testo As String = prefisso & Format(Abs(q), "0.00").Replace(",", ".") & " " & unita
        Scrivi_Testo(g, testo, fnt, Brushes.Brown, (px(x1) + px(x2) - g.MeasureString(testo, fnt).Width) / 2, (py(y1) + py(y2)) / 2 - h - 18)
    End Sub

    ''' <summary>
    ''' The combination chosen with Comb1 to Comb9; the last checked button wins, as in the results
    ''' grid, and 0 when none is checked.
    ''' </summary>
    Friend Function Combinazione_Scelta() As Integer
        Dim Radio() As RadioButton = {Comb1, Comb2, Comb3, Comb4, Comb5, Comb6, Comb7, Comb8, Comb9}
        Dim i As Integer
        Combinazione_Scelta = 0
        For i = 1 To 9
            If Radio(i - 1).Checked Then Combinazione_Scelta = i
        Next
    End Function

    ''' <summary>
    ''' Diagrams of combination NC after a wall solve, each behind its check box: thrust arrows per
    ''' segment (Chk_Sp), earth pressures along the back and the front face (Chk_Pr), water thrust
    ''' and pressures (Chk_Sw, Chk_Pw), the resultant on the base (Chk_R) and the foundation
    ''' stresses (Chk_St). Combinations 1–3 read the static arrays, 4–7 the seismic ones, 8–9 the
    ''' RIB_ ones. Thrusts scale to SpintaMAX and pressures to PressioneMAX (Calcola_Spinta_MAX,
    ''' Calcola_Pressione_MAX and the _VALLE twins), so the largest of all combinations is 60
    ''' pixels long.
    ''' </summary>
    Private Sub Disegna_Diagrammi_Combinazione(ByVal g As Graphics, ByVal myPen As Pen, ByVal fnt As Font, ByVal NC As Integer, ByVal u_forza As String, ByVal u_press As String, ByVal px As Func(Of Single, Single), ByVal py As Func(Of Single, Single))
        Dim i As Integer
        Dim S1(,) As Single, S2(,) As Single, FT(,) As Single, FXs(,) As Single, FYs(,) As Single, PXs(,) As Single, PYs(,) As Single
        Dim SV1(,) As Single, SV2(,) As Single, FTV(,) As Single, FXV(,) As Single, PXV(,) As Single, PYV(,) As Single
        Dim W1(,) As Single, W2(,) As Single, WT(,) As Single, WFX(,) As Single, WFY(,) As Single, WPX(,) As Single, WPY(,) As Single
        If NC <= 3 Then
            S1 = Sigma_Stat_ris1 : S2 = Sigma_Stat_ris2 : FT = S_Stat_FT : FXs = S_Stat_FX : FYs = S_Stat_FY : PXs = S_Stat_Px : PYs = S_Stat_Py
            SV1 = SigmaV_Stat_ris1 : SV2 = SigmaV_Stat_ris2 : FTV = SV_Stat_FT : FXV = SV_Stat_FX : PXV = SV_Stat_Px : PYV = SV_Stat_Py
        ElseIf NC <= 7 Then
            S1 = Sigma_Sism_ris1 : S2 = Sigma_Sism_ris2 : FT = S_Sism_FT : FXs = S_Sism_FX : FYs = S_Sism_FY : PXs = S_Sism_Px : PYs = S_Sism_Py
            SV1 = SigmaV_Sism_ris1 : SV2 = SigmaV_Sism_ris2 : FTV = SV_Sism_FT : FXV = SV_Sism_FX : PXV = SV_Sism_Px : PYV = SV_Sism_Py
        Else
            S1 = RIB_Sigma_Sism_ris1 : S2 = RIB_Sigma_Sism_ris2 : FT = RIB_S_Sism_FT : FXs = RIB_S_Sism_FX : FYs = RIB_S_Sism_FY : PXs = RIB_S_Sism_Px : PYs = RIB_S_Sism_Py
            SV1 = RIB_SigmaV_Sism_ris1 : SV2 = RIB_SigmaV_Sism_ris2 : FTV = RIB_SV_Sism_FT : FXV = RIB_SV_Sism_FX : PXV = RIB_SV_Sism_Px : PYV = RIB_SV_Sism_Py
        End If
        If NC <= 7 Then
            W1 = Sig_W1_Stat : W2 = Sig_W2_Stat : WT = SW_Tot : WFX = SW_FX : WFY = SW_FY : WPX = SW_Px : WPY = SW_Py
        Else
            W1 = RIB_Sig_W1_Stat : W2 = RIB_Sig_W2_Stat : WT = RIB_SW_Tot : WFX = RIB_SW_FX : WFY = RIB_SW_FY : WPX = RIB_SW_Px : WPY = RIB_SW_Py
        End If
        ' The front arrays hold this project's values only when passive resistance is counted.
        Dim valle As Boolean = Considera_Terreno_Anteriore And Considera_Resistenza_Passiva And Numstrati_Ant > 0 And SV1 IsNot Nothing
        Calcola_Spinta_MAX() : If valle Then Calcola_Spinta_MAX_VALLE() Else SpintaMAX_VALLE = 0
        Calcola_Pressione_MAX() : If valle Then Calcola_Pressione_MAX_VALLE() Else PressioneMAX_VALLE = 0
        Dim sS As Single = SpintaMAX : If SpintaMAX_VALLE > sS Then sS = SpintaMAX_VALLE
        Dim sP As Single = PressioneMAX : If PressioneMAX_VALLE > sP Then sP = PressioneMAX_VALLE
        If sS > 0 Then sS = 60 / sS
        If sP > 0 Then sP = 60 / sP
        Dim pol(3) As PointF

        '-->PRESSIONI: a destra della parete di monte, a sinistra di quella di valle
        If Chk_Pr.Checked And S1 IsNot Nothing Then
            myPen.Color = Color.DarkRed : myPen.Width = 1 : myPen.DashStyle = DashStyle.Solid
            For i = 1 To N_Segmenti
                pol(0) = New PointF(px(x1_Segm(i)), py(y1_Segm(i))) : pol(1) = New PointF(px(x1_Segm(i)) + S1(NC, i) * sP, py(y1_Segm(i)))
                pol(2) = New PointF(px(x2_Segm(i)) + S2(NC, i) * sP, py(y2_Segm(i))) : pol(3) = New PointF(px(x2_Segm(i)), py(y2_Segm(i)))
                g.DrawPolygon(myPen, pol)
            Next i
            If N_Segmenti > 0 Then Scrivi_Testo(g, Format(S1(NC, 1), "0.00").Replace(",", ".") & " " & u_press, fnt, Brushes.DarkRed, px(x1_Segm(1)) + S1(NC, 1) * sP + 3, py(y1_Segm(1)) - 6)
            If valle Then
                For i = 1 To Nro_SegmA
                    pol(0) = New PointF(px(XminMuro), py(y1_SegmA(i))) : pol(1) = New PointF(px(XminMuro) - SV1(NC, i) * sP, py(y1_SegmA(i)))
                    pol(2) = New PointF(px(XminMuro) - SV2(NC, i) * sP, py(y2_SegmA(i))) : pol(3) = New PointF(px(XminMuro), py(y2_SegmA(i)))
                    g.DrawPolygon(myPen, pol)
                Next i
            End If
        End If
        '-->SPINTE: frecce verso il muro sul baricentro di ogni segmento
        If Chk_Sp.Checked And FT IsNot Nothing Then
            myPen.Color = Color.Red : myPen.Width = 2
            For i = 1 To N_Segmenti
                If FT(NC, i) = 0 Then Continue For
                Disegna_Freccia(g, myPen, px(PXs(NC, i)) + FXs(NC, i) * sS, py(PYs(NC, i)) - FYs(NC, i) * sS, px(PXs(NC, i)), py(PYs(NC, i)))
                Scrivi_Testo(g, Format(FT(NC, i), "0.00").Replace(",", ".") & " " & u_forza, fnt, Brushes.Red, px(PXs(NC, i)) + FXs(NC, i) * sS + 3, py(PYs(NC, i)) - FYs(NC, i) * sS - 6)
            Next i
            If valle Then
                For i = 1 To Nro_SegmA
                    If FTV(NC, i) = 0 Then Continue For
                    Disegna_Freccia(g, myPen, px(PXV(NC, i)) - FXV(NC, i) * sS, py(PYV(NC, i)), px(PXV(NC, i)), py(PYV(NC, i)))
                    Scrivi_Testo(g, Format(FTV(NC, i), "0.00").Replace(",", ".") & " " & u_forza, fnt, Brushes.Red, px(PXV(NC, i)) - FXV(NC, i) * sS - 50, py(PYV(NC, i)) - 14)
                Next i
            End If
        End If
        '-->ACQUA: pressioni e spinta, monte e valle
        If W1 IsNot Nothing Then
            Dim nW As Integer = Nro_Segmenti_SottoFalda
            If Hw <= 0 Then nW = 0
            If Chk_Pw.Checked Then
                myPen.Color = Color.Blue : myPen.Width = 1 : myPen.DashStyle = DashStyle.Solid
                For i = 1 To nW
                    pol(0) = New PointF(px(x1_Segm(i)), py(y1_Segm(i))) : pol(1) = New PointF(px(x1_Segm(i)) + W1(NC, i) * sP, py(y1_Segm(i)))
                    pol(2) = New PointF(px(x2_Segm(i)) + W2(NC, i) * sP, py(Min(y2_Segm(i), Hw))) : pol(3) = New PointF(px(x2_Segm(i)), py(Min(y2_Segm(i), Hw)))
                    g.DrawPolygon(myPen, pol)
                Next i
                If HwA > 0 And NC <= 7 And SigV_W1_Stat IsNot Nothing Then
                    pol(0) = New PointF(px(XminMuro), py(0)) : pol(1) = New PointF(px(XminMuro) - SigV_W1_Stat(NC) * sP, py(0))
                    pol(2) = New PointF(px(XminMuro), py(HwA)) : pol(3) = pol(2)
                    g.DrawPolygon(myPen, pol)
                End If
            End If
            If Chk_Sw.Checked Then
                myPen.Color = Color.Blue : myPen.Width = 2
                For i = 1 To nW
                    If WT(NC, i) = 0 Then Continue For
                    Disegna_Freccia(g, myPen, px(WPX(NC, i)) + WFX(NC, i) * sS, py(WPY(NC, i)) - WFY(NC, i) * sS, px(WPX(NC, i)), py(WPY(NC, i)))
                    Scrivi_Testo(g, Format(WT(NC, i), "0.00").Replace(",", ".") & " " & u_forza, fnt, Brushes.Blue, px(WPX(NC, i)) + WFX(NC, i) * sS + 3, py(WPY(NC, i)) - 6)
                Next i
                If HwA > 0 And NC <= 7 And SWV_Tot IsNot Nothing Then
                    If SWV_Tot(NC) <> 0 Then
                        Disegna_Freccia(g, myPen, px(SWV_Px(NC)) - SWV_FX(NC) * sS, py(SWV_Py(NC)), px(SWV_Px(NC)), py(SWV_Py(NC)))
                    End If
                End If
            End If
        End If
        '-->RISULTANTE SUL PIANO DI POSA (la più grande lunga 80 pixel)
        If Chk_R.Checked And RISULTANTE IsNot Nothing Then
            Dim Rmax As Single = 0
            For i = 1 To N_Comb
                If Abs(RISULTANTE(i)) > Rmax Then Rmax = Abs(RISULTANTE(i))
            Next i
            If Rmax > 0 Then
                Dim xR As Single = X(1, 1) + X_RISULTANTE(NC), sR As Single = 80 / Rmax
                myPen.Color = Color.DarkViolet : myPen.Width = 3
                Disegna_Freccia(g, myPen, px(xR) + RISULTANTE_H(NC) * sR, py(0) - RISULTANTE_V(NC) * sR, px(xR), py(0))
                Scrivi_Testo(g, "R= " & Format(RISULTANTE(NC), "0.00").Replace(",", ".") & " " & u_forza, fnt, Brushes.DarkViolet, px(xR) + RISULTANTE_H(NC) * sR + 4, py(0) - RISULTANTE_V(NC) * sR - 6)
            End If
        End If
        '-->TENSIONI IN FONDAZIONE (sotto il piano di posa, la maggiore lunga 40 pixel)
        If Chk_St.Checked And SigmaT_Valle IsNot Nothing And i_micro <> 1 Then
            Dim sMax As Single = Max(Abs(SigmaT_Valle(NC)), Abs(SigmaT_Monte(NC)))
            If sMax > 0 Then
                Dim sT As Single = 40 / sMax
                Dim xv As Single = X(1, 1) + X_SigmaT_Valle(NC), xm As Single = X(1, 1) + X_SigmaT_Monte(NC)
                myPen.Color = Color.DarkGreen : myPen.Width = 1 : myPen.DashStyle = DashStyle.Solid
                pol(0) = New PointF(px(xv), py(0)) : pol(1) = New PointF(px(xv), py(0) + SigmaT_Valle(NC) * sT)
                pol(2) = New PointF(px(xm), py(0) + SigmaT_Monte(NC) * sT) : pol(3) = New PointF(px(xm), py(0))
                g.DrawPolygon(myPen, pol)
                Scrivi_Testo(g, Format(SigmaT_Valle(NC), "0.00").Replace(",", ".") & " " & u_press, fnt, Brushes.DarkGreen, px(xv) - 20, py(0) + SigmaT_Valle(NC) * sT + 2)
                Scrivi_Testo(g, Format(SigmaT_Monte(NC), "0.00").Replace(",", ".") & " " & u_press, fnt, Brushes.DarkGreen, px(xm) - 20, py(0) + SigmaT_Monte(NC) * sT + 14)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Global-stability overlay: the base points, the centre mesh (MenuVediMagliaCentri), the
    ''' circles of the valid centres before a solve, and after a solve the minimum-Fs circle of the
    ''' method and combination checked (MenuVediCurve) with its Fs, slices (MenuVediConci) and
    ''' slice numbers (MenuVediNriConci). Colours as on the sheet: Fellenius red, Bishop green,
    ''' Janbu blue.
    ''' </summary>
    Private Sub Disegna_Gstab(ByVal g As Graphics, ByVal myPen As Pen, ByVal fnt As Font, ByVal fntB As Font, ByVal px As Func(Of Single, Single), ByVal py As Func(Of Single, Single))
        Dim i As Integer, j As Integer, k As Integer
        myPen.Width = 1 : myPen.DashStyle = DashStyle.Solid
        '-->Punti di base
        g.FillRectangle(Brushes.Magenta, px(Punto_Base_1.X) - 3, py(Punto_Base_1.Y) - 3, 6, 6)
        g.FillRectangle(Brushes.Magenta, px(Punto_Base_2.X) - 3, py(Punto_Base_2.Y) - 3, 6, 6)
        If Centro_Valido Is Nothing Then Exit Sub
        For i = 0 To Nro_Centri_X - 1
            For j = 0 To Nro_Centri_Y - 1
                Dim xc As Single = Origine_Maglia.X + i * Passo, yc As Single = Origine_Maglia.Y + j * Passo
                If MenuVediMagliaCentri.Checked = True Then
                    myPen.Color = If(Centro_Valido(i, j), Color.Gray, Color.LightGray)
                    g.DrawLine(myPen, px(xc) - 2, py(yc), px(xc) + 2, py(yc))
                    g.DrawLine(myPen, px(xc), py(yc) - 2, px(xc), py(yc) + 2)
                End If
                If MenuVediCurve.Checked = True And Calcolato_Gstab = False And Centro_Valido(i, j) = True Then
                    myPen.Color = Color.LightGray
                    Disegna_Arco_Gstab(g, myPen, i, j, px, py)
                End If
            Next j
        Next i
        If Calcolato_Gstab = False Then Exit Sub

        Dim Comb_Scelta As Integer = Combinazione_Scelta()
        Dim i_visu As Integer, j_visu As Integer, Fs As Single, metodo As String = "", colore As Color = Color.Black
        If RB_Fellenius.Checked Then
            i_visu = i_c_min_fellenius(Comb_Scelta) : j_visu = j_c_min_fellenius(Comb_Scelta) : Fs = FsMin_Fellenius(Comb_Scelta) : metodo = "Fellenius" : colore = Color.Red
        ElseIf RB_Bishop.Checked Then
            i_visu = i_c_min_bishop(Comb_Scelta) : j_visu = j_c_min_bishop(Comb_Scelta) : Fs = FsMin_Bishop(Comb_Scelta) : metodo = "Bishop" : colore = Color.Green
        ElseIf RB_Janbu.Checked Then
            i_visu = i_c_min_janbu(Comb_Scelta) : j_visu = j_c_min_janbu(Comb_Scelta) : Fs = FsMin_Janbu(Comb_Scelta) : metodo = "Janbu" : colore = Color.Blue
        Else
            Exit Sub
        End If
        If Centro_Valido(i_visu, j_visu) = False Then Exit Sub

        If MenuVediCurve.Checked = True Then
            myPen.Color = colore : myPen.Width = 1
            Dim xc As Single = X_Centro(i_visu, j_visu), yc As Single = Y_Centro(i_visu, j_visu)
            g.DrawLine(myPen, px(xc) - 4, py(yc), px(xc) + 4, py(yc))
            g.DrawLine(myPen, px(xc), py(yc) - 4, px(xc), py(yc) + 4)
            g.DrawLine(myPen, px(xc), py(yc), px(XA_Centro(i_visu, j_visu)), py(YA_Centro(i_visu, j_visu)))
            g.DrawLine(myPen, px(xc), py(yc), px(XB_Centro(i_visu, j_visu)), py(YB_Centro(i_visu, j_visu)))
            myPen.Width = 2
            Disegna_Arco_Gstab(g, myPen, i_visu, j_visu, px, py)
            Dim testo As String = Format(Fs, "0.000").Replace(",", ".")
            If Versione_DEMO = 1 Then testo = " - "
            Using pennello As New SolidBrush(colore)
                g.DrawString(metodo & ": Fs min = " & testo, fntB, pennello, 5, 5)
            End Using
        End If
        If MenuVediConci.Checked = True Then
            myPen.Color = colore : myPen.Width = 1
            For k = 0 To NCONCI(i_visu, j_visu)
                g.DrawLine(myPen, px(XCONCI(i_visu, j_visu, k)), py(Y1CONCI(i_visu, j_visu, k)), px(XCONCI(i_visu, j_visu, k)), py(Y2CONCI(i_visu, j_visu, k)))
            Next k
        End If
        If MenuVediNriConci.Checked = True Then
            Using pennello As New SolidBrush(colore)
                For k = 1 To NCONCI(i_visu, j_visu)
                    Dim xn As Single = (XCONCI(i_visu, j_visu, k - 1) + XCONCI(i_visu, j_visu, k)) / 2
                    Dim yn As Single = (Y1CONCI(i_visu, j_visu, k - 1) + Y2CONCI(i_visu, j_visu, k - 1) + Y1CONCI(i_visu, j_visu, k) + Y2CONCI(i_visu, j_visu, k)) / 4
                    g.DrawString(k.ToString, fnt, pennello, px(xn) - 5, py(yn) - 6)
                Next k
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Arc of the slip circle of centre (i, j) from its exit point B, through the lowest point,
    ''' to its entry point A.
    ''' </summary>
    Private Sub Disegna_Arco_Gstab(ByVal g As Graphics, ByVal myPen As Pen, ByVal i As Integer, ByVal j As Integer, ByVal px As Func(Of Single, Single), ByVal py As Func(Of Single, Single))
        Dim xc As Single = X_Centro(i, j), yc As Single = Y_Centro(i, j), R As Single = R_Centro(i, j)
        If R * scX < 1 Then Exit Sub
        ' Screen angles: 0° to the right, growing clockwise (y down).
        Dim aB As Single = CSng(Atan2(-(YB_Centro(i, j) - yc), XB_Centro(i, j) - xc) * 180 / PI)
        Dim aA As Single = CSng(Atan2(-(YA_Centro(i, j) - yc), XA_Centro(i, j) - xc) * 180 / PI)
        Dim sweep As Single = aA - aB
        If sweep <= 0 Then sweep = sweep + 360
        g.DrawArc(myPen, px(xc - R), py(yc + R), 2 * R * scX, 2 * R * scY, aB, sweep)
    End Sub

End Class
