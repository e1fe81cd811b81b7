Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Brings the window in line with the globals. It runs on Activated, so it also runs when a
    ''' dialog hides, and the form calls it directly after a load, a solve, a combination click and
    ''' a mode switch. It only sets states and texts, then redraws once, because it also runs on
    ''' every keystroke in the mesh boxes. The result controls follow the calculated flag of the
    ''' current mode, so they are disabled again whenever a change clears it.
    ''' </summary>
    Public Sub Form1_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        ' Menu_GStab_Click refreshes before it sets Modalita_Gstab, with Input_Gstab already set,
        ' so an open input panel also counts as global-stability mode.
        Dim GStab As Boolean = Modalita_Gstab Or Input_Gstab
        Dim Risultati_Muro As Boolean = (Not GStab) And Calcolato = 1
        Dim Risultati_GStab As Boolean = GStab And Calcolato_Gstab
        Dim Risultati As Boolean = Risultati_Muro Or Risultati_GStab

        ' New and Open empty Comb_Description when they reread the settings, so the captions of
        ' the edition are set again here.
        Imposta_Combinazioni_di_Norma()

        ' Coordinate editing needs a geometry made with Input Geometria first.
        ToolBar2Coordinate.Enabled = Input_Geometria
        Label2.Enabled = Input_Geometria
        MenuCoordinate.Enabled = Input_Geometria

        BT_Dettagli.Enabled = Risultati
        BT_Sintesi.Enabled = Risultati
        MnuStampa.Enabled = Risultati
        MenuAnteprima.Enabled = Risultati
        MenuPlot.Enabled = Risultati
        ToolBar1Anteprima.Enabled = Risultati
        ToolBar1Stampa.Enabled = Risultati

        ' Wall results: drawing overlays, detail boxes, internal forces and reinforcement.
        Chk_Sp.Enabled = Risultati_Muro
        Chk_Sw.Enabled = Risultati_Muro
        Chk_Pr.Enabled = Risultati_Muro
        Chk_Pw.Enabled = Risultati_Muro
        Chk_R.Enabled = Risultati_Muro
        Chk_St.Enabled = Risultati_Muro
        ChB_MM.Enabled = Risultati_Muro
        ChB_MT.Enabled = Risultati_Muro
        ChB_PG.Enabled = Risultati_Muro
        ChB_Ka.Enabled = Risultati_Muro
        ChB_Seff.Enabled = Risultati_Muro
        ChB_FT.Enabled = Risultati_Muro
        ChB_Sw.Enabled = Risultati_Muro
        ChB_Ris.Enabled = Risultati_Muro
        ChB_Ver.Enabled = Risultati_Muro
        ' Anchor forces exist only when the wall has anchors.
        ChB_Tir.Enabled = Risultati_Muro And i_tiranti = 1
        CB_MNT.Enabled = Risultati_Muro
        ' A data change clears the internal forces, so MNT is unticked with them, as moving the
        ' foundation edges does (Form1.17.vb).
        If Not MNT_Elevazione_Calcolati Then CB_MNT.Checked = False
        ' The designer hides BT_CA; it is shown here and works once the wall is solved.
        BT_CA.Visible = True
        BT_CA.Enabled = Risultati_Muro

        ' Global-stability results: detail boxes and the slice views.
        ChB_Mg.Enabled = Risultati_GStab
        ChB_Con.Enabled = Risultati_GStab
        ChB_Fs.Enabled = Risultati_GStab
        MenuVediCurve.Visible = GStab
        MenuVediMagliaCentri.Visible = GStab
        MenuVediConci.Visible = GStab
        MenuVediConci.Enabled = Risultati_GStab
        MenuVediNriConci.Visible = GStab
        MenuVediNriConci.Enabled = Risultati_GStab

        ' The two detail panels share one place, so only the one of the current mode is shown.
        Caselle_Dettali_Locale.Visible = Not GStab
        Caselle_Dettali_GStab.Visible = GStab
        GroupBox2.Visible = GStab
        ' The choice of combinations drives the global-stability run, and in wall mode only the
        ' envelopes of the internal forces (CB_MNT, then CB_Invil).
        GB_vedi_tutte_COMB.Visible = GStab Or (Risultati_Muro And CB_MNT.Checked)
        ' One pair of radios serves both modes, so it shows the choice of the current one.
        Dim Tutte As Boolean = Vedi_TUTTE_Comb_MNT
        If GStab Then Tutte = Vedi_TUTTE_Comb_GSTAB
        If Tutte Then
            Vedi_Tutte_Combin.Checked = True
        Else
            Vedi_Solo_COMB_di_Norma.Checked = True
        End If

        ' With the current mode's results cleared, the grid and the detail row are emptied as
        ' their fill routines leave them when nothing is calculated.
        If Not Risultati Then
            If GStab Then
                Riempie_Campi_Verifiche_GStab()
                Riempie_Dettaglio_Verifiche_Gstab()
            Else
                Riempie_Campi_Verifiche()
                Riempie_Dettaglio_Verifiche()
            End If
        End If

        Scrive_Barra_Stato()

        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Input Geometria's OK. Form3's own handler runs first and closes the dialog once it has
    ''' made the geometry; the view is then fitted to the new wall as File › Apri fits it. A
    ''' geometry that Form3 refuses leaves the dialog open and the zoom as it is.
    ''' </summary>
    Private Sub Form3_OK_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim Dialogo As Form = DirectCast(sender, Control).FindForm()
        If Dialogo IsNot Nothing AndAlso Dialogo.Visible Then Exit Sub
        Calcola_Limiti()
        Ottimizza(PictureBox1.Width, PictureBox1.Height)
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' The part of Form1_Load that follows Normativa and Spinte_ko: the menu ticks, the
    ''' combination captions and which of Comb8 and Comb9 are shown. It leaves Approccio_Calcolo
    ''' and Incr_Coeff_Betam alone, since the dialogs and the project file set them; the NTC menus
    ''' set them when the edition changes.
    ''' </summary>
    Private Sub Imposta_Combinazioni_di_Norma()
        Dim i As Integer

        Menu_NTC08.Checked = (Normativa = "NTC08")
        Menu_NTC18.Checked = (Normativa = "NTC18")

        ' Slots and labels follow Form1_Load: NTC08 shows seven combinations, with labels 8, 9
        ' and 10 in slots 1, 4 and 5 under approach 2; NTC18 takes 8, 11, 9, 10 in slots 1, 3,
        ' 4, 5 and 12, 13 in slots 8 and 9.
        If (Normativa = "NTC08") Then
            For i = 1 To 7
                Comb_Description(i) = NC_Descrizioni(i)
            Next i
            If (Approccio_Calcolo = 2) Then
                Comb_Description(1) = NC_Descrizioni(8)
                Comb_Description(4) = NC_Descrizioni(9)
                Comb_Description(5) = NC_Descrizioni(10)
            End If
            Comb8.Visible = False
            SCIV_8.Visible = False
            RIB_8.Visible = False
            CAP_8.Visible = False
            Comb9.Visible = False
            SCIV_9.Visible = False
            RIB_9.Visible = False
            CAP_9.Visible = False
        End If

        If (Normativa = "NTC18") Then
            For i = 1 To 7
                Comb_Description(i) = NC_Descrizioni(i)
            Next i
            Comb_Description(1) = NC_Descrizioni(8)
            Comb_Description(3) = NC_Descrizioni(11)
            Comb_Description(4) = NC_Descrizioni(9)
            Comb_Description(5) = NC_Descrizioni(10)
            Comb_Description(8) = NC_Descrizioni(12)
            Comb_Description(9) = NC_Descrizioni(13)

            ' Combinations 8 and 9 exist only with active thrust (Spinte_ko = 0), and global
            ' stability, which runs combinations 1 to 7 only, has no results for them.
            Dim Righe_8_9 As Boolean = (Spinte_ko = 0) And Not (Modalita_Gstab Or Input_Gstab)
            Comb8.Visible = Righe_8_9
            SCIV_8.Visible = Righe_8_9
            RIB_8.Visible = Righe_8_9
            CAP_8.Visible = Righe_8_9
            Comb9.Visible = Righe_8_9
            SCIV_9.Visible = Righe_8_9
            RIB_9.Visible = Righe_8_9
            CAP_9.Visible = Righe_8_9
            If Not Righe_8_9 And (Comb8.Checked Or Comb9.Checked) Then Comb1.Checked = True
        End If

        Comb1.Text = Comb_Description(1)
        Comb2.Text = Comb_Description(2)
        Comb3.Text = Comb_Description(3)
        Comb4.Text = Comb_Description(4)
        Comb5.Text = Comb_Description(5)
        Comb6.Text = Comb_Description(6)
        Comb7.Text = Comb_Description(7)
        Comb8.Text = Comb_Description(8)
        Comb9.Text = Comb_Description(9)

        If (Spinte_ko = 0) Then
            Label23.Text = "ka"
        End If
        If (Spinte_ko = 1) Then
            Label23.Text = "ko"
        End If
    End Sub

    ''' <summary>
    ''' Switches to NTC08: its partial coefficients are loaded and earlier results no longer
    ''' apply. The first combination is selected again, as after a load, since Comb8 and Comb9
    ''' are hidden under NTC08.
    ''' </summary>
    Private Sub Menu_NTC08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_NTC08.Click
        Normativa = "NTC08"
        Imposta_Coeff_Parziali_di_Norma()
        Cambia_Normativa(sender, e)
    End Sub

    ''' <summary>
    ''' Switches to NTC18. As in Form1_Load, NTC18 forces approach 2 and its own Betam increment.
    ''' </summary>
    Private Sub Menu_NTC18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_NTC18.Click
        Normativa = "NTC18"
        Imposta_Coeff_Parziali_di_Norma()
        Approccio_Calcolo = 2
        Incr_Coeff_Betam = Incr_Coeff_Betam_NTC18
        Cambia_Normativa(sender, e)
    End Sub

    ''' <summary>
    ''' Common end of the two NTC menus: results cleared as Form9 does on confirm, then the refresh
    ''' empties the grid of the current mode and shows the new captions and status bar.
    ''' </summary>
    Private Sub Cambia_Normativa(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The seismic factors of the new edition, as Form1_Load takes them.
        Form_Sisma.Estrai_Beta()
        Calcolato = 0
        Primo_Calcolo = 0
        Calcolato_Gstab = False
        Primo_Calcolo_Gstab = False
        CB_MNT.Checked = False
        Comb1.Checked = True
        Call Form1_Activated(sender, e)
    End Sub

    Private Sub Label47_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label47.Click
        Menu_GStab_Click(eventSender, eventArgs)
    End Sub

    Private Sub MenuVediLegendaStrati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVediLegendaStrati.Click
        If Vedi_Legenda_Strati = False Then
            MenuVediLegendaStrati.Checked = True
            Vedi_Legenda_Strati = True
        Else
            MenuVediLegendaStrati.Checked = False
            Vedi_Legenda_Strati = False
        End If
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub

    Private Sub MenuVediMagliaCentri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuVediMagliaCentri.Click
        If Not MenuVediMagliaCentri.Checked Then
            MenuVediMagliaCentri.Checked = True
        Else
            MenuVediMagliaCentri.Checked = False
        End If
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' The method radios choose which method's surface the details, the results text and the
    ''' sheet report. Exactly one of the three flags is True.
    ''' </summary>
    Private Sub RB_Fellenius_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Fellenius.Click
        Vedi_Fellenius = True
        Vedi_Bishop = False
        Vedi_Janbu = False
        Call Form1_Activated(sender, e)
    End Sub

    Private Sub RB_Bishop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Bishop.Click
        Vedi_Fellenius = False
        Vedi_Bishop = True
        Vedi_Janbu = False
        Call Form1_Activated(sender, e)
    End Sub

    Private Sub RB_Janbu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Janbu.Click
        Vedi_Fellenius = False
        Vedi_Bishop = False
        Vedi_Janbu = True
        Call Form1_Activated(sender, e)
    End Sub

    ''' <summary>
    ''' The mesh origin and base point boxes take effect as they are typed, like the mesh count
    ''' boxes. MouseMove also writes them while a point is picked, so these handlers do not call
    ''' Ottimizza and the zoom stays where it is.
    ''' </summary>
    Private Sub TB_Mx_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Mx.TextChanged
        Origine_Maglia.X = Val(TB_Mx.Text)
        Primo_Calcolo_Gstab = False
        Calcolato_Gstab = False
        Form1_Activated(sender, e)
    End Sub

    Private Sub TB_My_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_My.TextChanged
        Origine_Maglia.Y = Val(TB_My.Text)
        Primo_Calcolo_Gstab = False
        Calcolato_Gstab = False
        Form1_Activated(sender, e)
    End Sub

    Private Sub TB_PB1_x_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_PB1_x.TextChanged
        Punto_Base_1.X = Val(TB_PB1_x.Text)
        Primo_Calcolo_Gstab = False
        Calcolato_Gstab = False
        Form1_Activated(sender, e)
    End Sub

    Private Sub TB_PB1_y_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_PB1_y.TextChanged
        Punto_Base_1.Y = Val(TB_PB1_y.Text)
        Primo_Calcolo_Gstab = False
        Calcolato_Gstab = False
        Form1_Activated(sender, e)
    End Sub

    Private Sub TB_PB2_x_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_PB2_x.TextChanged
        Punto_Base_2.X = Val(TB_PB2_x.Text)
        Primo_Calcolo_Gstab = False
        Calcolato_Gstab = False
        Form1_Activated(sender, e)
    End Sub

    Private Sub TB_PB2_y_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_PB2_y.TextChanged
        Punto_Base_2.Y = Val(TB_PB2_y.Text)
        Primo_Calcolo_Gstab = False
        Calcolato_Gstab = False
        Form1_Activated(sender, e)
    End Sub

    ''' <summary>
    ''' "Vedi TUTTE le Comb." against "Vedi SOLO Comb. di Norma". In global-stability mode it
    ''' chooses the combinations the run checks, so the run must be repeated. In wall mode it
    ''' chooses the combinations of the envelopes, which are rebuilt at once when shown. The
    ''' mode is told as in Form1_Activated, and a change that only shows the mode's own
    ''' choice again, as the refresh does after a mode switch, leaves the results alone.
    ''' </summary>
    Private Sub Vedi_Tutte_Combin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vedi_Tutte_Combin.CheckedChanged
        If Modalita_Gstab Or Input_Gstab Then
            If Vedi_TUTTE_Comb_GSTAB = Vedi_Tutte_Combin.Checked Then Exit Sub
            Vedi_TUTTE_Comb_GSTAB = Vedi_Tutte_Combin.Checked
            Calcolato_Gstab = False
        Else
            If Vedi_TUTTE_Comb_MNT = Vedi_Tutte_Combin.Checked Then Exit Sub
            Vedi_TUTTE_Comb_MNT = Vedi_Tutte_Combin.Checked
            If CB_Invil.Checked Then
                Calcola_Invil_MNT_Elevazione()
                Calcola_Invil_MNT_Posteriore()
                Calcola_Invil_MNT_Anteriore()
            End If
        End If
        Form1_Activated(sender, e)
    End Sub

End Class
