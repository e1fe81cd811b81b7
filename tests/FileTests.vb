Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' The File menu: New, Open, Save, Save as, the input-data report on screen and to a file, the
''' results report to a file and Exit, clicked as the user clicks them, with the file dialogs
''' answered as the user answers them.
''' </summary>
Public Class FileTests

    ''' <summary>
    ''' New is clicked with the data changed after opening, when it must ask and keep them, and
    ''' again with them restored, when it must empty the project without asking.
    ''' </summary>
    <Fact>
    Public Sub Nuovo_chiede_se_i_dati_sono_cambiati_poi_svuota_il_progetto()
        Dim f = Principale()
        Esegui(Sub()
                   Apri(f, "nuovo.inp")
                   ' Any change after opening makes the data differ from what was read, and that
                   ' difference is what makes New ask.
                   Sovra = Sovra + 5
                   f.MenuNuovo.PerformClick()
                   ' The box is closed with its default button, Cancel: the data stay.
                   Assert.Contains(Messaggi, Function(m) m.StartsWith("Conferma Chiusura"))
                   Assert.Equal(3.0F, B_Fond)
                   ' Undoing the change brings the data back equal to what was read. Messaggi is
                   ' cleared so the next Assert.Empty sees only what this New shows.
                   Sovra = Sovra - 5
                   Messaggi.Clear()
                   f.MenuNuovo.PerformClick()
                   Assert.Empty(Messaggi)
                   Assert.Equal("", NomeFileInput)
                   Assert.Equal(0.0F, B_Fond)
                   Assert.Equal(1, Numstrati)
                   Assert.False(Input_Geometria)
                   ' The empty project matches the snapshot New saved, so a second New asks nothing.
                   f.MenuNuovo.PerformClick()
                   Assert.Empty(Messaggi)
               End Sub)
    End Sub

    <Fact>
    Public Sub Apri_legge_il_progetto_scelto_pronto_da_calcolare()
        Dim f = Principale()
        Esegui(Sub()
                   ' A project cut short stops its reading; the next one still opens.
                   Assert.ThrowsAny(Of Exception)(Sub() Apri(f, "tronco.inp", Progetto.Take(20).ToArray()))
                   ' Apri runs Svuota_Tutto before each read, so nothing left by the cut-short
                   ' file reaches this project.
                   Apri(f, "apri.inp")
                   Assert.Empty(Messaggi)
                   Assert.Equal(Path.Combine(Cartella, "apri.inp"), NomeFileInput)
                   Assert.EndsWith(NomeFileInput, f.Text)
                   Assert.Equal(3.0F, B_Fond)
                   Assert.Equal(8, Numnp(1))
                   ' Y(1, 5) is the fifth point of the wall outline, which is (1.20, 4.60) in the
                   ' sample.
                   Assert.Equal(4.6F, Y(1, 5), 3)
                   Assert.Equal(2, Numstrati)
                   ' 28 is the fourth figure of the second back layer's line, 2.00 19.00 5.00
                   ' 28.00 10.00.
                   Assert.Equal(28.0F, Phi_Strato(2))
                   Assert.Equal(10.0F, Sovra)
                   ' FY(1) comes from the sample's single Fy line: -30 at x 1.00.
                   Assert.Equal(-30.0F, FY(1))
                   Assert.Equal(1, Numstrati_Ant)
                   Assert.Equal("NTC18", Normativa)
                   Assert.Equal(0, Calcolato)
                   Assert.True(f.BT_Run.Visible)
                   ' Just after opening, the comparison with the data read finds no change.
                   Verifica_Dati_Cambiati()
                   Assert.False(Dati_cambiati)
               End Sub)
    End Sub

    <Fact>
    Public Sub Salva_e_Salva_con_Nome_scrivono_cio_che_Apri_rilegge()
        Dim f = Principale()
        Dim p2 = Path.Combine(Cartella, "salva-copia.inp")
        Esegui(Sub()
                   Apri(f, "salva.inp")
                   ' The pile and anchor values are set after opening, so the saved file has to
                   ' carry them for the reopened project to show them.
                   Sovra = 12.5
                   i_micro = 1
                   xv_Micro = 0.4 : iv_Micro = 1.2 : xm_Micro = 2.6 : im_Micro = 1.5
                   TIPOLOGIA_PALI = Tipologie_Pali(2)
                   Coeff_X = 0.5
                   i_tiranti = 1
                   xo_Tir = 1.5 : yo_Tir = 3.0 : alpha_Tir = 20 : int_Tir = 2.5 : To_Tir = 50
                   TIPOLOGIA_TIRANTE = Tipologie_Tiranti(2)
                   ' Salva writes to the file already open, salva.inp, which the comparison below
                   ' reads back. After it, the data count as unchanged.
                   f.MenuSalva.PerformClick()
                   Verifica_Dati_Cambiati()
                   Assert.False(Dati_cambiati)

                   ' Scegli goes before the click because its timer answers the dialog only once
                   ' the click has shown it and its Open/Save button is visible.
                   Scegli(f.SaveFileDialog1, p2)
                   f.MenuSalvaCome.PerformClick()
                   Assert.Equal(p2, NomeFileInput)
                   Assert.EndsWith(p2, f.Text)
                   ' Salva and Salva con Nome write the same lines for the same data.
                   Assert.Equal(File.ReadAllLines(Path.Combine(Cartella, "salva.inp")), File.ReadAllLines(p2))

                   ' Emptying first makes every value checked below come from the file.
                   Svuota_Tutto()
                   ' The menu is driven directly, not through Campione.Apri, which would first
                   ' overwrite the file with the sample.
                   Scegli(f.OpenFileDialog1, p2)
                   f.MenuApri.PerformClick()
                   Assert.Equal(12.5F, Sovra)
                   Assert.Equal(1, i_micro)
                   Assert.Equal(2.6F, xm_Micro, 3)
                   Assert.Equal(Tipologie_Pali(2), TIPOLOGIA_PALI)
                   Assert.Equal(1, i_tiranti)
                   Assert.Equal(20.0F, alpha_Tir)
                   Assert.Equal(Tipologie_Tiranti(2), TIPOLOGIA_TIRANTE)
                   Assert.Equal(1, Numstrati_Ant)
                   Assert.Equal("NTC18", Normativa)
                   Svuota_Tutto()
               End Sub)
    End Sub

    <Fact>
    Public Sub Stampa_Dati_a_video_e_su_file_riportano_il_progetto()
        Dim f = Principale()
        Dim testo = Path.Combine(Cartella, "dati.txt")
        Esegui(Sub()
                   Apri(f, "dati.inp")
                   f.MenuVediDati.PerformClick()
                   Dim finestra = Aperte(Of Form_Dati)().Single()
                   Dim video = finestra.TextBox1.Text
                   finestra.Close()
                   Assert.Contains("****  DATI DI INPUT  ****", video)
                   ' The second back layer's row as the report lays it out: its number, then its
                   ' five figures.
                   Assert.Matches("  2 +2\.00 +19\.00 +5\.00 +28\.00 +10\.00", video)
                   ' The back water level, 2 m in the sample.
                   Assert.Matches("Altezza della falda a Monte \.+\(Hw M\)= +2\.00", video)

                   Scegli(f.SaveFileDialog2, testo)
                   f.MenuStampaDati.PerformClick()
                   ' The file holds the window's text with one line end added.
                   Assert.Equal(video & vbCrLf, File.ReadAllText(testo))
               End Sub)
    End Sub

    <Fact>
    Public Sub Output_su_file_riporta_le_verifiche_della_modalita()
        Dim f = Apri_E_Calcola()
        Dim muro = Path.Combine(Cartella, "muro.txt")
        Dim gstab = Path.Combine(Cartella, "gstab.txt")
        Esegui(Sub()
                   Scegli(f.SaveFileDialog2, muro)
                   f.MenuStampaRISULTATI.PerformClick()
                   Dim testo = File.ReadAllText(muro)
                   ' The first combination's checks are the ones the grid shows in its first row.
                   Assert.Equal(f.SCIV_1.Text, Regex.Match(testo, "Hrd/Hed +([0-9.]+)").Groups(1).Value)
                   Assert.Equal(f.RIB_1.Text, Regex.Match(testo, "Mrd/Med +([0-9.]+)").Groups(1).Value)
                   Assert.Equal(f.CAP_1.Text, Regex.Match(testo, "Nrd/Ned +([0-9.]+)").Groups(1).Value)

                   ' In global-stability mode, with Bishop chosen and the project solved, the same
                   ' menu writes the stability report instead.
                   f.Menu_GStab.PerformClick()
                   f.RB_Bishop.PerformClick()
                   f.MenuSolve.PerformClick()
                   Scegli(f.SaveFileDialog2, gstab)
                   f.MenuStampaRISULTATI.PerformClick()
                   ' Leaving the mode before the file is read keeps the window in wall mode for
                   ' the next test.
                   f.Menu_GStab.PerformClick()
                   testo = File.ReadAllText(gstab)
                   Assert.Contains("VERIFICHE DI STABILITA' GLOBALE", testo)
                   Assert.Contains("METODO DI BISHOP", testo)
               End Sub)
    End Sub

    <Fact>
    Public Sub Exit_chiede_se_i_dati_sono_cambiati_e_Annulla_resta()
        Dim f = Principale()
        Esegui(Sub()
                   Apri(f, "exit.inp")
                   Sovra = Sovra + 5
                   f.MenuExit.PerformClick()
                   ' The box is closed with its default button, Cancel: the program goes on.
                   Assert.Contains(Messaggi, Function(t) t.StartsWith("Conferma Chiusura: I dati sono stati modificati!"))
                   Assert.True(f.Visible)
                   ' Dir returns an empty string for a missing file, so this shows the temporary
                   ' file FILE_TEMP1 names is still on disk.
                   Assert.NotEqual("", Dir(FILE_TEMP1))
                   Sovra = Sovra - 5
               End Sub)
    End Sub

End Class
