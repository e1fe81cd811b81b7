Imports System.IO

''' <summary>
''' The calculation options dialog (Form7), the text windows of details and results (Form10,
''' Form_Output) and the About window, opened from the menus and buttons as the user opens them.
''' </summary>
Public Class FinestreTests

    ''' <summary>
    ''' Closes every open window of type T, so the windows a test then counts are only the ones it
    ''' opens.
    ''' </summary>
    Private Shared Sub Chiudi(Of T As Form)()
        For Each d In Aperte(Of T)()
            d.Close()
        Next
    End Sub

    <Fact>
    Public Sub Opzioni_di_Calcolo_cambiano_unita_e_spinte_e_si_riaprono_coi_valori_del_progetto()
        Dim f = Principale()
        ' Declared outside both Esegui calls so the second one can check that it gets the same
        ' dialog back.
        Dim d As Form7 = Nothing
        Esegui(Sub()
                   f.Menu_Parametri.PerformClick()
                   d = Aperte(Of Form7)().Single()
                   Assert.True(d.Visible)
                   ' RB_App1 is enabled exactly when the norm is not NTC18.
                   Assert.Equal(Normativa <> "NTC18", d.RB_App1.Enabled)

                   d.RB_t.Checked = True
                   d.RB_Ko.Checked = True
                   d.TB_fV.Text = "0.667"
                   ' Both results flags are set so that the Ok below can be seen clearing them.
                   Calcolato = 1
                   Calcolato_Gstab = True
                   d.ButtonOk.PerformClick()
                   Assert.False(d.Visible)
                   ' Choosing tonnes makes Units 1 and Gw 1.0.
                   Assert.Equal(1, Units)
                   Assert.Equal(1.0F, Gw)
                   Assert.Equal(1, Spinte_ko)
                   Assert.Equal(0.667F, f_attr_V, 3)
                   Assert.Equal(0, Calcolato)
                   Assert.False(Calcolato_Gstab)
                   ' Called directly to refresh the unit and thrust labels, as activating the
                   ' window does.
                   f.Form1_Activated(f, EventArgs.Empty)
                   Assert.Equal("[t] - [m]", f.Label6.Text)
                   Assert.Equal("Ko", f.Label7.Text)
               End Sub)

        ' The project opened next holds kN, ka and 1.000: the same dialog shows them.
        Apri_E_Calcola()
        Esegui(Sub()
                   f.Menu_Parametri.PerformClick()
                   ' The menu shows the dialog already created, not a new one, now with the opened
                   ' project's values.
                   Assert.Same(d, Aperte(Of Form7)().Single())
                   Assert.True(d.RB_kN.Checked)
                   Assert.True(d.RB_Ka.Checked)
                   Assert.Equal("1.000", d.TB_fV.Text)
                   d.ButtonOk.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub Sintesi_e_Dettagli_aprono_ognuno_una_finestra_col_proprio_testo()
        Dim f = Apri_E_Calcola()
        Esegui(Sub()
                   ' Earlier Form10 windows are closed so the two found below are index 0 for the
                   ' summary and index 1 for the details.
                   Chiudi(Of Form10)()
                   f.BT_Sintesi.PerformClick()
                   ' Scritta_Dettagli holds the summary just after Sintesi. Dettagli then writes
                   ' its own text over it.
                   Dim sintesi = Scritta_Dettagli
                   f.Comb1.Checked = True
                   f.ChB_Ver.Checked = True
                   f.BT_Dettagli.PerformClick()
                   Dim finestre = Aperte(Of Form10)()
                   Assert.Equal(2, finestre.Count)
                   Assert.Equal(sintesi, finestre(0).TextBox1.Text)
                   Assert.Equal(Scritta_Dettagli, finestre(1).TextBox1.Text)
                   Assert.NotEqual(sintesi, Scritta_Dettagli)
                   Chiudi(Of Form10)()
               End Sub)
    End Sub

    <Fact>
    Public Sub Output_a_video_mostra_i_risultati_della_modalita()
        Dim f = Apri_E_Calcola()
        Esegui(Sub()
                   ' Closed first so the count of results windows starts from the one opened here.
                   Chiudi(Of Form_Output)()
                   f.MenuVediRISULTATI.PerformClick()
                   Assert.Contains("RISULTATI ELABORAZIONE", Aperte(Of Form_Output)().Single().TextBox1.Text)

                   f.Menu_GStab.PerformClick()
                   f.MenuSolve.PerformClick()
                   Assert.True(Calcolato_Gstab)
                   ' A second results window opens, this time with the stability report of
                   ' global-stability mode.
                   f.MenuVediRISULTATI.PerformClick()
                   Dim finestre = Aperte(Of Form_Output)()
                   Assert.Equal(2, finestre.Count)
                   Assert.Contains("VERIFICHE DI STABILITA' GLOBALE", finestre(1).TextBox1.Text)
                   ' Back to wall mode for the tests that follow.
                   f.Menu_GStab.PerformClick()
                   Chiudi(Of Form_Output)()
               End Sub)
    End Sub

    <Fact>
    Public Sub Informazioni_mostra_versione_e_INFO_txt()
        ' The start command copies src/INFO.txt into the install folder; the test does the same.
        Dim radice = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the test binaries one folder at a time until it reaches a folder holding
        ' src/INFO.txt.
        Do Until File.Exists(Path.Combine(radice, "src", "INFO.txt"))
            radice = Path.GetDirectoryName(radice.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim f = Principale()
        ' True lets the copy overwrite an INFO.txt already there.
        File.Copy(Path.Combine(radice, "src", "INFO.txt"), Path.Combine(Installazione(), "INFO.txt"), True)
        Esegui(Sub()
                   f.MnuInfo.PerformClick()
                   Dim a = Aperte(Of FormAbout)().Single()
                   Assert.Equal(Versione_Programma, a.Label2.Text)
                   Assert.Contains("QuaroLia", a.Label6.Text)
                   a.Close()
               End Sub)
    End Sub

End Class
