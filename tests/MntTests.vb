Imports System.Drawing
Imports System.Reflection

''' <summary>
''' Internal forces on the main window (the MNT and Invil boxes, the M/N/T diagrams, the "? Sez"
''' section query) and the C.A. button, on a wall opened and solved as the menus do it.
''' </summary>
Public Class MntTests

    ''' <summary>
    ''' Opens the sample wall as File > Apri does and solves it through the Calcola menu, then
    ''' ticks MNT with the moment radio chosen and the first combination.
    ''' </summary>
    Private Shared Function Apri_Calcola_MNT() As Form1
        Dim f = Principale()
        Esegui(Sub()
                   f.CB_MNT.Checked = False
                   f.CB_Invil.Checked = False
               End Sub)
        Apri_E_Calcola()
        Esegui(Sub()
                   ' The user's Yes to the no-seismic-action prompt, so later solves ask nothing.
                   Calcola_Comunque_No_Sisma = True
                   f.Comb1.Checked = True
                   f.Chk_Mom.Checked = True
                   f.CB_MNT.Checked = True
               End Sub)
        Return f
    End Function

    ''' <summary>The diagrams drawn with the picture box's map, as Paint draws them, on white.</summary>
    Private Shared Function Disegno(f As Form1) As Bitmap
        Dim b As New Bitmap(f.PictureBox1.Width, f.PictureBox1.Height)
        Using g = Graphics.FromImage(b)
            g.Clear(Color.White)
            If f.CB_MNT.Checked Then f.Disegna_MNT(g, -XminZoom * scX, scX, f.PictureBox1.Height + YminZoom * scY, scY)
        End Using
        Return b
    End Function

    Private Shared Function Pixel_Diversi(a As Bitmap, b As Bitmap) As Integer
        Dim n = 0
        For i As Integer = 0 To a.Width - 1 Step 2
            For j As Integer = 0 To a.Height - 1 Step 2
                If a.GetPixel(i, j) <> b.GetPixel(i, j) Then n += 1
            Next
        Next
        Return n
    End Function

    <Fact>
    Public Sub MNT_calcola_le_sollecitazioni_e_disegna_M_N_T()
        Dim f = Apri_Calcola_MNT()
        Esegui(Sub()
                   Assert.Equal(1, Calcolato)
                   Assert.True(MNT_Elevazione_Calcolati)
                   Assert.Equal(1, Calcola_MNT)
                   Assert.True(N_Tot_Sezioni > 0 And N_Sezioni_Post > 0 And N_Sezioni_Ant > 0)
                   Assert.True(f.GBox_MNT.Enabled And f.CB_Invil.Enabled And f.BT_MNT.Enabled And f.ChB_MNT.Enabled)
                   ' The largest moment is drawn 30% of the wall's width long.
                   Assert.True(Momento_MAX > 0.001)
                   Assert.Equal(0.3 * (X_Massimo_Muro - X_Minimo_Muro), ScalaMomenti * Momento_MAX, 3)
                   Dim M = Disegno(f)
                   f.Chk_Norm.Checked = True
                   Dim N = Disegno(f)
                   f.Chk_Tgl.Checked = True
                   Dim T = Disegno(f)
                   f.CB_MNT.Checked = False
                   Assert.Equal(0, Calcola_MNT)
                   Assert.False(f.BT_MNT.Enabled Or f.CB_Invil.Enabled Or f.GBox_MNT.Enabled)
                   Dim Nessuno = Disegno(f)
                   Assert.True(Pixel_Diversi(M, Nessuno) > 100)
                   Assert.True(Pixel_Diversi(M, N) > 100)
                   Assert.True(Pixel_Diversi(N, T) > 100)
                   f.Chk_Mom.Checked = True
               End Sub)
    End Sub

    <Fact>
    Public Sub Ok_di_un_dialogo_toglie_MNT_e_il_nuovo_calcolo_da_le_nuove_forze()
        Dim f = Apri_Calcola_MNT()
        Dim prima As Single
        Esegui(Sub()
                   prima = MOM_Sez(0, 1)
                   f.MnuTerreno.PerformClick()
                   Application.DoEvents()
                   Dim d = Application.OpenForms.OfType(Of Form4)().Last()
                   ' The first back layer's friction angle from 30 to 25 degrees.
                   DirectCast(d.DataGridM.DataSource, Data.DataView).Table.Rows(0)(3) = "25"
                   d.Button_OK.PerformClick()
                   ' The refresh that the main window's activation runs.
                   f.Form1_Activated(f, EventArgs.Empty)
                   Assert.False(f.CB_MNT.Checked)
                   Assert.False(f.BT_MNT.Enabled)
                   Assert.False(f.GB_vedi_tutte_COMB.Visible)
                   f.MenuSolve.PerformClick()
                   f.CB_MNT.Checked = True
                   ' The stem base moment is the new data's (-18.74 kNm before, -9.99 after).
                   Assert.NotEqual(prima, MOM_Sez(0, 1), 1)
                   Assert.True(f.GB_vedi_tutte_COMB.Visible)
               End Sub)
    End Sub

    ''' <summary>
    ''' With ko and passive resistance counted, the front soil (0.8 m, dry, on the 0.6 m toe) pushes
    ''' on the toe's end section.
    ''' </summary>
    <Fact>
    Public Sub Passiva_a_riposo_entra_nella_sezione_della_punta()
        Dim f = Principale()
        Dim righe = Progetto.ToArray()
        righe(5) = " 3             1             2 "
        righe(72) = "-50.00"
        righe(80) = "True"
        Apri_E_Calcola(righe)
        Esegui(Sub()
                   Calcola_Comunque_No_Sisma = True
                   f.CB_MNT.Checked = True
                   Assert.True(NRM_Sez_Ant(0, 1) > 0)
                   f.CB_MNT.Checked = False
               End Sub)
    End Sub

    <Fact>
    Public Sub Invil_calcola_gli_inviluppi_delle_combinazioni()
        Dim f = Apri_Calcola_MNT()
        Esegui(Sub()
                   Dim Combinazione = Disegno(f)
                   f.CB_Invil.Checked = True
                   Assert.True(Pixel_Diversi(Combinazione, Disegno(f)) > 100)
                   For i = 0 To N_Tot_Sezioni
                       For Each nc In {1, 4, 5}
                           Assert.InRange(MOM_Sez(i, nc), MOM_Elev_Min(i), MOM_Elev_Max(i))
                           Assert.InRange(TGL_Sez(i, nc), TGL_Elev_Min(i), TGL_Elev_Max(i))
                       Next
                   Next
                   For i = 0 To N_Sezioni_Post
                       Assert.InRange(MOM_Sez_Post(i, 4), MOM_Post_Min(i), MOM_Post_Max(i))
                   Next
                   For i = 0 To N_Sezioni_Ant
                       Assert.InRange(MOM_Sez_Ant(i, 5), MOM_Ant_Min(i), MOM_Ant_Max(i))
                   Next
                   f.CB_Invil.Checked = False
                   f.CB_MNT.Checked = False
               End Sub)
    End Sub

    <Fact>
    Public Sub Sez_trova_la_sezione_sotto_il_mouse_e_il_clic_ne_mostra_il_dettaglio()
        Dim f = Apri_Calcola_MNT()
        Esegui(Sub()
                   For Each d In Aperte(Of Form10)()
                       d.Close()
                   Next
                   f.BT_MNT.PerformClick()
                   Assert.True(interroga_MNT_Sez)
                   Assert.True(f.Lbl_MNT.Visible)
                   ' The mouse on the middle of the stem section halfway up.
                   Dim k = N_Tot_Sezioni \ 2
                   Dim px = ((X1_Sez(k) + X2_Sez(k)) / 2 - XminZoom) * scX
                   Dim py = f.PictureBox1.Height - (Y_Sez(k) - YminZoom) * scY
                   Cursor.Position = f.PictureBox1.PointToScreen(New Point(CInt(px), CInt(py)))
                   f.PictureBox1.Refresh()
                   Assert.True(trovata_sez)
                   Assert.Equal(1, tipo_sezione_trovata)
                   Assert.Equal(k, nro_sezione_trovata)
                   Assert.Equal(Y_Sez(k), y1_geo, 1)
                   ' The click shows the section's report and ends the query.
                   GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PictureBox1, {EventArgs.Empty})
                   Assert.False(interroga_MNT_Sez)
                   Assert.False(f.Lbl_MNT.Visible)
                   Assert.Contains("Sezione ELEVAZIONE MURO", Scritta_Dettagli)
                   Assert.Single(Aperte(Of Form10)())
                   Aperte(Of Form10)()(0).Close()

                   ' On the heel the nearest section is a heel section.
                   f.BT_MNT.PerformClick()
                   k = N_Sezioni_Post \ 2
                   px = (X_Sez_Post(k) - XminZoom) * scX
                   py = f.PictureBox1.Height - ((Y1_Sez_Post(k) + Y2_Sez_Post(k)) / 2 - YminZoom) * scY
                   Cursor.Position = f.PictureBox1.PointToScreen(New Point(CInt(px), CInt(py)))
                   f.PictureBox1.Refresh()
                   Assert.True(trovata_sez)
                   Assert.Equal(2, tipo_sezione_trovata)
                   f.CB_MNT.Checked = False
                   Assert.False(interroga_MNT_Sez)
               End Sub)
    End Sub

    <Fact>
    Public Sub CA_apre_Form_CA_con_armature_e_resistenze_nelle_unita_del_progetto()
        Dim f = Apri_Calcola_MNT()
        Esegui(Sub()
                   f.BT_CA.PerformClick()
                   Dim ca = Aperte(Of Form_CA)().Last()
                   Assert.Contains("391.30 MPa", ca.LBL_fyd_acciaio.Text)
                   Assert.True(As_PRG_Elev_Post(0) > 0 And Not Single.IsInfinity(As_PRG_Elev_Post(0)))
                   ca.Close()
               End Sub)
        ' The same wall saved in t: the strengths are in kg/cm2, as Form_CA's labels say.
        Dim righe = Progetto.ToArray()
        righe(5) = " 1             0             2 "
        Apri_E_Calcola(righe)
        Esegui(Sub()
                   f.BT_CA.PerformClick()
                   Dim ca = Aperte(Of Form_CA)().Last()
                   Assert.Contains("3913.04 kg/cm2", ca.LBL_fyd_acciaio.Text)
                   ca.Close()
                   f.CB_MNT.Checked = False
               End Sub)
    End Sub

End Class
