Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions

''' <summary>
''' The wall checks solved from BT_Run and shown in the results grid, the details and summary of
''' a combination, global stability from its panel, and the user manual from the ? menu.
''' </summary>
Public Class CalcoloTests

    ''' <summary>A click on a control that has no PerformClick (a label, the drawing).</summary>
    Private Shared Sub Clic(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Function Cifre(v As Single, formato As String) As String
        Return Format(v, formato).Replace(",", ".")
    End Function

    <Fact>
    Public Sub BT_Run_riempie_la_griglia_e_ogni_combinazione_ne_mostra_la_riga()
        Dim f = Apri_E_Calcola()
        Esegui(Sub()
                   Dim prima = f.SCIV_1.Text
                   Sovra = Sovra + 20
                   Calcolato = 0
                   f.BT_Run.PerformClick()
                   Assert.Equal(1, Calcolato)
                   Assert.NotEqual(prima, f.SCIV_1.Text)

                   ' NTC18 with ka: no sliding or bearing check in 3, 8, 9, no overturning in 4, 5.
                   Dim combs = {f.Comb1, f.Comb2, f.Comb3, f.Comb4, f.Comb5, f.Comb6, f.Comb7, f.Comb8, f.Comb9}
                   Dim sciv = {f.SCIV_1, f.SCIV_2, f.SCIV_3, f.SCIV_4, f.SCIV_5, f.SCIV_6, f.SCIV_7, f.SCIV_8, f.SCIV_9}
                   Dim rib = {f.RIB_1, f.RIB_2, f.RIB_3, f.RIB_4, f.RIB_5, f.RIB_6, f.RIB_7, f.RIB_8, f.RIB_9}
                   Dim cap = {f.CAP_1, f.CAP_2, f.CAP_3, f.CAP_4, f.CAP_5, f.CAP_6, f.CAP_7, f.CAP_8, f.CAP_9}
                   For n = 1 To 9
                       Assert.Equal(If(n = 3 Or n >= 8, "-", Cifre(Fatt_sic_Sciv(n), "0.00")), sciv(n - 1).Text)
                       Assert.Equal(If(n = 4 Or n = 5, "-", Cifre(Fatt_sic_Rib(n), "0.00")), rib(n - 1).Text)
                       Assert.Equal(If(n = 3 Or n >= 8, "-", Cifre(Fatt_sic_Cap(n), "0.00")), cap(n - 1).Text)

                       ' The detail boxes under the grid follow the chosen row.
                       combs(n - 1).PerformClick()
                       Assert.Equal(sciv(n - 1).Text, f.FS_Sciv.Text)
                       Assert.Equal(rib(n - 1).Text, f.FS_Rib.Text)
                       Assert.Equal(cap(n - 1).Text, f.FS_Cap.Text)
                   Next

                   ' The column headings are drawn: under Mono a label's text shows only when the
                   ' label is taller than its font.
                   For Each intestazione In {f.Label18, f.Label19, f.Label_Cap1, f.Label25, f.Label26, f.Label_Cap4}
                       Dim bmp As New Bitmap(intestazione.Width, intestazione.Height)
                       intestazione.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
                       Dim scuri = 0
                       For i = 0 To bmp.Width - 1
                           For j = 0 To bmp.Height - 1
                               If bmp.GetPixel(i, j).GetBrightness() < 0.3 Then scuri += 1
                           Next
                       Next
                       Assert.True(scuri > 10, intestazione.Name & " non disegnata")
                   Next
                   Sovra = Sovra - 20
               End Sub)
    End Sub

    ''' <summary>
    ''' Front soil at its limits: passive resistance counted with a share f_Rp of 0, and a second
    ''' front layer left 0 thick. Both solve to finite factors in every combination.
    ''' </summary>
    <Fact>
    Public Sub Terreno_anteriore_al_limite_da_fattori_finiti()
        Dim passiva = Progetto.ToList()
        passiva(80) = "True"
        passiva(81) = "0.000"
        Dim strato_nullo = Progetto.ToList()
        strato_nullo(77) = " 2 "
        strato_nullo.Insert(79, "     0.00     18.00     0.00     30.00     0.00")
        For Each righe In {passiva, strato_nullo}
            Apri_E_Calcola(righe.ToArray())
            Esegui(Sub()
                       Assert.Equal(1, Calcolato)
                       For n = 1 To 9
                           Assert.False(Single.IsNaN(Fatt_sic_Sciv(n)) Or Single.IsNaN(Fatt_sic_Rib(n)) Or Single.IsNaN(Fatt_sic_Cap(n)), "combinazione " & n)
                       Next
                   End Sub)
        Next
    End Sub

    <Fact>
    Public Sub Dettagli_di_ogni_casella_e_sintesi_della_combinazione()
        Dim f = Apri_E_Calcola()
        Esegui(Sub()
                   f.Comb4.PerformClick()
                   Dim caselle = {f.ChB_MM, f.ChB_MT, f.ChB_PG, f.ChB_Ka, f.ChB_Seff, f.ChB_FT, f.ChB_Sw, f.ChB_Ris, f.ChB_Ver, f.ChB_MNT}
                   Dim titoli = {"MASSE STRUTTURALI", "MASSE DI TERRENO GRAVANTI SULL'OPERA", "PARAMETRI GEOTECNICI DI CALCOLO",
                                 "COEFFICIENTI DI SPINTA ATTIVA LUNGO", "TENSIONI ATTIVE EFFICACI LUNGO", "SPINTE ATTIVE EFFICACI DI CALCOLO",
                                 "PRESSIONI IDROSTATICHE DI CALCOLO", "RISULTANTE SUL PIANO DI FONDAZIONE", "V E R I F I C H E",
                                 "CARATTERISTICHE DI SOLLECITAZIONE LUNGO L'ELEVAZIONE"}
                   ' The internal-forces box is enabled once they are computed.
                   f.CB_MNT.Checked = False
                   f.CB_MNT.Checked = True
                   For k = 0 To caselle.Length - 1
                       For Each c In caselle
                           c.Checked = (c Is caselle(k))
                       Next
                       f.BT_Dettagli.PerformClick()
                       For t = 0 To titoli.Length - 1
                           Assert.Equal(t = k, Scritta_Dettagli.Contains(titoli(t)))
                       Next
                   Next

                   ' The checks of the combination carry the figures of the detail boxes.
                   For Each c In caselle
                       c.Checked = (c Is f.ChB_Ver)
                   Next
                   f.BT_Dettagli.PerformClick()
                   Assert.Contains("COMBINAZIONE DI CARICO N. 4: " & Comb_Description(4), Scritta_Dettagli)
                   Assert.Matches("Hrd/Hed +" & Regex.Escape(f.FS_Sciv.Text) & " ---> ok!", Scritta_Dettagli)
                   Assert.Matches("Nrd/Ned +" & Regex.Escape(f.FS_Cap.Text) & " ---> ok!", Scritta_Dettagli)
                   Assert.Contains("la verifica a ribaltamento non é significativa", Scritta_Dettagli)

                   ' The summary lists the combinations of the standard with the grid's factors.
                   f.BT_Sintesi.PerformClick()
                   Dim sintesi = Scritta_Dettagli
                   Dim scorrimento = sintesi.Substring(0, sintesi.IndexOf("RIBALTAMENTO"))
                   Assert.Matches("(?m)^ 1 .* " & Regex.Escape(f.SCIV_1.Text) & " +ok\r?$", scorrimento)
                   Assert.Matches("(?m)^ 4 .* " & Regex.Escape(f.SCIV_4.Text) & " +ok\r?$", scorrimento)
                   Assert.Matches("(?m)^ 8 .*-- +-- +-- +--\r?$", scorrimento)
                   Assert.DoesNotMatch("(?m)^ 2 ", scorrimento)
                   For Each d In Aperte(Of Form10)()
                       d.Close()
                   Next
                   f.CB_MNT.Checked = False
               End Sub)
    End Sub

    <Fact>
    Public Sub Stabilita_globale_dal_pannello_col_punto_base_scelto_e_i_tre_metodi()
        Dim f = Apri_E_Calcola()
        Esegui(Sub()
                   f.Comb2.PerformClick()
                   Clic(f.Label47)
                   Assert.True(Modalita_Gstab And Input_Gstab)
                   Assert.True(f.Panel_GStab.Visible)
                   Assert.Equal("3.00", f.TB_PB2_x.Text)
                   Assert.False(f.Comb8.Visible Or f.Comb9.Visible Or f.RIB_8.Visible)

                   ' The second base point is picked on the drawing: "..." then a click where
                   ' the mouse has written the point into the boxes.
                   f.BTN_P2.PerformClick()
                   Assert.True(Leggi_Punto_Base_2)
                   f.TB_PB2_x.Text = "4.50"
                   f.TB_PB2_y.Text = "-0.50"
                   Clic(f.PictureBox1)
                   Assert.False(Leggi_Punto_Base_2)
                   Assert.Equal(New PointF(4.5F, -0.5F), Punto_Base_2)

                   f.MenuSolve.PerformClick()
                   Assert.True(Calcolato_Gstab)
                   Assert.Equal("Fell", f.Label18.Text)
                   Assert.Equal(Cifre(FsMin_Fellenius(2), "0.000"), f.SCIV_2.Text)
                   Assert.Equal(Cifre(FsMin_Bishop(2), "0.000"), f.RIB_2.Text)
                   Assert.Equal(Cifre(FsMin_Janbu(2), "0.000"), f.CAP_2.Text)
                   ' Every circle passes through the farther base point and encloses the other.
                   Dim i = i_c_min_bishop(2), j = j_c_min_bishop(2)
                   Dim r1 = Math.Sqrt((X_Centro(i, j) - Punto_Base_1.X) ^ 2 + (Y_Centro(i, j) - Punto_Base_1.Y) ^ 2)
                   Dim r2 = Math.Sqrt((X_Centro(i, j) - 4.5) ^ 2 + (Y_Centro(i, j) + 0.5) ^ 2)
                   Assert.Equal(Math.Max(r1, r2), R_Centro(i, j), 3)

                   ' The method chosen is the one the details, the summary and the sheet show.
                   f.ChB_Mg.Checked = False
                   f.ChB_Con.Checked = False
                   f.ChB_Fs.Checked = True
                   For Each metodo In {f.RB_Fellenius, f.RB_Bishop}
                       metodo.PerformClick()
                       Dim nome = metodo.Text.ToUpper()
                       Dim fs = Cifre(If(metodo Is f.RB_Bishop, FsMin_Bishop(2), FsMin_Fellenius(2)), "0.000")
                       f.BT_Dettagli.PerformClick()
                       Assert.Contains("METODO DI " & nome, Scritta_Dettagli)
                       Assert.Equal(1, Regex.Matches(Scritta_Dettagli, "METODO DI ").Count)
                       Assert.Matches("Fs = MSTAB/MRIB = +" & Regex.Escape(fs), Scritta_Dettagli)
                       f.BT_Sintesi.PerformClick()
                       Assert.Matches("(?m)^" & nome & " .*\r?\n(.*\r?\n){3} 2 .* " & Regex.Escape(fs) & " +ok\r?$", Scritta_Dettagli)

                       Dim pagina As New Rectangle(0, 0, 827, 1169)
                       Dim e As New PrintPageEventArgs(Graphics.FromImage(New Bitmap(827, 1169)), pagina, pagina, New PageSettings())
                       GetType(PrintDocument).GetMethod("OnPrintPage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PD_Schede_GSTAB, {e})
                       Dim atteso = Double.Parse(fs, Globalization.CultureInfo.InvariantCulture)
                       Assert.InRange(Mstab_Somma / Mrib_Somma, atteso - 0.0015, atteso + 0.0015)
                   Next
                   For Each d In Aperte(Of Form10)()
                       d.Close()
                   Next

                   Clic(f.Label47)
                   Assert.False(Modalita_Gstab Or Input_Gstab)
                   Assert.True(f.Comb8.Visible And f.Comb9.Visible And f.RIB_8.Visible)
                   Assert.Equal("Sciv", f.Label18.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub Manuale_d_uso_si_apre_col_visualizzatore()
        ' The start command copies the manual into the install folder and puts stubs/ on PATH;
        ' the test does the same, with an opener that notes the path it was given, which must be
        ' absolute: xdg-open takes the "C:" of a relative mapped path for a URL scheme.
        Dim radice = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(radice, "stubs", "cmd.exe"))
            radice = Path.GetDirectoryName(radice.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim f = Principale()
        File.Copy(Path.Combine(radice, "src", "Manuale_Uso.pdf"), Path.Combine(Installazione(), "Manuale_Uso.pdf"), True)
        Dim apri = Path.Combine(Cartella, "apri")
        Directory.CreateDirectory(apri)
        Dim nota = Path.Combine(apri, "aperto.txt")
        File.Delete(nota)
        File.WriteAllText(Path.Combine(apri, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & nota & """" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(apri, "xdg-open") & """").WaitForExit()
        Dim percorso = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", Path.Combine(radice, "stubs") & ":" & apri & ":" & percorso)
        Try
            Esegui(Sub() f.Help_00.PerformClick())
            Dim attesa = Stopwatch.StartNew()
            Do Until File.Exists(nota) AndAlso File.ReadAllText(nota).Length > 0 OrElse attesa.ElapsedMilliseconds > 10000
                Threading.Thread.Sleep(100)
            Loop
            Dim aperto = File.ReadAllText(nota).Trim()
            Assert.Equal(Path.Combine(Installazione(), "Manuale_Uso.pdf"), aperto)
            Assert.True(File.Exists(aperto))
        Finally
            Environment.SetEnvironmentVariable("PATH", percorso)
        End Try
    End Sub

End Class
