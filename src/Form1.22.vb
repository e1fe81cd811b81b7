Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ticked, the internal forces are computed as Form_CA.Calcolo_MNT does: stem first, then a
    ''' solve to put the results back, then heel and toe by Tipologia. The diagram scales follow
    ''' from the peaks, so the largest ordinate of each diagram is 30% of the wall's width.
    ''' Unticked, Calcola_MNT is cleared and any running section query ends.
    ''' </summary>
    Private Sub CB_MNT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_MNT.CheckedChanged
        If CB_MNT.Checked = True Then
            Me.Cursor = Cursors.WaitCursor
            Calcola_MNT = 1
            Calcola_MNT_Elevazione()
            MenuSolve_Click(sender, e)
            If Tipologia = 1 Or Tipologia = 3 Or Tipologia = 4 Or Tipologia = 6 Or Tipologia = 7 Or Tipologia = 9 Then
                If Math.Abs(S_DenteM) > Tolleranza Then
                    Calcola_MNT_Fondazione_Posteriore()
                Else
                    N_Sezioni_Post = 0
                End If
            End If
            If Tipologia = 1 Or Tipologia = 2 Or Tipologia = 4 Or Tipologia = 5 Or Tipologia = 7 Or Tipologia = 8 Then
                If Math.Abs(S_Dente) > Tolleranza Then
                    Calcola_MNT_Fondazione_Anteriore()
                Else
                    N_Sezioni_Ant = 0
                End If
            End If
            If CB_Invil.Checked = True Then
                Calcola_Invil_MNT_Elevazione()
                Calcola_Invil_MNT_Posteriore()
                Calcola_Invil_MNT_Anteriore()
            End If
            CalcolaMMAX()
            CalcolaNMAX()
            CalcolaTMAX()
            ScalaMomenti = 0.3 * (X_Massimo_Muro - X_Minimo_Muro) / Momento_MAX
            ScalaNormali = 0.3 * (X_Massimo_Muro - X_Minimo_Muro) / Normale_MAX
            ScalaTagli = 0.3 * (X_Massimo_Muro - X_Minimo_Muro) / Taglio_MAX
            GBox_MNT.Enabled = True
            Chk_Mom.Enabled = True
            Chk_Norm.Enabled = True
            Chk_Tgl.Enabled = True
            CB_Invil.Enabled = True
            BT_MNT.Enabled = True
            ChB_MNT.Enabled = True
            Me.Cursor = Cursors.Default
        Else
            Calcola_MNT = 0
            interroga_MNT_Sez = False
            trovata_sez = False
            PictureBox1.Cursor = Cursors.Default
            Lbl_MNT.Visible = False
            GBox_MNT.Enabled = False
            CB_Invil.Enabled = False
            BT_MNT.Enabled = False
            ChB_MNT.Checked = False
            ChB_MNT.Enabled = False
            ' In wall mode the combination choice serves only the envelopes (Form1_Activated).
            GB_vedi_tutte_COMB.Visible = Modalita_Gstab Or Input_Gstab
        End If
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Ticked, the envelopes over the combinations are computed and drawn instead of the chosen
    ''' combination; BT_Dettagli then lists them too.
    ''' </summary>
    Private Sub CB_Invil_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Invil.CheckedChanged
        If CB_Invil.Checked = True Then
            Calcola_Invil_MNT_Elevazione()
            Calcola_Invil_MNT_Posteriore()
            Calcola_Invil_MNT_Anteriore()
        End If
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Starts the section query. Each repaint then looks for the section under the mouse
    ''' (Disegna_MNT), and PictureBox1_Click shows its report once one is found.
    ''' </summary>
    Private Sub BT_MNT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_MNT.Click
        interroga_MNT_Sez = True
        trovata_sez = False
        clik_zoom = 0
        PictureBox1.Cursor = Cursors.Cross
        Lbl_MNT.Text = "Cliccare su" & vbCrLf & "una sezione" & vbCrLf & "del muro"
        Lbl_MNT.Visible = True
    End Sub

    Private Sub BT_CA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_CA.Click
        ' A project or the options may have changed Units since the tables were filled.
        If Units <> Units_Materiali_CA Then Imposta_Materiali_CA()
        Dim F_CA As New Form_CA
        F_CA.Show()
    End Sub

    ''' <summary>
    ''' Draws the M, N or T diagram (the radio chosen) along stem, heel and toe, for the chosen
    ''' combination or, with CB_Invil, both envelope curves. The map is px = ox + X*kx, py = oy -
    ''' Y*ky. Each diagram starts on the member's axis: stem values run to the right (the back
    ''' face), heel values upward and toe values downward, so a positive moment lies on the side
    ''' that Form_CA reinforces for it. While the section query runs on the window, the section
    ''' nearest to the mouse (within 10 pixels) is drawn in red and noted for PictureBox1_Click:
    ''' trovata_sez, tipo_sezione_trovata (1 stem, 2 heel, 3 toe), nro_sezione_trovata, and the
    ''' mouse in pixels (x1_pxl, y1_pxl) and in drawing units (x1_geo, y1_geo).
    ''' </summary>
    Friend Sub Disegna_MNT(ByVal g As Graphics, ByVal ox As Single, ByVal kx As Single, ByVal oy As Single, ByVal ky As Single)
        Dim i, j, n_comb, n_curve As Integer
        Dim V_Elev(,), V_Post(,), V_Ant(,) As Single
        Dim V_Elev_Max(), V_Elev_Min(), V_Post_Max(), V_Post_Min(), V_Ant_Max(), V_Ant_Min() As Single
        Dim Scala, v, xa, ya As Single
        Dim Colore As Color
        Dim Post, Ant As Boolean

        If Calcola_MNT = 0 Then Exit Sub
        If Not MNT_Elevazione_Calcolati Then Exit Sub

        n_comb = Combinazione_Scelta()

        If Chk_Norm.Checked Then
            V_Elev = N_Sez : V_Post = NRM_Sez_Post : V_Ant = NRM_Sez_Ant
            V_Elev_Max = NRM_Elev_Max : V_Elev_Min = NRM_Elev_Min
            V_Post_Max = NRM_Post_Max : V_Post_Min = NRM_Post_Min
            V_Ant_Max = NRM_Ant_Max : V_Ant_Min = NRM_Ant_Min
            Scala = ScalaNormali : Colore = Color.Green
        ElseIf Chk_Tgl.Checked Then
            V_Elev = TGL_Sez : V_Post = TGL_Sez_Post : V_Ant = TGL_Sez_Ant
            V_Elev_Max = TGL_Elev_Max : V_Elev_Min = TGL_Elev_Min
            V_Post_Max = TGL_Post_Max : V_Post_Min = TGL_Post_Min
            V_Ant_Max = TGL_Ant_Max : V_Ant_Min = TGL_Ant_Min
            Scala = ScalaTagli : Colore = Color.Magenta
        Else
            V_Elev = MOM_Sez : V_Post = MOM_Sez_Post : V_Ant = MOM_Sez_Ant
            V_Elev_Max = MOM_Elev_Max : V_Elev_Min = MOM_Elev_Min
            V_Post_Max = MOM_Post_Max : V_Post_Min = MOM_Post_Min
            V_Ant_Max = MOM_Ant_Max : V_Ant_Min = MOM_Ant_Min
            Scala = ScalaMomenti : Colore = Color.Red
        End If

        Post = (Tipologia = 1 Or Tipologia = 3 Or Tipologia = 4 Or Tipologia = 6 Or Tipologia = 7 Or Tipologia = 9) And N_Sezioni_Post > 0
        Ant = (Tipologia = 1 Or Tipologia = 2 Or Tipologia = 4 Or Tipologia = 5 Or Tipologia = 7 Or Tipologia = 8) And N_Sezioni_Ant > 0

        ' One curve for a combination, two (maximum then minimum) for the envelope.
        n_curve = 1
        If CB_Invil.Checked Then n_curve = 2
        If n_curve = 1 And n_comb = 0 Then GoTo Interroga

        Dim Pennello As New SolidBrush(Color.FromArgb(60, Colore))
        Dim Penna As New Pen(Colore, 0)
        Dim Punti() As PointF
        For j = 1 To n_curve
            ' Each polygon runs out along the axis and back along the diagram.
            ReDim Punti(2 * N_Tot_Sezioni + 1)
            For i = 0 To N_Tot_Sezioni
                xa = (X1_Sez(i) + X2_Sez(i)) / 2
                v = V_Elev(i, n_comb)
                If n_curve = 2 Then v = If(j = 1, V_Elev_Max(i), V_Elev_Min(i))
                Punti(i) = New PointF(ox + xa * kx, oy - Y_Sez(i) * ky)
                Punti(2 * N_Tot_Sezioni + 1 - i) = New PointF(ox + (xa + v * Scala) * kx, oy - Y_Sez(i) * ky)
            Next
            g.FillPolygon(Pennello, Punti)
            g.DrawPolygon(Penna, Punti)
            If Post Then
                ReDim Punti(2 * N_Sezioni_Post + 1)
                For i = 0 To N_Sezioni_Post
                    ya = (Y1_Sez_Post(i) + Y2_Sez_Post(i)) / 2
                    v = V_Post(i, n_comb)
                    If n_curve = 2 Then v = If(j = 1, V_Post_Max(i), V_Post_Min(i))
                    Punti(i) = New PointF(ox + X_Sez_Post(i) * kx, oy - ya * ky)
                    Punti(2 * N_Sezioni_Post + 1 - i) = New PointF(ox + X_Sez_Post(i) * kx, oy - (ya + v * Scala) * ky)
                Next
                g.FillPolygon(Pennello, Punti)
                g.DrawPolygon(Penna, Punti)
            End If
            If Ant Then
                ReDim Punti(2 * N_Sezioni_Ant + 1)
                For i = 0 To N_Sezioni_Ant
                    ya = (Y1_Sez_Ant(i) + Y2_Sez_Ant(i)) / 2
                    v = V_Ant(i, n_comb)
                    If n_curve = 2 Then v = If(j = 1, V_Ant_Max(i), V_Ant_Min(i))
                    Punti(i) = New PointF(ox + X_Sez_Ant(i) * kx, oy - ya * ky)
                    Punti(2 * N_Sezioni_Ant + 1 - i) = New PointF(ox + X_Sez_Ant(i) * kx, oy - (ya - v * Scala) * ky)
                Next
                g.FillPolygon(Pennello, Punti)
                g.DrawPolygon(Penna, Punti)
            End If
            Penna.DashStyle = Drawing2D.DashStyle.Dash
        Next

