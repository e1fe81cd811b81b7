' Handles the main form's menu and toolbar commands and the mouse work on the drawing box:
' two-click zoom, drag panning, picking the grid origin and two base points, and querying a
' section for its detailed internal-force report. The shared integer clik_zoom acts as a state
' machine split across the Click and MouseMove handlers: 1 waits for the first zoom corner, 2
' tracks and takes the second, 3 starts a pan and 4 follows the mouse until the next click. While
' a pick mode is active, MouseMove converts the pointer to model units through scX, scY, XminZoom
' and YminZoom and writes the values into text boxes, which Click later reads back with Val.
' Redraws raise DisegnaOK before PictureBox1.Refresh.
Imports System.Math
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub MenuOttimizza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOttimizza.Click
        ' Limits are recomputed before Ottimizza, which then gets the picture box size in pixels.
        Calcola_Limiti()
        Ottimizza(PictureBox1.Width, PictureBox1.Height)
        PictureBox1.Refresh()
        ' With trovata_sez False, a later section query in PictureBox1_Click exits until a section
        ' is found again.
        trovata_sez = False
    End Sub
    Private Sub MenuNuovoZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuNuovoZoom.Click
        PictureBox1.Refresh()
        ' State 1 means the next click on the drawing records the first zoom corner.
        clik_zoom = 1
        PictureBox1.Cursor = Cursors.Cross
    End Sub
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Dim xx, yy As Single

        ' P1 is stored on every click and is the fixed anchor that MouseMove uses in states 2 and
        ' 4.
        P1 = MousePosition
        ' In section-query mode the zoom state is dropped and every pick branch is skipped, so
        ' only the query block further down acts on the click.
        If interroga_MNT_Sez = True Then
            clik_zoom = 0
        Else
            '
            If clik_zoom = 1 Then
                P1 = MousePosition
                ' The screen position becomes a picture position by removing the form and box
                ' offsets and the border; y is flipped to grow upward from the box's bottom edge.
                ' Example: form Top 100, box Top 50, Height 400, BordoY 30 and mouse Y 300 give
                ' yp1 = 100+50+400-300+30 = 280.
                xp1 = P1.X - (PictureBox1.Left + Form.ActiveForm.Left + BordoX)
                yp1 = Form.ActiveForm.Top + PictureBox1.Top + PictureBox1.Height - P1.Y + BordoY
                ' In state 2 MouseMove draws the rubber-band rectangle from P1 to the pointer.
                clik_zoom = 2
                Exit Sub
            End If
            '
            If clik_zoom = 2 Then
                P2 = MousePosition
                xp2 = P2.X - (PictureBox1.Left + Form.ActiveForm.Left + BordoX)
                yp2 = Form.ActiveForm.Top + PictureBox1.Top + PictureBox1.Height - P2.Y + BordoY
                clik_zoom = 0
                ' The corners are swapped so that xp1<=xp2 and yp1<=yp2 whichever corner came
                ' first; clicks at x 300 then x 100 give xp1 = 100 and xp2 = 300 for Zoomma.
                If xp2 < xp1 Then
                    xx = xp2
                    xp2 = xp1
                    xp1 = xx
                End If
                If yp2 < yp1 Then
                    yy = yp2
                    yp2 = yp1
                    yp1 = yy
                End If
                Zoomma(PictureBox1.Width, PictureBox1.Height)
                clik_zoom = 0
                PictureBox1.Cursor = Cursors.Default
                PictureBox1.Refresh()
                Exit Sub
            End If
            '
            If clik_zoom = 3 Then
                P1 = MousePosition
                ' The view bounds at the start of the pan are saved, because MouseMove in state 4
                ' offsets from these saved values rather than adding up each move. The top bound
                ' comes from ymax.
                Xz1 = XminZoom
                Xz2 = XmaxZoom
                Yz1 = YminZoom
                Yz2 = ymax
                clik_zoom = 4
                Exit Sub
            End If
            '
            If clik_zoom = 4 Then
                ' The second click ends panning and keeps the bounds MouseMove last set.
                clik_zoom = 0
                PictureBox1.Cursor = Cursors.Default
                ' Control.Refresh repaints synchronously, so the paint runs while DisegnaOK is 1
                ' and the flag is lowered right after.
                DisegnaOK = 1
                PictureBox1.Refresh()
                DisegnaOK = 0
                Exit Sub
            End If
            '
            If Leggi_Origine_Maglia = True Then
                Origine_Maglia.X = Val(TB_Mx.Text)
                Origine_Maglia.Y = Val(TB_My.Text)
                Nro_Centri_X = Val(TB_Maglia_Nx.Text)
                Nro_Centri_Y = Val(TB_Maglia_Ny.Text)
                Passo = Val(TB_maglia_Passo.Text)
                Leggi_Origine_Maglia = False
                Lbl_Curve.Visible = False
                ' The grid change is carried through in sequence: slip surfaces, slices, drawing
                ' limits, then the view fit at the end.
                CALCOLA_SUPERFICI_SCIVOLAMENTO()
                CALCOLA_CONCI()
                Calcola_Limiti()
                PictureBox1.Cursor = Cursors.Default
                DisegnaOK = 1
                ' Clearing both flags marks the stability results as stale after the grid moved.
                Primo_Calcolo_Gstab = False
                Calcolato_Gstab = False
                ' Calls the form's Activated handler directly to rerun its refresh logic.
                Form1_Activated(sender, e)
                Ottimizza(PictureBox1.Width, PictureBox1.Height)
            End If
            '
            If Leggi_Punto_Base_1 = True Then
                ' The text boxes already hold the pointer position, snapped to a vertex when
                ' close, from MouseMove.
                Punto_Base_1.X = Val(TB_PB1_x.Text)
                Punto_Base_1.Y = Val(TB_PB1_y.Text)
                Leggi_Punto_Base_1 = False
                Lbl_Curve.Visible = False
                PictureBox1.Cursor = Cursors.Default
                Primo_Calcolo_Gstab = False
                Calcolato_Gstab = False
                Form1_Activated(sender, e)
            End If
            '
            If Leggi_Punto_Base_2 = True Then
                ' Same as base point 1, for the second base point.
                Punto_Base_2.X = Val(TB_PB2_x.Text)
                Punto_Base_2.Y = Val(TB_PB2_y.Text)
                Leggi_Punto_Base_2 = False
                Lbl_Curve.Visible = False
                PictureBox1.Cursor = Cursors.Default
                Primo_Calcolo_Gstab = False
                Calcolato_Gstab = False
                Form1_Activated(sender, e)
            End If
        End If
        '
        Dim n_comb As Integer
        ' During a section query, a click where no section was found is ignored and the mode stays
        ' on; otherwise the mode ends and the detail report opens.
        If interroga_MNT_Sez = True Then
            If trovata_sez = False Then
                Exit Sub
            Else
                interroga_MNT_Sez = False
                PictureBox1.Cursor = Cursors.Default
                Lbl_MNT.Visible = False
                ' The last checked box of Comb1 to Comb9 wins, and n_comb stays 0 if none is
                ' checked; with Comb4 checked, n_comb is 4.
                n_comb = 0
                If Comb1.Checked Then
                    n_comb = 1
                End If
                If Comb2.Checked Then
                    n_comb = 2
                End If
                If Comb3.Checked Then
                    n_comb = 3
                End If
                If Comb4.Checked Then
                    n_comb = 4
                End If
                If Comb5.Checked Then
                    n_comb = 5
                End If
                If Comb6.Checked Then
                    n_comb = 6
                End If
                If Comb7.Checked Then
                    n_comb = 7
                End If
                If Comb8.Checked Then
                    n_comb = 8
                End If
                If Comb9.Checked Then
                    n_comb = 9
                End If

                Dim F_10 = New Form10
                ' The report text is rebuilt from empty before F_10.Show, so the window appears
                ' only once the text is complete.
                Scritta_Dettagli = ""
                ' tipo_sezione_trovata 1, 2 and 3 pick the elevation, rear-foundation and
                ' front-foundation reports; any other value leaves the text empty but the window
                ' still opens.
                Select Case tipo_sezione_trovata
                    Case 1
                        Scritta_Dettagli = Scrivi_Intestazione_Calcolo_MNT_ELEVAZIONE()
                        ' The header and detail text are built before the solve and MNT
                        ' recalculation that follow in this case.
                        Scritta_Dettagli = Scritta_Dettagli & Scrivi_Dettaglio_Calcolo_MNT_ELEVAZIONE(n_comb)
                        ' The solve runs, Calcola_MNT is set to 1 with the elevation values
                        ' computed, and the solve runs again before the foundation values.
                        MenuSolve_Click(sender, e)
                        Calcola_MNT = 1
                        Calcola_MNT_Elevazione()
                        MenuSolve_Click(sender, e)
                        ' Rear foundation values are computed for types 1, 3, 4, 6, 7 and 9, and
                        ' front ones for 1, 2, 4, 5, 7 and 8, so types 1, 4 and 7 get both.
                        If Tipologia = 1 Or Tipologia = 3 Or Tipologia = 4 Or Tipologia = 6 Or Tipologia = 7 Or Tipologia = 9 Then
                            Calcola_MNT_Fondazione_Posteriore()
                        End If
                        If Tipologia = 1 Or Tipologia = 2 Or Tipologia = 4 Or Tipologia = 5 Or Tipologia = 7 Or Tipologia = 8 Then
                            Calcola_MNT_Fondazione_Anteriore()
                        End If
                    Case 2
                        Scritta_Dettagli = Scrivi_Intestazione_Calcolo_MNT_F_POSTERIORE()
                        Scritta_Dettagli = Scritta_Dettagli & Scrivi_Dettaglio_Calcolo_MNT_F_POSTERIORE(n_comb)
                    Case 3
                        Scritta_Dettagli = Scrivi_Intestazione_Calcolo_MNT_F_ANTERIORE()
                        Scritta_Dettagli = Scritta_Dettagli & Scrivi_Dettaglio_Calcolo_MNT_F_ANTERIORE(n_comb)
                End Select
                F_10.Show()
            End If
        Else

        End If
        '
    End Sub

    Private Sub MenuNuovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuNuovo.Click
        Dim result As MsgBoxResult
        Dim msg As String
        Dim style As MsgBoxStyle
        ' Dati_cambiati is read right after Verifica_Dati_Cambiati sets it.
        Verifica_Dati_Cambiati()
        If Dati_cambiati = True Then
            msg = "I dati sono stati modificati!" & vbCrLf & "Vuoi chiudere comunque senza salvare?"    ' Definisci il messaggio.
            style = MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 ' Definisci gli elementi da visualizzare.
            result = MsgBox(msg, style, "Conferma Chiusura")  ' Visualizza il messaggio.
            ' Only Cancel stops the reset; OK continues to clear everything.
            If result = MsgBoxResult.Cancel Then ' L'utente ha scelto Cancel.
                Exit Sub
            ElseIf result = MsgBoxResult.Ok Then ' L'utente ha scelto OK.
            End If
        End If
        ' After clearing the data, the display switches go back to defaults: forces, loads,
        ' labels, legend and elevations shown; soil areas, thrust profile and wall areas hidden.
        ' Each flag is set together with its menu check mark so the two match.
        Svuota_Tutto()
        Input_Geometria = False
        Vedi_FX = 1
        MenuVediFX.Checked = True
        Vedi_FY = 1
        MenuVediFY.Checked = True
        Vedi_Ce = 1
        MenuVediCe.Checked = True
        Vedi_Sovra = 1
        MenuVediSovra.Checked = True
        Vedi_Qvalle = True
        MenuVediQValle.Checked = True
        Vedi_Legenda_Strati = True
        MenuVediLegendaStrati.Checked = True
        Vedi_Aree_Terreno = 0
        MenuVediAree.Checked = False
        Vedi_Profilo_Spinta = 0
        MenuVediProfilo.Checked = False
        Vedi_Aree_Muro = 0
        MenuVediMuro.Checked = False
        Vedi_Quote = 1
        MenuVediQuote.Checked = True
        '
        If Modalita_Gstab = False Then
            MenuVediCurve.Visible = False
            MenuVediCurve.Checked = True

            MenuVediMagliaCentri.Visible = False
            MenuVediMagliaCentri.Checked = True

            MenuVediConci.Visible = False
            MenuVediConci.Checked = False

            MenuVediNriConci.Visible = False
            MenuVediNriConci.Checked = False
        End If
        '
        If Modalita_Gstab = True Then
            MenuVediCurve.Visible = True
            MenuVediCurve.Checked = True

            MenuVediMagliaCentri.Visible = True
            MenuVediMagliaCentri.Checked = True

            MenuVediConci.Visible = True
            MenuVediConci.Enabled = False
            MenuVediConci.Checked = False

            MenuVediNriConci.Visible = True
            MenuVediNriConci.Enabled = False
            MenuVediNriConci.Checked = False
        End If

        ' The title depends on Versione_DEMO being 0 or 1; any other value leaves the current
        ' title.
        If Versione_DEMO = 0 Then
            Form.ActiveForm.Text = "MB Muro (" & Versione_Programma & ")"
        End If
        If Versione_DEMO = 1 Then
            Form.ActiveForm.Text = "MB Muro (" & Versione_Programma & ") (DEMO)"
        End If
        Scrive_Barra_Stato()
        DisegnaOK = 1
        PictureBox1.Refresh()
        DisegnaOK = 0
        ' With Calcolato back at 0, every result-dependent button, print entry and diagram
        ' checkbox is disabled and unchecked, except the verification box, which stays checked.
        BT_Run.Visible = True
        BT_Run3.Visible = False
        BT_Run2.Visible = False
        BT_Dettagli.Enabled = False
        BT_Sintesi.Enabled = False
        MnuStampa.Enabled = False
        MenuAnteprima.Enabled = False
        MenuPlot.Enabled = False
        ToolBar1Anteprima.Enabled = False
        ToolBar1Stampa.Enabled = False

        Chk_Sp.Enabled = False
        Chk_Sw.Enabled = False
        Chk_Pr.Enabled = False
        Chk_Pw.Enabled = False
        Chk_R.Enabled = False
        Chk_St.Enabled = False
        Chk_Mom.Enabled = False
        Chk_Norm.Enabled = False
        Chk_Tgl.Enabled = False
        ChB_MM.Checked = False
        ChB_MM.Enabled = False
        ChB_MT.Checked = False
        ChB_MT.Enabled = False
        ChB_PG.Checked = False
        ChB_PG.Enabled = False
        ChB_Ka.Checked = False
        ChB_Ka.Enabled = False
        ChB_Seff.Checked = False
        ChB_Seff.Enabled = False
        ChB_FT.Checked = False
        ChB_FT.Enabled = False
        ChB_Sw.Checked = False
        ChB_Sw.Enabled = False
        ChB_Ris.Checked = False
        ChB_Ris.Enabled = False
        ChB_Tir.Checked = False
        ChB_Tir.Enabled = False
        ChB_Ver.Checked = True
        ChB_Ver.Enabled = False
        ChB_MNT.Checked = False
        ChB_MNT.Enabled = False
        CB_Invil.Checked = False
        CB_Invil.Enabled = False
        BT_MNT.Enabled = False
        ' The first load combination is the default selection.
        Comb1.Checked = True
        Calcolato = 0
        Primo_Calcolo = 0
        MNT_Elevazione_Calcolati = False
        Calcola_MNT = 1
        Riempie_Campi_Verifiche()
        Riempie_Dettaglio_Verifiche()

        '
        Calcolato_Gstab = False
        Primo_Calcolo_Gstab = False
        ToolBar2Gstab.Pushed = False
        Panel_GStab.Visible = False
        Input_Gstab = False
        ' The empty project is written to FILE_TEMP1; MenuExit_Click deletes that file on the way
        ' out.
        Salva_Dati(FILE_TEMP1)
        Form1_Activated(sender, e)
        '
    End Sub
    Private Sub MenuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuExit.Click
        ' MsgBox returns a MsgBoxResult, stored here as its integer value.
        Dim result As Integer
        Dim msg As String
        Dim style As MsgBoxStyle
        '
        Verifica_Dati_Cambiati()
        If Dati_cambiati = True Then
            msg = "I dati sono stati modificati!" & vbCrLf & "Vuoi chiudere comunque senza salvare?"    ' Definisci il messaggio.
            style = MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 ' Definisci gli elementi da visualizzare.
            result = MsgBox(msg, style, "Conferma Chiusura")  ' Visualizza il messaggio.
            ' OK deletes the temp file, and End then stops the application at once without the
            ' normal form closing sequence.
            If result = MsgBoxResult.Ok Then ' L'utente ha scelto OK.
                Kill(FILE_TEMP1)
                End
            ElseIf result = MsgBoxResult.Cancel Then
                Exit Sub
            Else
                End
            End If
        Else
            ' With no unsaved changes the temp file is deleted and the program ends without
            ' asking.
            Kill(FILE_TEMP1)
            End
        End If
    End Sub
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        '
        Dim Punto As Point
        Dim ax, ay As Single
        Dim ax1, ax2, ay1, ay2 As Single
        Dim x1, y1 As Single
        '
        If interroga_MNT_Sez = True Then
            clik_zoom = 0
            Exit Sub
        End If
        '
        If clik_zoom = 2 Then
            ' Each move repaints the whole picture to erase the previous rectangle, then draws
            ' four grey sides from the anchor P1 to the pointer. Here y stays in screen direction
            ' (down is positive) because GDI draws in box pixels. What CreateGraphics draws
            ' disappears at the next repaint.
            Dim Pen3 As New Pen(Color.Gray, 0.2)
            x1 = P1.X - (Form.ActiveForm.Left + PictureBox1.Left + BordoX)
            y1 = P1.Y - (Form.ActiveForm.Top + PictureBox1.Top + BordoY)
            Dim xx, yy As Single
            Punto = New Point
            Punto = MousePosition
            xx = Punto.X - (Form.ActiveForm.Left + PictureBox1.Left + BordoX)
            yy = Punto.Y - (Form.ActiveForm.Top + PictureBox1.Top + BordoY)
            DisegnaOK = 1
            PictureBox1.Refresh()
            Using g As Graphics = PictureBox1.CreateGraphics
                g.DrawLine(Pen3, x1, y1, xx, y1)
                g.DrawLine(Pen3, xx, y1, xx, yy)
                g.DrawLine(Pen3, xx, yy, x1, yy)
                g.DrawLine(Pen3, x1, yy, x1, y1)
            End Using
            Pen3.Dispose()
        End If
        If clik_zoom = 4 Then
            Punto = New Point
            ax1 = P1.X - (PictureBox1.Left + Form.ActiveForm.Left + BordoX)
            ay1 = Form.ActiveForm.Top + PictureBox1.Top + PictureBox1.Height + BordoY - P1.Y
            ' Pixels become model units by dividing by the scale and adding the current lower
            ' bound. Because both points add the same XminZoom, it cancels in Dx1, which is (pixel
            ' difference)/scX. Example: scX 10 and a 50-pixel drag to the right give Dx1 = 5, so
            ' XminZoom = Xz1 - 5 and the drawing follows the mouse.
            ax1 = ax1 / scX + XminZoom
            ay1 = ay1 / scY + YminZoom
            Punto = MousePosition
            ax2 = Punto.X - (PictureBox1.Left + Form.ActiveForm.Left + BordoX)
            ay2 = Form.ActiveForm.Top + PictureBox1.Top + PictureBox1.Height + BordoY - Punto.Y
            ax2 = ax2 / scX + XminZoom
            ay2 = ay2 / scY + YminZoom
            Dx1 = ax2 - ax1
            Dy1 = ay2 - ay1
            XminZoom = Xz1 - Dx1
            XmaxZoom = Xz2 - Dx1
            YminZoom = Yz1 - Dy1
            ymax = Yz2 - Dy1
            DisegnaOK = 1
            PictureBox1.Refresh()
        End If
        '

        Punto = New Point
        ' While waiting for the grid origin, the pointer's model coordinates are shown live and
        ' confirmed by the next click.
        If Leggi_Origine_Maglia = True Then
            PictureBox1.Cursor = Cursors.Cross
            Punto = MousePosition
            ax = Punto.X - (PictureBox1.Left + Form.ActiveForm.Left + BordoX)
            ay = Form.ActiveForm.Top + PictureBox1.Top + PictureBox1.Height + BordoY - Punto.Y
            ax = ax / scX + XminZoom
            ay = ay / scY + YminZoom
            Dim punt_str As String
            ' "###0.00" formats with the local decimal separator; Mid then overwrites the third
            ' character from the end with a point so Val reads the number back correctly. Example:
            ' "12,34" has length 5, position 3 holds the comma, giving "12.34".
            punt_str = Format(ax, "###0.00")
            Mid(punt_str, Len(punt_str) - 2, 1) = "."
            TB_Mx.Text = punt_str
            punt_str = Format(ay, "###0.00")
            Mid(punt_str, Len(punt_str) - 2, 1) = "."
            TB_My.Text = punt_str

            ' The label shows Nro_Tot_Centri, the count of valid curves.
            Lbl_Curve.Text = "N.ro Curve Valide = " & Nro_Tot_Centri
        End If
        '
        If Leggi_Punto_Base_1 = True Then
            PictureBox1.Cursor = Cursors.Cross
            Punto = MousePosition
            ax = Punto.X - (PictureBox1.Left + Form.ActiveForm.Left + BordoX)
            ay = Form.ActiveForm.Top + PictureBox1.Top + PictureBox1.Height + BordoY - Punto.Y
            ax = ax / scX + XminZoom
            ay = ay / scY + YminZoom
            ' The pointer snaps exactly onto vertex (1,1) or (1,2) when within 10 pixels in each
            ' direction, that is 10/scX and 10/scY model units; with scX 20 the tolerance is 0.5.
            ' If both vertices are in range the second check wins.
            If Abs(ax - X(1, 1)) <= 10 / scX And Abs(ay - Y(1, 1)) <= 10 / scY Then
                ax = X(1, 1)
                ay = Y(1, 1)
            End If
            If Abs(ax - X(1, 2)) <= 10 / scX And Abs(ay - Y(1, 2)) <= 10 / scY Then
                ax = X(1, 2)
                ay = Y(1, 2)
            End If
            Dim punt_str As String
            punt_str = Format(ax, "###0.00")
            Mid(punt_str, Len(punt_str) - 2, 1) = "."
            TB_PB1_x.Text = punt_str
            punt_str = Format(ay, "###0.00")
            Mid(punt_str, Len(punt_str) - 2, 1) = "."
            TB_PB1_y.Text = punt_str
        End If
        '
        If Leggi_Punto_Base_2 = True Then
            PictureBox1.Cursor = Cursors.Cross
            Punto = MousePosition
            ax = Punto.X - (PictureBox1.Left + Form.ActiveForm.Left + BordoX)
            ay = Form.ActiveForm.Top + PictureBox1.Top + PictureBox1.Height + BordoY - Punto.Y
            ax = ax / scX + XminZoom
            ay = ay / scY + YminZoom
            ' Same snapping to vertices (1,1) and (1,2) as for base point 1.
            If Abs(ax - X(1, 1)) <= 10 / scX And Abs(ay - Y(1, 1)) <= 10 / scY Then
                ax = X(1, 1)
                ay = Y(1, 1)
            End If
            If Abs(ax - X(1, 2)) <= 10 / scX And Abs(ay - Y(1, 2)) <= 10 / scY Then
                ax = X(1, 2)
                ay = Y(1, 2)
            End If
            Dim punt_str As String
            punt_str = Format(ax, "###0.00")
            Mid(punt_str, Len(punt_str) - 2, 1) = "."
            TB_PB2_x.Text = punt_str
            punt_str = Format(ay, "###0.00")
            Mid(punt_str, Len(punt_str) - 2, 1) = "."
            TB_PB2_y.Text = punt_str
        End If
        '
    End Sub
    '
    Private Sub MenuSposta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSposta.Click
        DisegnaOK = 1
        PictureBox1.Refresh()
        ' State 3 makes the next click start a pan from the current view.
        clik_zoom = 3
        PictureBox1.Cursor = Cursors.Cross
    End Sub
    Private Sub MenuVediFX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVediFX.Click
        ' Each "Vedi" menu switches its flag between 0 and 1, keeps the check mark in step and
        ' redraws; FY, Ce and Sovra below work the same way.
        If Vedi_FX = 0 Then
            MenuVediFX.Checked = True
            Vedi_FX = 1
        Else
            MenuVediFX.Checked = False
            Vedi_FX = 0
        End If
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub
    Private Sub MenuVediFY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVediFY.Click
        If Vedi_FY = 0 Then
            MenuVediFY.Checked = True
            Vedi_FY = 1
        Else
            MenuVediFY.Checked = False
            Vedi_FY = 0
        End If
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub
    Private Sub MenuVediCe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVediCe.Click
        If Vedi_Ce = 0 Then
            MenuVediCe.Checked = True
            Vedi_Ce = 1
        Else
            MenuVediCe.Checked = False
            Vedi_Ce = 0
        End If
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub
    Private Sub MenuVediSovra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVediSovra.Click
        If Vedi_Sovra = 0 Then
            MenuVediSovra.Checked = True
            Vedi_Sovra = 1
        Else
            MenuVediSovra.Checked = False
            Vedi_Sovra = 0
        End If
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub
    Private Sub MenuVediQValle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVediQValle.Click
        ' Vedi_Qvalle holds a Boolean; comparing it with 0 is true when it is False.
        If Vedi_Qvalle = 0 Then
            MenuVediQValle.Checked = True
            Vedi_Qvalle = True
        Else
            MenuVediQValle.Checked = False
            Vedi_Qvalle = False
        End If
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub
    '
    '
    Private Sub MenuPlotAppunti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only forces a repaint of the drawing.
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub
    Private Sub MenuCoordinate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCoordinate.Click
        Dim result As MsgBoxResult
        Dim msg As String
        Dim style As MsgBoxStyle
        msg = "AVVISO!" & vbCrLf
        msg = msg & vbCrLf
        msg = msg & "Utilizzare la presente funzione (""Edit Coordinate"") solo nel caso in cui si vogliano definire geometrie particolari "
        msg = msg & "che non è possibile generare con la funzione ""Input Geometria"" o nel caso in cui "
        msg = msg & "si vogliano aggiungere altri materiali quali, ad esempio, rivestimenti in pietra, parapetti, ecc..." & vbCrLf
        msg = msg & vbCrLf
        msg = msg & "Nel caso invece di geometrie standard è consigliabile Riutilizzare la funzione ""Input Geometria""" & vbCrLf
        msg = msg & vbCrLf
        msg = msg & "Continuare ?"
        '
        style = MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 ' Definisci gli elementi da visualizzare.
        result = MsgBox(msg, style, "Avviso!")  ' Visualizza il messaggio.
        ' Only Yes opens the coordinate editor, non-modal; No closes the warning and does nothing
        ' else.
        If result = MsgBoxResult.Yes Then
            Dim New_Form2 As New Form2
            New_Form2.Show()
        Else
        End If
    End Sub
    '
    Private Sub MenuTipologico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTipologico.Click
        Dim New_Form3 As New Form3
        ' The OK button of each new Form3 is wired to Form3_OK_Click on this form, so this form
        ' reacts when that dialog is confirmed.
        AddHandler New_Form3.Button_OK.Click, AddressOf Form3_OK_Click
        New_Form3.Show()
    End Sub
    '
    Private Sub MnuTerreno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTerreno.Click
        Dim New_Form4 As New Form4
        New_Form4.Show()
    End Sub
    '
    Private Sub MenuAnteprima_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAnteprima.Click
        ' The document to preview depends on the mode. Gstab mode previews the stability sheets,
        ' and the normal mode previews the wall results.
        ' Mono leaves the controller of a preview or print on the document, so each starts plain.
        PD_Risultati.PrintController = New Printing.StandardPrintController : PD_Schede_GSTAB.PrintController = New Printing.StandardPrintController
        If Modalita_Gstab = False Then
            PrintPreviewDialog1.Document = PD_Risultati
            PrintPreviewDialog1.WindowState = FormWindowState.Maximized
            PrintPreviewDialog1.ShowDialog()
        End If
        If Modalita_Gstab = True Then
            PrintPreviewDialog1.Document = PD_Schede_GSTAB
            PrintPreviewDialog1.WindowState = FormWindowState.Maximized
            PrintPreviewDialog1.ShowDialog()
        End If
    End Sub
    Private Sub MnuPali_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPali.Click
        Dim New_Form5 As New Form5
        New_Form5.Show()
    End Sub
    Private Sub MnuCarichi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCarichi.Click
        Dim New_Form6 As New Form6
        New_Form6.Show()
    End Sub
    Private Sub MnuOpzioni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOpzioni.Click

    End Sub
    Private Sub Menu_Parametri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Parametri.Click
        ' Both calculated flags are cleared before the parameters window opens so earlier results
        ' count as stale; Frm7 is an existing instance made visible, not a new form.
        Calcolato = 0
        Calcolato_Gstab = False

        Frm7.Visible = True
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Dim i As Integer
        ' The button's position in the collection picks the action, so reordering the buttons
        ' changes the mapping; any index outside 0 to 5 does nothing.
        i = ToolBar1.Buttons.IndexOf(e.Button)
        Select Case i
            Case 0
                MenuApri_Click(sender, e)
            Case 1
                MenuNuovo_Click(sender, e)
            Case 2
                MenuSalva_Click(sender, e)
            Case 3
                MenuAnteprima_Click(sender, e)
            Case 4
                MenuPlot_Click(sender, e)
            Case 5
                Menu_Parametri_Click(sender, e)
        End Select
    End Sub

    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Dim i As Integer
        i = ToolBar2.Buttons.IndexOf(e.Button)
        Select Case i
            Case 0
                MenuTipologico_Click(sender, e)
            Case 1
                MenuCoordinate_Click(sender, e)
            Case 2
                MnuTerreno_Click(sender, e)
            Case 3
                MnuPali_Click(sender, e)
            Case 4
                MnuCarichi_Click(sender, e)
            Case 5
                Menu_Sisma_Click(sender, e)
            Case 6
                ' Button 6 flips its own pressed state before calling Menu_GStab_Click.
                If ToolBar2Gstab.Pushed Then
                    ToolBar2Gstab.Pushed = False
                Else
                    ToolBar2Gstab.Pushed = True
                End If
                Menu_GStab_Click(sender, e)
        End Select
    End Sub


    Private Sub TB_Titolo1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Titolo1.DoubleClick
        ' Double-clicking the title box opens a new, non-modal titles window each time.
        Dim F = New FormTitoli
        F.Show()
    End Sub


End Class
