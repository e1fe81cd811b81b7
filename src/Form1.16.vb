' Scans the stored analysis results for their largest values and wires the form's run, reset,
' combination and view controls to the routines that solve, refill and redraw. Each Calcola_*
' method resets one shared maximum and walks a two-index result array over segments or sections
' and load combinations 1 to 7, adding 8 and 9 only when Normativa is "NTC18" and Spinte_ko is 0.
' The run buttons call MenuSolve_Click and then Ottimizza with PictureBox1's size. The reset and
' combination handlers branch on Modalita_Gstab to pick which fill routines run before
' Form1_Activated. The hover handlers reuse two labels as captions.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A new FormTitoli is created and shown modelessly on every click, so repeated clicks open
    ''' separate windows rather than bringing one back.
    ''' </summary>
    Private Sub MnuTitoli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTitoli.Click
        Dim FTTT As FormTitoli
        FTTT = New FormTitoli
        FTTT.Show()
    End Sub

    ''' <summary>
    ''' Runs the same handler as the solve menu item, passing this button's sender and args, then
    ''' calls Ottimizza with the drawing box's current width and height. BT_Run2 and BT_Run3 repeat
    ''' these two calls exactly, so any change here must be copied there.
    ''' </summary>
    Private Sub BT_Run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Run.Click
        MenuSolve_Click(sender, e)
        Ottimizza(PictureBox1.Width, PictureBox1.Height)
    End Sub

    ''' <summary>
    ''' The result starts at 0, so negative thrusts never raise it, and it stays 0 when every value
    ''' is zero or negative or when N_Segmenti is below 1. Example: if S_Stat_FT(3,2) is 12.5,
    ''' S_Sism_FT(5,1) is 18 and the rest are smaller, SpintaMAX ends at 18. These arrays are
    ''' indexed (combination, segment), with segments counted from 1.
    ''' </summary>
    Public Sub Calcola_Spinta_MAX()
        Dim C As Integer, N As Integer
        SpintaMAX = 0
        For C = 1 To N_Segmenti
            For N = 1 To 7
                If S_Stat_FT(N, C) > SpintaMAX Then SpintaMAX = S_Stat_FT(N, C)
                If S_Sism_FT(N, C) > SpintaMAX Then SpintaMAX = S_Sism_FT(N, C)
            Next N
            ' For combinations 8 and 9 only the RIB_ seismic array is read; the plain static and
            ' seismic arrays are scanned just for 1 to 7.
            If Normativa = "NTC18" And Spinte_ko = 0 Then
                For N = 8 To 9
                    If RIB_S_Sism_FT(N, C) > SpintaMAX Then SpintaMAX = RIB_S_Sism_FT(N, C)
                Next N
            End If
        Next C
    End Sub
    ''' <summary>
    ''' Same scan as the uphill case, but over the valley-side arrays and up to Nro_SegmA, so the
    ''' SV_ and RIB_SV_ arrays need at least Nro_SegmA columns.
    ''' </summary>
    Public Sub Calcola_Spinta_MAX_VALLE()
        Dim C As Integer, N As Integer
        SpintaMAX_VALLE = 0
        For C = 1 To Nro_SegmA
            For N = 1 To 7
                If SV_Stat_FT(N, C) > SpintaMAX_VALLE Then SpintaMAX_VALLE = SV_Stat_FT(N, C)
                If SV_Sism_FT(N, C) > SpintaMAX_VALLE Then SpintaMAX_VALLE = SV_Sism_FT(N, C)
            Next N
            If Normativa = "NTC18" And Spinte_ko = 0 Then
                For N = 8 To 9
                    If RIB_SV_Sism_FT(N, C) > SpintaMAX_VALLE Then SpintaMAX_VALLE = RIB_SV_Sism_FT(N, C)
                Next N
            End If
        Next C
    End Sub

    ''' <summary>
    ''' Each combination contributes four candidates: the static and seismic values of both ris1 and
    ''' ris2. The result is floored at 0, just as for the thrusts.
    ''' </summary>
    Public Sub Calcola_Pressione_MAX()
        Dim C As Integer, N As Integer
        PressioneMAX = 0
        For C = 1 To N_Segmenti
            For N = 1 To 7
                If Sigma_Stat_ris1(N, C) > PressioneMAX Then PressioneMAX = Sigma_Stat_ris1(N, C)
                If Sigma_Stat_ris2(N, C) > PressioneMAX Then PressioneMAX = Sigma_Stat_ris2(N, C)
                If Sigma_Sism_ris1(N, C) > PressioneMAX Then PressioneMAX = Sigma_Sism_ris1(N, C)
                If Sigma_Sism_ris2(N, C) > PressioneMAX Then PressioneMAX = Sigma_Sism_ris2(N, C)
            Next N
            If Normativa = "NTC18" And Spinte_ko = 0 Then
                For N = 8 To 9
                    If RIB_Sigma_Sism_ris1(N, C) > PressioneMAX Then PressioneMAX = RIB_Sigma_Sism_ris1(N, C)
                    If RIB_Sigma_Sism_ris2(N, C) > PressioneMAX Then PressioneMAX = RIB_Sigma_Sism_ris2(N, C)
                Next N
            End If
        Next C
    End Sub
    ''' <summary>
    ''' Valley-side version of the pressure scan, bounded by Nro_SegmA and using the SigmaV_ arrays.
    ''' </summary>
    Public Sub Calcola_Pressione_MAX_VALLE()
        Dim C As Integer, N As Integer
        PressioneMAX_VALLE = 0
        For C = 1 To Nro_SegmA
            For N = 1 To 7
                If SigmaV_Stat_ris1(N, C) > PressioneMAX_VALLE Then PressioneMAX_VALLE = SigmaV_Stat_ris1(N, C)
                If SigmaV_Stat_ris2(N, C) > PressioneMAX_VALLE Then PressioneMAX_VALLE = SigmaV_Stat_ris2(N, C)
                If SigmaV_Sism_ris1(N, C) > PressioneMAX_VALLE Then PressioneMAX_VALLE = SigmaV_Sism_ris1(N, C)
                If SigmaV_Sism_ris2(N, C) > PressioneMAX_VALLE Then PressioneMAX_VALLE = SigmaV_Sism_ris2(N, C)
            Next N
            If Normativa = "NTC18" And Spinte_ko = 0 Then
                For N = 8 To 9
                    If RIB_SigmaV_Sism_ris1(N, C) > PressioneMAX_VALLE Then PressioneMAX_VALLE = RIB_SigmaV_Sism_ris1(N, C)
                    If RIB_SigmaV_Sism_ris2(N, C) > PressioneMAX_VALLE Then PressioneMAX_VALLE = RIB_SigmaV_Sism_ris2(N, C)
                Next N
            End If
        Next C
    End Sub
    ''' <summary>
    ''' The maximum starts at 0.00001 rather than 0, so it is never zero, even when the method
    ''' leaves early or every moment is zero.
    ''' </summary>
    Public Sub CalcolaMMAX()
        Dim C As Integer, N As Integer
        Momento_MAX = 0.00001
        ' Either early exit leaves the 0.00001 value set just above, not the result of an earlier
        ' run.
        If Calcola_MNT = 0 Then Exit Sub
        If Not MNT_Elevazione_Calcolati Then Exit Sub
        Momento_MAX = 0.00001
        ' Section arrays are indexed (section, combination), the reverse of the thrust arrays, and
        ' sections start at index 0. Values are compared by magnitude, so moments of -25 and 20
        ' give 25.
        For C = 0 To N_Tot_Sezioni
            For N = 1 To 7
                If Math.Abs(MOM_Sez(C, N)) > Momento_MAX Then Momento_MAX = Math.Abs(MOM_Sez(C, N))
            Next N
            ' Combinations 8 and 9 are read from the same MOM_Sez array as 1 to 7. Only the bounds
            ' of the combination loop change.
            If Normativa = "NTC18" And Spinte_ko = 0 Then
                For N = 8 To 9
                    If Math.Abs(MOM_Sez(C, N)) > Momento_MAX Then Momento_MAX = Math.Abs(MOM_Sez(C, N))
                Next N
            End If
        Next C
        ' Types 1, 3, 4, 6, 7 and 9 also scan the back-wall sections. Together with the front-wall
        ' list below, types 1, 4 and 7 scan both walls, 3, 6 and 9 only the back, 2, 5 and 8 only
        ' the front, and any other value only the main sections.
        If Tipologia = 1 Or _
           Tipologia = 3 Or _
           Tipologia = 4 Or _
           Tipologia = 6 Or _
           Tipologia = 7 Or _
           Tipologia = 9 Then
            ' Without this guard a count of 0 would still visit section index 0, since the loop
            ' starts at 0, so the guard also keeps that index out.
            If N_Sezioni_Post > 0 Then
                For C = 0 To N_Sezioni_Post '---Sezioni Muro Posteriore  
                    For N = 1 To 7
                        If Math.Abs(MOM_Sez_Post(C, N)) > Momento_MAX Then Momento_MAX = Math.Abs(MOM_Sez_Post(C, N))
                    Next N
                    If Normativa = "NTC18" And Spinte_ko = 0 Then
                        For N = 8 To 9
                            If Math.Abs(MOM_Sez_Post(C, N)) > Momento_MAX Then Momento_MAX = Math.Abs(MOM_Sez_Post(C, N))
                        Next N
                    End If
                Next C
            End If
        End If
        ' Types 1, 2, 4, 5, 7 and 8 also scan the front-wall sections.
        If Tipologia = 1 Or _
           Tipologia = 2 Or _
           Tipologia = 4 Or _
           Tipologia = 5 Or _
           Tipologia = 7 Or _
           Tipologia = 8 Then
            ' Same zero-count guard as for the back wall; it keeps index 0 of MOM_Sez_Ant out when
            ' there are no front sections.
            If N_Sezioni_Ant > 0 Then
                For C = 0 To N_Sezioni_Ant '---Sezioni Muro Anteriore  
                    For N = 1 To 7
                        If Math.Abs(MOM_Sez_Ant(C, N)) > Momento_MAX Then Momento_MAX = Math.Abs(MOM_Sez_Ant(C, N))
                    Next N
                    If Normativa = "NTC18" And Spinte_ko = 0 Then
                        For N = 8 To 9
                            If Math.Abs(MOM_Sez_Ant(C, N)) > Momento_MAX Then Momento_MAX = Math.Abs(MOM_Sez_Ant(C, N))
                        Next N
                    End If
                Next C
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same flow as CalcolaMMAX, applied to the axial-force arrays N_Sez, NRM_Sez_Post and
    ''' NRM_Sez_Ant, with the same 0.00001 floor and early exits.
    ''' </summary>
    Public Sub CalcolaNMAX()
        Dim C As Integer, N As Integer
        Normale_MAX = 0.00001
        If Calcola_MNT = 0 Then Exit Sub
        If Not MNT_Elevazione_Calcolati Then Exit Sub
        Normale_MAX = 0.00001
        ' Each value is compared by its absolute value, so compression and tension of equal size
        ' count the same.
        For C = 0 To N_Tot_Sezioni
            For N = 1 To 7
                If Math.Abs(N_Sez(C, N)) > Normale_MAX Then Normale_MAX = Math.Abs(N_Sez(C, N))
            Next N
            If Normativa = "NTC18" And Spinte_ko = 0 Then
                For N = 8 To 9
                    If Math.Abs(N_Sez(C, N)) > Normale_MAX Then Normale_MAX = Math.Abs(N_Sez(C, N))
                Next N
            End If
        Next C
        ' Same type lists as for the moments decide whether the back and front wall arrays are
        ' included.
        If Tipologia = 1 Or _
           Tipologia = 3 Or _
           Tipologia = 4 Or _
           Tipologia = 6 Or _
           Tipologia = 7 Or _
           Tipologia = 9 Then
            If N_Sezioni_Post > 0 Then
                For C = 0 To N_Sezioni_Post '---Sezioni Muro Posteriore
                    For N = 1 To 7
                        If Math.Abs(NRM_Sez_Post(C, N)) > Normale_MAX Then Normale_MAX = Math.Abs(NRM_Sez_Post(C, N))
                    Next N
                    If Normativa = "NTC18" And Spinte_ko = 0 Then
                        For N = 8 To 9
                            If Math.Abs(NRM_Sez_Post(C, N)) > Normale_MAX Then Normale_MAX = Math.Abs(NRM_Sez_Post(C, N))
                        Next N
                    End If
                Next C
            End If
        End If
        If Tipologia = 1 Or _
           Tipologia = 2 Or _
           Tipologia = 4 Or _
           Tipologia = 5 Or _
           Tipologia = 7 Or _
           Tipologia = 8 Then
            If N_Sezioni_Ant > 0 Then
                For C = 0 To N_Sezioni_Ant '---Sezioni Muro Anteriore  
                    For N = 1 To 7
                        If Math.Abs(NRM_Sez_Ant(C, N)) > Normale_MAX Then Normale_MAX = Math.Abs(NRM_Sez_Ant(C, N))
                    Next N
                    If Normativa = "NTC18" And Spinte_ko = 0 Then
                        For N = 8 To 9
                            If Math.Abs(NRM_Sez_Ant(C, N)) > Normale_MAX Then Normale_MAX = Math.Abs(NRM_Sez_Ant(C, N))
                        Next N
                    End If
                Next C
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same flow again for shear, over TGL_Sez, TGL_Sez_Post and TGL_Sez_Ant. The floor of 0.00001
    ''' holds when Calcola_MNT is 0 or MNT_Elevazione_Calcolati is false.
    ''' </summary>
    Public Sub CalcolaTMAX()
        Dim C As Integer, N As Integer
        Taglio_MAX = 0.00001
        If Calcola_MNT = 0 Then Exit Sub
        If Not MNT_Elevazione_Calcolati Then Exit Sub
        Taglio_MAX = 0.00001
        For C = 0 To N_Tot_Sezioni
            For N = 1 To 7
                If Math.Abs(TGL_Sez(C, N)) > Taglio_MAX Then Taglio_MAX = Math.Abs(TGL_Sez(C, N))
            Next N
            If Normativa = "NTC18" And Spinte_ko = 0 Then
                For N = 8 To 9
                    If Math.Abs(TGL_Sez(C, N)) > Taglio_MAX Then Taglio_MAX = Math.Abs(TGL_Sez(C, N))
                Next N
            End If
        Next C
        ' The back-wall shear is scanned only for types 1, 3, 4, 6, 7 and 9.
        If Tipologia = 1 Or _
           Tipologia = 3 Or _
           Tipologia = 4 Or _
           Tipologia = 6 Or _
           Tipologia = 7 Or _
           Tipologia = 9 Then
            If N_Sezioni_Post > 0 Then
                For C = 0 To N_Sezioni_Post '---Sezioni Muro Posteriore  
                    For N = 1 To 7
                        If Math.Abs(TGL_Sez_Post(C, N)) > Taglio_MAX Then Taglio_MAX = Math.Abs(TGL_Sez_Post(C, N))
                    Next N
                    If Normativa = "NTC18" And Spinte_ko = 0 Then
                        For N = 8 To 9
                            If Math.Abs(TGL_Sez_Post(C, N)) > Taglio_MAX Then Taglio_MAX = Math.Abs(TGL_Sez_Post(C, N))
                        Next N
                    End If
                Next C
            End If
        End If
        ' The front-wall shear is scanned only for types 1, 2, 4, 5, 7 and 8.
        If Tipologia = 1 Or _
           Tipologia = 2 Or _
           Tipologia = 4 Or _
           Tipologia = 5 Or _
           Tipologia = 7 Or _
           Tipologia = 8 Then
            If N_Sezioni_Ant > 0 Then
                For C = 0 To N_Sezioni_Ant '---Sezioni Muro Anteriore  
                    For N = 1 To 7
                        If Math.Abs(TGL_Sez_Ant(C, N)) > Taglio_MAX Then Taglio_MAX = Math.Abs(TGL_Sez_Ant(C, N))
                    Next N
                    If Normativa = "NTC18" And Spinte_ko = 0 Then
                        For N = 8 To 9
                            If Math.Abs(TGL_Sez_Ant(C, N)) > Taglio_MAX Then Taglio_MAX = Math.Abs(TGL_Sez_Ant(C, N))
                        Next N
                    End If
                Next C
            End If
        End If
    End Sub

    ''' <summary>
    ''' Two separate Ifs test Modalita_Gstab rather than an If/Else. The second test re-reads the
    ''' flag after the first block's calls have run.
    ''' </summary>
    Private Sub BT_Azzera_Run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Azzera_Run.Click
        If Not Modalita_Gstab Then
            ' The computed flag is cleared before Form1_Activated runs, so that refresh and the
            ' two fill routines after it all run with the flag already cleared.
            Calcolato = 0
            Call Form1_Activated(sender, e)
            Call Riempie_Campi_Verifiche()
            Call Riempie_Dettaglio_Verifiche()
        End If
        If Modalita_Gstab Then
            ' In this mode the flag to clear is the boolean Calcolato_Gstab, and both view menu
            ' items are forced on, whatever their state was before.
            Calcolato_Gstab = False
            MenuVediCurve.Checked = True
            MenuVediMagliaCentri.Checked = True 'anche qui la griglia resta sempre visualizzata sullo schermo 
            Call Form1_Activated(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Lbl_BT_Info is one caption shared by all the run and reset buttons. Each MouseEnter sets its
    ''' text and each MouseLeave only hides it.
    ''' </summary>
    Private Sub BT_Run_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_Run.MouseEnter
        Lbl_BT_Info.Text = "Calcola"
        Lbl_BT_Info.Visible = True
    End Sub

    Private Sub BT_Run_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_Run.MouseLeave
        Lbl_BT_Info.Visible = False
    End Sub

    Private Sub BT_Azzera_Run_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_Azzera_Run.MouseEnter
        Lbl_BT_Info.Text = "Problema Base"
        Lbl_BT_Info.Visible = True
    End Sub

    Private Sub BT_Azzera_Run_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_Azzera_Run.MouseLeave
        Lbl_BT_Info.Visible = False
    End Sub

    '------------------------------------------------

    Private Sub Comb1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Comb1.Click
        ' All nine combination handlers are identical: the detail fill routine for the current
        ' mode runs first, and then Form1_Activated refreshes the form.
        If Not Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche()
            Call Form1_Activated(sender, e)
        End If
        If Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche_Gstab()
            Call Form1_Activated(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Comb1; a change to the refresh order must be made in all nine handlers.
    ''' </summary>
    Private Sub Comb2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Comb2.Click
        If Not Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche()
            Call Form1_Activated(sender, e)
        End If
        If Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche_Gstab()
            Call Form1_Activated(sender, e)
        End If
    End Sub
    Private Sub Comb3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Comb3.Click
        If Not Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche()
            Call Form1_Activated(sender, e)
        End If
        If Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche_Gstab()
            Call Form1_Activated(sender, e)
        End If
    End Sub
    Private Sub Comb4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Comb4.Click
        If Not Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche()
            Call Form1_Activated(sender, e)
        End If
        If Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche_Gstab()
            Call Form1_Activated(sender, e)
        End If
    End Sub
    Private Sub Comb5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Comb5.Click
        If Not Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche()
            Call Form1_Activated(sender, e)
        End If
        If Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche_Gstab()
            Call Form1_Activated(sender, e)
        End If
    End Sub
    Private Sub Comb6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Comb6.Click
        If Not Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche()
            Call Form1_Activated(sender, e)
        End If
        If Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche_Gstab()
            Call Form1_Activated(sender, e)
        End If
    End Sub
    Private Sub Comb7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Comb7.Click
        If Not Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche()
            Call Form1_Activated(sender, e)
        End If
        If Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche_Gstab()
            Call Form1_Activated(sender, e)
        End If
    End Sub
    Private Sub Comb8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Comb8.Click
        If Not Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche()
            Call Form1_Activated(sender, e)
        End If
        If Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche_Gstab()
            Call Form1_Activated(sender, e)
        End If
    End Sub
    Private Sub Comb9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Comb9.Click
        If Not Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche()
            Call Form1_Activated(sender, e)
        End If
        If Modalita_Gstab Then
            Call Riempie_Dettaglio_Verifiche_Gstab()
            Call Form1_Activated(sender, e)
        End If
    End Sub

    '--------------------------------------

    Private Sub ChB_MM_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_MM.MouseEnter
        Label_Chk_Info.Text = "Masse Muro"
        ' MousePosition is in screen coordinates, so the form's Left is subtracted and 3 pixels
        ' per character are taken off to shift the caption left. Example: mouse X 500, form Left
        ' 100 and the 10-character "Masse Muro" give Left = 500 - 100 - 30 = 370.
        Label_Chk_Info.Left = System.Windows.Forms.Control.MousePosition.X - Me.Left - Len(Label_Chk_Info.Text) * 3
        ' The caption sits 80 pixels above the pointer's screen Y, measured from the form's Top.
        Label_Chk_Info.Top = System.Windows.Forms.Control.MousePosition.Y - Me.Top - 80
        Label_Chk_Info.Visible = True
    End Sub
    Private Sub ChB_MM_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_MM.MouseLeave
        ' Hiding is all MouseLeave does; the text and position stay until the next MouseEnter
        ' overwrites them.
        Label_Chk_Info.Visible = False
    End Sub
    '
    Private Sub ChB_MT_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_MT.MouseEnter
        Label_Chk_Info.Text = "Masse Terreno"
        ' Same placement rule; the longer text moves the label further left, 13 characters giving
        ' a 39-pixel shift.
        Label_Chk_Info.Left = System.Windows.Forms.Control.MousePosition.X - Me.Left - Len(Label_Chk_Info.Text) * 3
        Label_Chk_Info.Top = System.Windows.Forms.Control.MousePosition.Y - Me.Top - 80
        Label_Chk_Info.Visible = True
    End Sub
    Private Sub ChB_MT_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_MT.MouseLeave
        Label_Chk_Info.Visible = False
    End Sub
    '
    Private Sub ChB_PG_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_PG.MouseEnter
        Label_Chk_Info.Text = "Parametri Geotecnici"
        Label_Chk_Info.Left = System.Windows.Forms.Control.MousePosition.X - Me.Left - Len(Label_Chk_Info.Text) * 3
        Label_Chk_Info.Top = System.Windows.Forms.Control.MousePosition.Y - Me.Top - 80
        Label_Chk_Info.Visible = True
    End Sub
    Private Sub ChB_PG_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_PG.MouseLeave
        Label_Chk_Info.Visible = False
    End Sub
    '
    Private Sub ChB_Ka_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Ka.MouseEnter
        Label_Chk_Info.Text = "Coeff. Spinta"
        Label_Chk_Info.Left = System.Windows.Forms.Control.MousePosition.X - Me.Left - Len(Label_Chk_Info.Text) * 3
        Label_Chk_Info.Top = System.Windows.Forms.Control.MousePosition.Y - Me.Top - 80
        Label_Chk_Info.Visible = True
    End Sub
    Private Sub ChB_Ka_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Ka.MouseLeave
        Label_Chk_Info.Visible = False
    End Sub
    '
    Private Sub ChB_Seff_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Seff.MouseEnter
        Label_Chk_Info.Text = "Tensioni Efficaci"
        Label_Chk_Info.Left = System.Windows.Forms.Control.MousePosition.X - Me.Left - Len(Label_Chk_Info.Text) * 3
        Label_Chk_Info.Top = System.Windows.Forms.Control.MousePosition.Y - Me.Top - 80
        Label_Chk_Info.Visible = True
    End Sub
    Private Sub ChB_Seff_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Seff.MouseLeave
        Label_Chk_Info.Visible = False
    End Sub
    '
    Private Sub ChB_FT_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_FT.MouseEnter
        Label_Chk_Info.Text = "Spinte Terreno"
        Label_Chk_Info.Left = System.Windows.Forms.Control.MousePosition.X - Me.Left - Len(Label_Chk_Info.Text) * 3
        Label_Chk_Info.Top = System.Windows.Forms.Control.MousePosition.Y - Me.Top - 80
        Label_Chk_Info.Visible = True
    End Sub
    Private Sub ChB_FT_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_FT.MouseLeave
        Label_Chk_Info.Visible = False
    End Sub
    '
    Private Sub ChB_Sw_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Sw.MouseEnter
        Label_Chk_Info.Text = "Pressioni Idrostatiche"
        Label_Chk_Info.Left = System.Windows.Forms.Control.MousePosition.X - Me.Left - Len(Label_Chk_Info.Text) * 3
        Label_Chk_Info.Top = System.Windows.Forms.Control.MousePosition.Y - Me.Top - 80
        Label_Chk_Info.Visible = True
    End Sub
    Private Sub ChB_Sw_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Sw.MouseLeave
        Label_Chk_Info.Visible = False
    End Sub
    '
    Private Sub ChB_Ris_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Ris.MouseEnter
        ' At 30 characters this is the longest caption, so the label starts 90 pixels left of the
        ' pointer.
        Label_Chk_Info.Text = "Risultante su Piano Fondazione"
        Label_Chk_Info.Left = System.Windows.Forms.Control.MousePosition.X - Me.Left - Len(Label_Chk_Info.Text) * 3
        Label_Chk_Info.Top = System.Windows.Forms.Control.MousePosition.Y - Me.Top - 80
        Label_Chk_Info.Visible = True
    End Sub
    Private Sub ChB_Ris_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Ris.MouseLeave
        Label_Chk_Info.Visible = False
    End Sub
    '
    Private Sub ChB_Ver_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Ver.MouseEnter
        Label_Chk_Info.Text = "Verifiche"
        Label_Chk_Info.Left = System.Windows.Forms.Control.MousePosition.X - Me.Left - Len(Label_Chk_Info.Text) * 3
        Label_Chk_Info.Top = System.Windows.Forms.Control.MousePosition.Y - Me.Top - 80
        Label_Chk_Info.Visible = True
    End Sub
    Private Sub ChB_Ver_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Ver.MouseLeave
        Label_Chk_Info.Visible = False
    End Sub
    '
    Private Sub BT_Run2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Run2.Click
        ' Same solve-then-Ottimizza sequence as BT_Run.
        MenuSolve_Click(sender, e)
        Ottimizza(PictureBox1.Width, PictureBox1.Height)
    End Sub
    Private Sub BT_Run2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_Run2.MouseEnter
        Lbl_BT_Info.Text = "Calcola"
        Lbl_BT_Info.Visible = True
    End Sub
    Private Sub BT_Run2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_Run2.MouseLeave
        Lbl_BT_Info.Visible = False
    End Sub
    '
    Private Sub BT_Run3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Run3.Click
        ' Same solve-then-Ottimizza sequence as BT_Run.
        MenuSolve_Click(sender, e)
        Ottimizza(PictureBox1.Width, PictureBox1.Height)
    End Sub
    Private Sub BT_Run3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_Run3.MouseEnter
        Lbl_BT_Info.Text = "Calcola"
        Lbl_BT_Info.Visible = True
    End Sub
    Private Sub BT_Run3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_Run3.MouseLeave
        Lbl_BT_Info.Visible = False
    End Sub
    '
    Private Sub BT_Sintesi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BT_Sintesi.Click
        ' The summary text is built in S and stored in Scritta_Dettagli before a new Form10 is
        ' created and shown. Each click opens another instance.
        Dim S As String = ""
        ' Two separate Ifs on Modalita_Gstab pick the plain or Gstab summary.
        If Not Modalita_Gstab Then S = S & Sintesi_VERIFICHE()
        If Modalita_Gstab Then S = S & Sintesi_VERIFICHE_GSTAB()
        Scritta_Dettagli = S
        Dim Virtual_Form10 As New Form10
        Virtual_Form10.Show()
    End Sub
    '
    Private Sub ChB_Tir_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Tir.MouseEnter
        Label_Chk_Info.Text = "Forze nei Tiranti"
        ' Same placement rule as the other check-box captions.
        Label_Chk_Info.Left = System.Windows.Forms.Control.MousePosition.X - Me.Left - Len(Label_Chk_Info.Text) * 3
        Label_Chk_Info.Top = System.Windows.Forms.Control.MousePosition.Y - Me.Top - 80
        Label_Chk_Info.Visible = True
    End Sub
    Private Sub ChB_Tir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Tir.MouseLeave
        Label_Chk_Info.Visible = False
    End Sub

    Private Sub MenuVediQuote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVediQuote.Click
        ' Any value other than 0 counts as on and is switched to 0, so Vedi_Quote always ends as 0
        ' or 1, matching the menu check mark.
        If Vedi_Quote = 0 Then
            MenuVediQuote.Checked = True
            Vedi_Quote = 1
        Else
            MenuVediQuote.Checked = False
            Vedi_Quote = 0
        End If
        ' DisegnaOK is set before Refresh, which invalidates PictureBox1 and repaints it
        ' immediately, so the paint sees the new Vedi_Quote value.
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub


End Class
