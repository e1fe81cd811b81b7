Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D


Partial Public Class Form1 : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paper map of the section on the results sheet, in millimetres from the frame corner:
    ''' px = Scheda_ox + X·Scheda_kx, py = Scheda_oy − Y·Scheda_ky. Scheda_Sezione sets it, and the
    ''' drawing routines of this file read it.
    ''' </summary>
    Dim Scheda_ox As Single, Scheda_kx As Single, Scheda_oy As Single, Scheda_ky As Single

    ''' <summary>
    ''' Millimetres of paper for one pixel of the window, for the window's drawing routines
    ''' (Disegna_Diagrammi_Combinazione, Disegna_Carico_Superficiale) whose lengths, pen widths and
    ''' text offsets are in pixels: under Scheda_Inizio_Pixel a 60-pixel arrow prints 15 mm long.
    ''' </summary>
    Const Scheda_mm_Pixel As Single = 0.25

    ''' <summary>
    ''' A preview and a later print are separate jobs, and each one starts from page 1.
    ''' </summary>
    Private Sub PD_Risultati_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PD_Risultati.BeginPrint
        Pagina_Anteprima = 0
    End Sub

    ''' <summary>
    ''' Print handler for the one-page wall results sheet, in the units and layout of the GSTAB
    ''' sheet: the 180 × 265 mm frame with the header, the soil legends, the scaled section with
    ''' water, piles, anchors and loads, the overlays of the checked combination that the Chk_*
    ''' boxes select (and the M, N or T diagram when CB_MNT is ticked), and under the rule at
    ''' 150 mm the checks of that combination. Before a calculation (Calcolato = 0) only the data
    ''' part is drawn. The whole content fits one page, so HasMorePages stays False.
    ''' </summary>
    Private Sub PD_Risultati_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PD_Risultati.PrintPage
        Dim testo_prn As String

        Pagina_Anteprima = Pagina_Anteprima + 1

        Dim Comb_Scelta As Integer = Combinazione_Scelta()

        If Calcolato = 0 Then
            testo_prn = "DATI DEL MURO (calcolo non eseguito)"
        Else
            testo_prn = "RISULTATI DEL CALCOLO - COMBINAZIONE DI CARICO N. " & Format(Comb_Scelta, "#") & ":" & vbCrLf & Comb_Description(Comb_Scelta)
        End If
        Scheda_Cornice(e.Graphics, testo_prn)

        ' As on the GSTAB sheet, the soil legends make room for the M, N, T diagram.
        If CB_MNT.Checked = False Then Scheda_Legende(e.Graphics)

        Scheda_Sezione(e.Graphics)

        If Calcolato <> 0 Then
            ' The diagrams the window shows for this combination, drawn by the window's own routine.
            Dim k_font As Single
            Dim stato As GraphicsState = Scheda_Inizio_Pixel(e.Graphics, k_font)
            Using myPen As New Pen(Color.Black, 1), fnt As New Font("Arial Narrow", 7 * k_font)
                Disegna_Diagrammi_Combinazione(e.Graphics, myPen, fnt, Comb_Scelta, Scheda_Unita("F"), Scheda_Unita("P"), AddressOf Scheda_Pixel_X, AddressOf Scheda_Pixel_Y)
            End Using
            Scheda_Fine_Pixel(e.Graphics, stato)
            If CB_MNT.Checked = True Then Disegna_MNT(e.Graphics, Scheda_ox, Scheda_kx, Scheda_oy, Scheda_ky)

            Scheda_Testo(e.Graphics, "VERIFICHE DELLA COMBINAZIONE N. " & Format(Comb_Scelta, "#") & " (" & Normativa & ")", 10, FontStyle.Bold, Brushes.DarkBlue, 3, 151)
            Scheda_Testo(e.Graphics, Scheda_Verifiche(Comb_Scelta), 8, FontStyle.Bold, Brushes.Black, 10, 159, "Courier New")
        End If

        e.Graphics.ResetTransform()
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Sets millimetre page units with the frame corner at (15, 15) mm on the page, as the GSTAB
    ''' sheet does, and draws the 180 × 265 mm frame, the program line with the page number, the
    ''' four titles, the rule at 25 mm and the sheet heading under it. The transform stays in
    ''' force for the rest of the page.
    ''' </summary>
    Private Sub Scheda_Cornice(ByVal g As Graphics, ByVal intestazione As String)
        Dim myPen As Pen = New Pen(Drawing.Color.Black, 0.3F)
        g.PageUnit = GraphicsUnit.Millimeter
        g.TranslateTransform(-5, -5)
        g.TranslateTransform(20, 20)

        g.DrawRectangle(myPen, 0, 0, 180, 265)
        Scheda_Testo(g, "QuaroLia " & Versione_Programma, 8, FontStyle.Regular, Brushes.Black, 0, -4)
        Scheda_Testo(g, "Pag. " & Format(Pagina_Anteprima, "0"), 8, FontStyle.Regular, Brushes.Black, 168, -4)
        Scheda_Testo(g, Titolo1, 12, FontStyle.Bold, Brushes.Black, 3, 3)
        Scheda_Testo(g, Titolo2, 12, FontStyle.Regular, Brushes.Black, 3, 8)
        Scheda_Testo(g, Titolo3, 12, FontStyle.Regular, Brushes.Black, 3, 13)
        Scheda_Testo(g, Titolo4, 12, FontStyle.Regular, Brushes.Black, 3, 18)
        myPen.Width = 0.1
        g.DrawLine(myPen, 0, 25, 180, 25)
        Scheda_Testo(g, intestazione, 10, FontStyle.Bold, Brushes.DarkBlue, 3, 26)
        ' The rule that separates the section from the checks.
        g.DrawLine(myPen, 0, 150, 180, 150)
    End Sub

    ''' <summary>
    ''' Draws text in Arial Narrow at (x, y) mm in the current page transform.
    ''' </summary>
    Private Sub Scheda_Testo(ByVal g As Graphics, ByVal testo As String, ByVal dim_font As Single, ByVal stile As FontStyle, ByVal colore As Brush, ByVal x As Single, ByVal y As Single, Optional ByVal font_nome As String = "Arial Narrow")
        Scrivi_Testo(g, testo, New System.Drawing.Font(font_nome, dim_font, stile), colore, x, y)
    End Sub

    ''' <summary>
    ''' Draws text as g.DrawString does, with the point set by a translation and the text drawn at
    ''' (0, 0): Mono's GDI+ places the point of DrawString in device pixels when the page unit is
    ''' not the pixel, and on its printer graphics a string drawn at a non-zero point falls off the
    ''' page. The sheets and the window's routines that they share draw their text with it.
    ''' </summary>
    Private Sub Scrivi_Testo(ByVal g As Graphics, ByVal testo As String, ByVal fnt As Font, ByVal colore As Brush, ByVal x As Single, ByVal y As Single)
        Dim stato As GraphicsState = g.Save()
        g.TranslateTransform(x, y)
        g.DrawString(testo, fnt, colore, 0, 0)
        g.Restore(stato)
    End Sub

    ''' <summary>
    ''' Switches g from millimetres to window pixels of Scheda_mm_Pixel millimetres, with the
    ''' frame corner at (15, 15) mm as Scheda_Cornice sets it, for the window's drawing routines.
    ''' It uses the pixel page unit, where Mono places text correctly too. k_font is the factor for
    ''' font sizes in points, so that they print at their size. Scheda_Fine_Pixel undoes it.
    ''' </summary>
    Private Function Scheda_Inizio_Pixel(ByVal g As Graphics, ByRef k_font As Single) As GraphicsState
        Scheda_Inizio_Pixel = g.Save()
        g.ResetTransform()
        g.PageUnit = GraphicsUnit.Pixel
        g.ScaleTransform(g.DpiX / 25.4F, g.DpiY / 25.4F)
        g.TranslateTransform(15, 15)
        g.ScaleTransform(Scheda_mm_Pixel, Scheda_mm_Pixel)
        k_font = 25.4F / g.DpiY / Scheda_mm_Pixel
    End Function

    Private Sub Scheda_Fine_Pixel(ByVal g As Graphics, ByVal stato As GraphicsState)
        g.Restore(stato)
        g.PageUnit = GraphicsUnit.Millimeter
    End Sub

    ''' <summary>
    ''' Formats a value with a fixed number of decimals and a dot as separator whatever the
    ''' culture, as the results grid does; with unita it is followed by a space and the unit.
    ''' </summary>
    Private Function Scheda_Numero(ByVal valore As Single, ByVal decimali As Integer, Optional ByVal unita As String = "") As String
        Dim s As String
        s = Format(valore, "#####0." & StrDup(decimali, "0"))
        Mid$(s, Len(s) - decimali, 1) = "."
        If unita <> "" Then s = s & " " & unita
        Scheda_Numero = s
    End Function

    ''' <summary>
    ''' Force, pressure or moment unit of the current Units setting (tipo "F", "P" or "M").
    ''' </summary>
    Private Function Scheda_Unita(ByVal tipo As String) As String
        Dim forza As String = ""
        Select Case Units
            Case 1 : forza = "t"
            Case 2 : forza = "kg"
            Case 3 : forza = "kN"
            Case 4 : forza = "MN"
        End Select
        Scheda_Unita = forza
        If tipo = "M" Then Scheda_Unita = forza & "m"
        If tipo = "P" Then
            Scheda_Unita = forza & "/m2"
            If Units = 3 Then Scheda_Unita = "kPa"
            If Units = 4 Then Scheda_Unita = "MPa"
        End If
    End Function

    ''' <summary>
    ''' Soil legends with the input values: the back layers and the foundation soil on the right
    ''' edge, the front layers on the left edge when front soil is considered. Positions are
    ''' those of the GSTAB sheet.
    ''' </summary>
    Private Sub Scheda_Legende(ByVal g As Graphics)
        Dim i As Integer
        If Vedi_Legenda_Strati = False Then Exit Sub

        Scheda_Testo(g, "STRATI DI MONTE", 8, FontStyle.Bold, Brushes.Black, 155, 32)
        For i = 1 To Numstrati
            Scheda_Legenda_Strato(g, "STRATO N." & Format(i, "##"), Gamma_Strato(i), Phi_Strato(i), Coe_Strato(i), 160, 36 + (i - 1) * 12)
        Next i
        Scheda_Legenda_Strato(g, "STRATO FONDAZIONE", Gamma_Base, Phi_Base, Coe_Base, 157, 136)

        If Considera_Terreno_Anteriore = True And Numstrati_Ant > 0 Then
            Scheda_Testo(g, "STRATI DI VALLE", 8, FontStyle.Bold, Brushes.Black, 2, 45)
            For i = 1 To Numstrati_Ant
                Scheda_Legenda_Strato(g, "STRATO N." & Format(i, "##"), Gamma_Strato_Ant(i), Phi_Strato_Ant(i), Coe_Strato_Ant(i), 4, 49 + (i - 1) * 12)
            Next i
        End If
    End Sub

    ''' <summary>
    ''' One legend block: the underlined name and, 3 mm lower, unit weight, friction angle and
    ''' cohesion.
    ''' </summary>
    Private Sub Scheda_Legenda_Strato(ByVal g As Graphics, ByVal nome As String, ByVal gamma As Single, ByVal phi As Single, ByVal coesione As Single, ByVal x As Single, ByVal y As Single)
        Dim testo As String
        Scheda_Testo(g, nome, 6, FontStyle.Underline, Brushes.Black, x, y)
        testo = "G  = " & Scheda_Numero(gamma, 2, Scheda_Unita("F") & "/m3") & vbCrLf
        testo = testo & "ø'  = " & Scheda_Numero(phi, 2, "°") & vbCrLf
        testo = testo & "c'  = " & Scheda_Numero(coesione, 2, Scheda_Unita("F") & "/m2")
        Scheda_Testo(g, testo, 6, FontStyle.Regular, Brushes.Black, x, y + 3)
    End Sub

    ''' <summary>
    ''' Draws a segment given in model metres through the paper map.
    ''' </summary>
    Private Sub Scheda_Linea(ByVal g As Graphics, ByVal myPen As Pen, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
        g.DrawLine(myPen, Scheda_ox + x1 * Scheda_kx, Scheda_oy - y1 * Scheda_ky, Scheda_ox + x2 * Scheda_kx, Scheda_oy - y2 * Scheda_ky)
    End Sub

    ''' <summary>
    ''' Draws a label at the model point (x, y), moved by dx and dy millimetres on paper.
    ''' </summary>
    Private Sub Scheda_Etichetta(ByVal g As Graphics, ByVal testo As String, ByVal colore As Brush, ByVal x As Single, ByVal y As Single, ByVal dx As Single, ByVal dy As Single)
        Scheda_Testo(g, testo, 7, FontStyle.Regular, colore, Scheda_ox + x * Scheda_kx + dx, Scheda_oy - y * Scheda_ky + dy)
    End Sub

    ''' <summary>
    ''' Paper map of the model point in window pixels of Scheda_mm_Pixel millimetres, for the
    ''' window's drawing routines run under Scheda_Inizio_Pixel.
    ''' </summary>
    Private Function Scheda_Pixel_X(ByVal xv As Single) As Single
        Scheda_Pixel_X = (Scheda_ox + xv * Scheda_kx) / Scheda_mm_Pixel
    End Function

    Private Function Scheda_Pixel_Y(ByVal yv As Single) As Single
        Scheda_Pixel_Y = (Scheda_oy - yv * Scheda_ky) / Scheda_mm_Pixel
    End Function

    ''' <summary>
    ''' X where the level quota crosses the outline of material 1: the rightmost crossing when
    ''' da_destra is True, the leftmost otherwise. Returns False when the level crosses no edge.
    ''' </summary>
    Private Function Scheda_X_Livello(ByVal quota As Single, ByVal da_destra As Boolean, ByRef x_trovata As Single) As Boolean
        Dim i As Integer, ip1 As Integer
        Dim xc As Single
        Scheda_X_Livello = False
        For i = 1 To Numnp(1)
            ip1 = i + 1 : If i = Numnp(1) Then ip1 = 1
            If (Y(1, i) - quota) * (Y(1, ip1) - quota) <= 0 And Y(1, i) <> Y(1, ip1) Then
                xc = X(1, i) + (quota - Y(1, i)) / (Y(1, ip1) - Y(1, i)) * (X(1, ip1) - X(1, i))
                If Scheda_X_Livello = False Or (da_destra And xc > x_trovata) Or (Not da_destra And xc < x_trovata) Then x_trovata = xc
                Scheda_X_Livello = True
            End If
        Next i
    End Function

    ''' <summary>
    ''' Sets the paper map with the GSTAB sheet's rule (the extents of Calcola_Limiti fitted in
    ''' 140 × 90 mm, x = xmin 10 mm from the left edge) and draws the unfactored section: wall
    ''' materials, back and front layers with their numbers, base slopes, water levels, piles,
    ''' anchor, point forces, couples, surcharge and valley load, and the base width.
    ''' </summary>
    Private Sub Scheda_Sezione(ByVal g As Graphics)
        Dim i As Integer, k As Integer, ip1 As Integer
        Dim sclx As Single
        Dim x1 As Single, y1 As Single, x2 As Single, y2 As Single
        Dim myPen As Pen = New Pen(Drawing.Color.Black, 0.1F)

        ' Calcola_Limiti sets xmin, xmax, ymin, ymax, Forza_Max and Ce_max read below.
        Calcola_Limiti()
        sclx = 140 / (xmax - xmin)
        If 90 / (ymax - ymin) < sclx Then sclx = 90 / (ymax - ymin)
        Scheda_kx = sclx : Scheda_ky = sclx
        Scheda_ox = 10 - xmin * sclx
        Scheda_oy = 45 + 90 / 2 + ymax / 2 * sclx

        '-->Materiali del muro
        For k = 1 To Nummat
            myPen.Width = 0.1 : If k = 1 Then myPen.Width = 0.3
            For i = 1 To Numnp(k)
                ip1 = i + 1 : If i = Numnp(k) Then ip1 = 1
                Scheda_Linea(g, myPen, X(k, i), Y(k, i), X(k, ip1), Y(k, ip1))
            Next i
        Next k

        '-->Strati di monte (Calcola_Limiti ha appena calcolato gli estremi _Plot; l'indice 0 è la
        '   base), con i numeri sul bordo destro
        myPen.Width = 0.1
        For i = 1 To Numstrati
            Scheda_Linea(g, myPen, Estremo_SX_Strato_Plot(i).X, Estremo_SX_Strato_Plot(i).Y, Estremo_DX_Strato_Plot(i).X, Estremo_DX_Strato_Plot(i).Y)
            If Vedi_Legenda_Strati = True And Numstrati > 1 Then
                y1 = (Estremo_DX_Strato_Plot(i - 1).Y + Estremo_DX_Strato_Plot(i).Y) / 2
                Scheda_Testo(g, i.ToString, 10, FontStyle.Bold, Brushes.Black, Scheda_ox + xmax * sclx - 4, Scheda_oy - y1 * sclx - 2)
            End If
        Next i

        '-->Basi di valle e di monte
        myPen.Width = 0.3
        Scheda_Linea(g, myPen, xmin, -xmin * Tan(Alpha_Valle_Base * PI / 180), 0, 0)
        Scheda_Linea(g, myPen, X(1, 2), 0, xmax, (xmax - X(1, 2)) * Tan(Alpha_Monte_Base * PI / 180))

        '-->Strati di valle
        myPen.Width = 0.1
        If Considera_Terreno_Anteriore = True Then
            For i = 1 To Numstrati_Ant
                Scheda_Linea(g, myPen, Estremo_SX_Strato_Ant_Plot(i).X, Estremo_SX_Strato_Ant_Plot(i).Y, Estremo_DX_Strato_Ant_Plot(i).X, Estremo_DX_Strato_Ant_Plot(i).Y)
            Next i
        End If

        '-->Falde: quella di monte va dal muro a xmax, quella di valle da xmin al muro. Un livello
        '   sotto la base si disegna solo se non più profondo di metà base, come sulla scheda GSTAB.
        myPen.Color = Drawing.Color.Blue : myPen.Width = 0.3 : myPen.DashStyle = DashStyle.Dash
        If Hw >= 0 Or Abs(Hw) <= (X(1, 2) - X(1, 1)) / 2 Then
            x1 = xmin
            If Hw >= 0 Then Scheda_X_Livello(Hw, True, x1)
            Scheda_Linea(g, myPen, x1, Hw, xmax, Hw)
            Scheda_Etichetta(g, "WL", Brushes.Blue, xmax, Hw, -10, -3.5)
        End If
        If HwA >= 0 Then
            x2 = X(1, 1)
            Scheda_X_Livello(HwA, False, x2)
            Scheda_Linea(g, myPen, xmin, HwA, x2, HwA)
            Scheda_Etichetta(g, "WL", Brushes.Blue, xmin, HwA, 0, -3.5)
        End If

        '-->Pali di fondazione e tirante
        myPen.Color = Drawing.Color.Black : myPen.Width = 0.4 : myPen.DashStyle = DashStyle.DashDot
        If i_micro <> 0 Then
            Scheda_Linea(g, myPen, xm_Micro, 0, xm_Micro, ymin)
            Scheda_Linea(g, myPen, xv_Micro, 0, xv_Micro, ymin)
        End If
        If i_tiranti <> 0 Then
            myPen.Color = Drawing.Color.Red : myPen.Width = 0.3
            Scheda_Linea(g, myPen, xo_Tir, yo_Tir, xmax, yo_Tir - (xmax - xo_Tir) * Tan(alpha_Tir * PI / 180))
        End If

        '-->Carichi, senza coefficienti: le frecce più lunghe misurano 25 mm, i momenti 12.5 mm di raggio
        myPen.Color = Drawing.Color.Brown : myPen.Width = 0.6 : myPen.DashStyle = DashStyle.Solid
        myPen.EndCap = LineCap.ArrowAnchor
        If Vedi_FX = 1 And Forza_Max > 0 Then
            For i = 1 To Num_FX
                x2 = x_FX(i) + FX(i) * 25 / Forza_Max / sclx
                Scheda_Linea(g, myPen, x_FX(i), y_FX(i), x2, y_FX(i))
                Scheda_Etichetta(g, Scheda_Numero(Abs(FX(i)), 2, Scheda_Unita("F")), Brushes.Brown, x2, y_FX(i), IIf(FX(i) < 0, -14, 2), -4)
            Next i
        End If
        If Vedi_FY = 1 And Forza_Max > 0 Then
            For i = 1 To Num_FY
                y2 = y_FY(i) + FY(i) * 25 / Forza_Max / sclx
                Scheda_Linea(g, myPen, x_FY(i), y_FY(i), x_FY(i), y2)
                Scheda_Etichetta(g, Scheda_Numero(Abs(FY(i)), 2, Scheda_Unita("F")), Brushes.Brown, x_FY(i), y2, 2, -4)
            Next i
        End If
        If Vedi_Ce = 1 And Ce_max > 0 Then
            Dim R_cerchio As Single
            For i = 1 To Num_Ce
                If Ce(i) = 0 Then Continue For
                R_cerchio = Abs(Ce(i)) * 12.5 / Ce_max
                g.DrawArc(myPen, Scheda_ox + x_Ce(i) * sclx - R_cerchio, Scheda_oy - y_Ce(i) * sclx - R_cerchio, 2 * R_cerchio, 2 * R_cerchio, 0, IIf(Ce(i) < 0, -270, 270))
                Scheda_Etichetta(g, Scheda_Numero(Abs(Ce(i)), 2, Scheda_Unita("M")), Brushes.Brown, x_Ce(i), y_Ce(i), -R_cerchio - 14, -R_cerchio - 3)
            Next i
        End If

        '-->Sovraccarico a monte e carico a valle, con la stessa scala di altezza, disegnati dalla
        '   routine della finestra sotto la scala dei pixel
        Dim qmax As Single
        qmax = Abs(Sovra) : If Abs(QValle) > qmax Then qmax = Abs(QValle)
        Dim k_font As Single
        Dim stato As GraphicsState = Scheda_Inizio_Pixel(g, k_font)
        myPen.Width = 0.6 / Scheda_mm_Pixel
        Using fnt As New Font("Arial Narrow", 9 * k_font, FontStyle.Bold)
            If Vedi_Sovra = 1 And Sovra <> 0 Then
                x1 = Xt_tot + x1_Sovra : x2 = Estremo_DX_Strato_Plot(Numstrati).X
                If x2_Sovra <> 999 Then x2 = Xt_tot + x2_Sovra
                y1 = Tan(Alpha_Strato(Numstrati) * PI / 180)
                Disegna_Carico_Superficiale(g, myPen, fnt, x1, Estremo_SX_Strato_Plot(Numstrati).Y + (x1 - Xt_tot) * y1, x2, Estremo_SX_Strato_Plot(Numstrati).Y + (x2 - Xt_tot) * y1, Sovra, qmax, "q= ", Scheda_Unita("P"), AddressOf Scheda_Pixel_X, AddressOf Scheda_Pixel_Y)
            End If
            If Vedi_Qvalle = True And QValle <> 0 Then
                k = 0 : If Considera_Terreno_Anteriore = True Then k = Numstrati_Ant
                Disegna_Carico_Superficiale(g, myPen, fnt, Estremo_SX_Strato_Ant_Plot(k).X, Estremo_SX_Strato_Ant_Plot(k).Y, Estremo_DX_Strato_Ant_Plot(k).X, Estremo_DX_Strato_Ant_Plot(k).Y, QValle, qmax, "qv= ", Scheda_Unita("P"), AddressOf Scheda_Pixel_X, AddressOf Scheda_Pixel_Y)
            End If
        End Using
        Scheda_Fine_Pixel(g, stato)

        '-->Quota della base, a livello ymin
        If Vedi_Quote = 1 And Numnp(1) > 2 Then
            myPen.Color = Drawing.Color.Black : myPen.Width = 0.1
            myPen.StartCap = LineCap.ArrowAnchor : myPen.EndCap = LineCap.ArrowAnchor
            Scheda_Linea(g, myPen, X(1, 1), ymin, X(1, 2), ymin)
            Scheda_Etichetta(g, Scheda_Numero(X(1, 2) - X(1, 1), 2, "m"), Brushes.Black, (X(1, 1) + X(1, 2)) / 2, ymin, -5, -4)
        End If
    End Sub

    ''' <summary>
    ''' The checks of combination nc as the results grid shows them, one row each for sliding,
    ''' overturning and bearing, the downhill and uphill piles in place of bearing when i_micro =
    ''' 1, and the anchors when i_tiranti = 1: design action, resistance, safety factor and "ok"
    ''' or "NV(*)" as in Sintesi_VERIFICHE. A check that the standard does not make for nc shows
    ''' dashes, and in the demo version every value shows "-".
    ''' </summary>
    Friend Function Scheda_Verifiche(ByVal nc As Integer) As String
        Dim testo As String
        Dim vale_sciv As Boolean, vale_rib As Boolean
        vale_sciv = (Normativa = "NTC08" And nc <> 3) Or (Normativa = "NTC18" And nc <> 3 And nc <> 8 And nc <> 9)
        vale_rib = Normativa = "NTC08" Or (Normativa = "NTC18" And Spinte_ko = 1) Or (Normativa = "NTC18" And Spinte_ko = 0 And nc <> 4 And nc <> 5)

        testo = "VERIFICA" & StrDup(30, " ") & Scheda_Colonna("Az.(Ed)", 10) & Scheda_Colonna("Res.(Rd)", 11) & Scheda_Colonna("fs", 8) & "  chk" & vbCrLf
        testo = testo & "----------------------------------------------------------------------" & vbCrLf
        testo = testo & Scheda_Riga_Verifica("SCORRIMENTO", Scheda_Unita("F"), vale_sciv, Azione_Sciv(nc), Resistenza_Sciv(nc), Fatt_sic_Sciv(nc))
        testo = testo & Scheda_Riga_Verifica("RIBALTAMENTO", Scheda_Unita("M"), vale_rib, Azione_Rib(nc), Resistenza_Rib(nc), Fatt_sic_Rib(nc))
        If i_micro = 1 Then
            testo = testo & Scheda_Riga_Verifica("CAPACITA' PORTANTE (PALI VALLE)", Scheda_Unita("F"), True, Azione_su_Pali_Valle(nc), Resistenza_Pali_Valle(nc), Fatt_sic_Pali_Valle(nc))
            testo = testo & Scheda_Riga_Verifica("CAPACITA' PORTANTE (PALI MONTE)", Scheda_Unita("F"), True, Azione_su_Pali_Monte(nc), Resistenza_Pali_Monte(nc), Fatt_sic_Pali_Monte(nc))
        Else
            testo = testo & Scheda_Riga_Verifica("CAPACITA' PORTANTE", Scheda_Unita("F"), vale_sciv, Azione_Cap(nc), Resistenza_Cap(nc), Fatt_sic_Cap(nc))
        End If
        If i_tiranti = 1 Then
            testo = testo & Scheda_Riga_Verifica("CAPACITA' PORTANTE (TIRANTI)", Scheda_Unita("F"), True, Azione_su_Tiranti(nc), Resistenza_Tiranti(nc), Fatt_sic_Tirante(nc))
        End If
        testo = testo & "----------------------------------------------------------------------" & vbCrLf
        Scheda_Verifiche = testo
    End Function

    ''' <summary>
    ''' One row of the checks: the name and the unit in brackets in 38 characters, then the action
    ''' in 10, the resistance in 11 and the factor in 8 characters, and the check mark.
    ''' </summary>
    Private Function Scheda_Riga_Verifica(ByVal nome As String, ByVal unita As String, ByVal vale As Boolean, ByVal azione As Single, ByVal resistenza As Single, ByVal fs As Single) As String
        Dim riga As String
        riga = nome & StrDup(32 - Len(nome), " ") & "[" & unita & "]"
        riga = riga & StrDup(38 - Len(riga), " ")
        If vale = False Then
            riga = riga & Scheda_Colonna("--", 10) & Scheda_Colonna("--", 11) & Scheda_Colonna("--", 8) & "  --"
        ElseIf Versione_DEMO = 1 Then
            riga = riga & Scheda_Colonna("-", 10) & Scheda_Colonna("-", 11) & Scheda_Colonna("-", 8)
        Else
            riga = riga & Scheda_Colonna(Scheda_Numero(azione, 2), 10) & Scheda_Colonna(Scheda_Numero(resistenza, 2), 11) & Scheda_Colonna(Scheda_Numero(fs, 2), 8)
            If fs >= 1 Then riga = riga & "  ok" Else riga = riga & "  NV(*)"
        End If
        Scheda_Riga_Verifica = riga & vbCrLf
    End Function

    ''' <summary>
    ''' Pads s on the left to larghezza characters.
    ''' </summary>
    Private Function Scheda_Colonna(ByVal s As String, ByVal larghezza As Integer) As String
        If Len(s) < larghezza Then s = StrDup(larghezza - Len(s), " ") & s
        Scheda_Colonna = s
    End Function

End Class