Interroga:
        ' The query belongs to the window; the printed sheet (in millimetres) leaves it alone.
        If interroga_MNT_Sez = False Or g.PageUnit = GraphicsUnit.Millimeter Then Exit Sub
        Dim Punto As Point = PictureBox1.PointToClient(Cursor.Position)
        Dim d, d_min As Single
        x1_pxl = Punto.X
        y1_pxl = Punto.Y
        x1_geo = (Punto.X - ox) / kx
        y1_geo = (oy - Punto.Y) / ky
        trovata_sez = False
        d_min = 10 / kx
        For i = 0 To N_Tot_Sezioni
            d = Distanza_Da_Sezione(x1_geo, y1_geo, X1_Sez(i), Y_Sez(i), X2_Sez(i), Y_Sez(i))
            If d < d_min Then
                d_min = d : trovata_sez = True : tipo_sezione_trovata = 1 : nro_sezione_trovata = i
            End If
        Next
        If Post Then
            For i = 0 To N_Sezioni_Post
                d = Distanza_Da_Sezione(x1_geo, y1_geo, X_Sez_Post(i), Y1_Sez_Post(i), X_Sez_Post(i), Y2_Sez_Post(i))
                If d < d_min Then
                    d_min = d : trovata_sez = True : tipo_sezione_trovata = 2 : nro_sezione_trovata = i
                End If
            Next
        End If
        If Ant Then
            For i = 0 To N_Sezioni_Ant
                d = Distanza_Da_Sezione(x1_geo, y1_geo, X_Sez_Ant(i), Y1_Sez_Ant(i), X_Sez_Ant(i), Y2_Sez_Ant(i))
                If d < d_min Then
                    d_min = d : trovata_sez = True : tipo_sezione_trovata = 3 : nro_sezione_trovata = i
                End If
            Next
        End If
        If trovata_sez = False Then Exit Sub

        Dim Penna_Sez As New Pen(Color.Red, 3)
        i = nro_sezione_trovata
        Select Case tipo_sezione_trovata
            Case 1
                g.DrawLine(Penna_Sez, ox + X1_Sez(i) * kx, oy - Y_Sez(i) * ky, ox + X2_Sez(i) * kx, oy - Y_Sez(i) * ky)
            Case 2
                g.DrawLine(Penna_Sez, ox + X_Sez_Post(i) * kx, oy - Y1_Sez_Post(i) * ky, ox + X_Sez_Post(i) * kx, oy - Y2_Sez_Post(i) * ky)
            Case 3
                g.DrawLine(Penna_Sez, ox + X_Sez_Ant(i) * kx, oy - Y1_Sez_Ant(i) * ky, ox + X_Sez_Ant(i) * kx, oy - Y2_Sez_Ant(i) * ky)
        End Select
    End Sub

    ''' <summary>
    ''' Distance from point (x, y) to the segment (x1, y1)-(x2, y2), in drawing units.
    ''' </summary>
    Private Function Distanza_Da_Sezione(ByVal x As Single, ByVal y As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As Single
        Dim t, L2 As Single
        L2 = (x2 - x1) ^ 2 + (y2 - y1) ^ 2
        t = 0
        If L2 > 0 Then t = ((x - x1) * (x2 - x1) + (y - y1) * (y2 - y1)) / L2
        If t < 0 Then t = 0
        If t > 1 Then t = 1
        Return Math.Sqrt((x - x1 - t * (x2 - x1)) ^ 2 + (y - y1 - t * (y2 - y1)) ^ 2)
    End Function

End Class
