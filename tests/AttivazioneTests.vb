''' <summary>
''' Form1's refresh (Form1_Activated) and the menu, radio and text events joined beside it, driven
''' as the user drives them: menu clicks, radio clicks and typed text on the shown main window.
''' </summary>
Public Class AttivazioneTests

    ''' <summary>
    ''' Choosing NTC08 hides Comb8 and Comb9, relabels Comb2 and checks Comb1; choosing NTC18 again
    ''' sets Approccio_Calcolo to 2 and relabels Comb1, Comb3 and Comb9.
    ''' </summary>
    <Fact>
    Public Sub Normativa_da_menu_cambia_combinazioni_e_barra_di_stato()
        Dim f = Principale()
        Esegui(Sub()
                   f.Menu_NTC08.PerformClick()
                   Assert.Equal("NTC08", Normativa)
                   Assert.True(f.Menu_NTC08.Checked)
                   Assert.False(f.Menu_NTC18.Checked)
                   Assert.Equal("NTC08", f.Label_NTC.Text)
                   Assert.False(f.Comb8.Visible)
                   Assert.False(f.Comb9.Visible)
                   Assert.Equal(NC_Descrizioni(2), f.Comb2.Text)
                   Assert.True(f.Comb1.Checked)

                   f.Menu_NTC18.PerformClick()
                   Assert.Equal("NTC18", Normativa)
                   Assert.True(f.Menu_NTC18.Checked)
                   Assert.Equal("NTC18", f.Label_NTC.Text)
                   Assert.Equal(2, Approccio_Calcolo)
                   Assert.Equal(NC_Descrizioni(8), f.Comb1.Text)
                   Assert.Equal(NC_Descrizioni(11), f.Comb3.Text)
                   Assert.Equal(NC_Descrizioni(13), f.Comb9.Text)
                   ' Comb8 stays hidden under NTC18 unless Spinte_ko is 0.
                   Assert.Equal(Spinte_ko = 0, f.Comb8.Visible)
                   ' Switching the standard leaves Calcolato at 0, so any earlier results are
                   ' discarded.
                   Assert.Equal(0, Calcolato)
               End Sub)
    End Sub

    <Fact>
    Public Sub Attivazione_segue_calcolo_e_unita()
        Dim f = Principale()
        Esegui(Sub()
                   ' Units is shared state that later tests read, so its value is kept here and
                   ' put back after the second refresh.
                   Dim unita = Units
                   Calcolato = 1
                   Units = 2
                   ' The handler is called directly, so the refresh runs without a real change of
                   ' focus.
                   f.Form1_Activated(f, EventArgs.Empty)
                   Assert.True(f.BT_Dettagli.Enabled)
                   Assert.True(f.BT_Sintesi.Enabled)
                   Assert.True(f.MnuStampa.Enabled)
                   Assert.True(f.ToolBar1Anteprima.Enabled)
                   Assert.True(f.Chk_Sp.Enabled)
                   Assert.True(f.ChB_Ver.Enabled)
                   ' The ties box follows i_tiranti: it is enabled only when i_tiranti is 1.
                   Assert.Equal(i_tiranti = 1, f.ChB_Tir.Enabled)
                   Assert.True(f.CB_MNT.Enabled)
                   Assert.True(f.BT_CA.Visible And f.BT_CA.Enabled)
                   ' ChB_Fs stays disabled in wall mode, even with results present.
                   Assert.False(f.ChB_Fs.Enabled)
                   ' With Units = 2 the status label reads "[kg] - [m]".
                   Assert.Equal("[kg] - [m]", f.Label6.Text)

                   ' A dialog that clears the results leaves them disabled on the next refresh.
                   Calcolato = 0
                   Units = unita
                   f.Form1_Activated(f, EventArgs.Empty)
                   Assert.False(f.BT_Dettagli.Enabled)
                   Assert.False(f.CB_MNT.Enabled)
                   Assert.False(f.BT_CA.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub Stabilita_globale_metodo_maglia_e_combinazioni()
        Dim f = Principale()
        Esegui(Sub()
                   ' Each guarded click runs only while global-stability mode is still on, so the
                   ' unguarded click below starts from wall mode and turns the mode on.
                   If Modalita_Gstab Then f.Menu_GStab.PerformClick()
                   If Modalita_Gstab Then f.Menu_GStab.PerformClick()
                   f.Menu_GStab.PerformClick()
                   Assert.True(Modalita_Gstab)
                   Assert.True(f.GroupBox2.Visible)
                   Assert.True(f.Caselle_Dettali_GStab.Visible)
                   Assert.False(f.Caselle_Dettali_Locale.Visible)
                   ' Mono draws no caption in a label shorter than its text.
                   For Each c As Control In f.Panel_GStab.Controls
                       ' Each label in the panel must be at least as tall as its measured caption,
                       ' or the caption is not drawn.
                       If TypeOf c Is Label Then Assert.True(c.ClientSize.Height >= TextRenderer.MeasureText(c.Text, c.Font).Height, c.Name)
                   Next

                   ' The method radios are exclusive: choosing Janbu clears the Bishop and
                   ' Fellenius flags.
                   f.RB_Janbu.PerformClick()
                   Assert.True(Vedi_Janbu)
                   Assert.False(Vedi_Bishop Or Vedi_Fellenius)

                   ' Typing a grid origin is parsed into Origine_Maglia.X ("4.25" gives 4.25) and
                   ' clears Calcolato_Gstab, so an earlier stability result is not reused.
                   Calcolato_Gstab = True
                   f.TB_Mx.Text = "4.25"
                   Assert.Equal(4.25F, Origine_Maglia.X)
                   Assert.False(Calcolato_Gstab)
                   f.TB_PB2_y.Text = "-1.50"
                   Assert.Equal(-1.5F, Punto_Base_2.Y)

                   f.Vedi_Tutte_Combin.Checked = True
                   Assert.True(Vedi_TUTTE_Comb_GSTAB)

                   ' Back in wall mode the radios show the wall's own choice.
                   f.RB_Bishop.PerformClick()
                   f.Menu_GStab.PerformClick()
                   Assert.False(Modalita_Gstab)
                   Assert.False(f.GroupBox2.Visible)
                   Assert.True(f.Caselle_Dettali_Locale.Visible)
                   Assert.True(f.Vedi_Solo_COMB_di_Norma.Checked)
                   Assert.True(Vedi_TUTTE_Comb_GSTAB)
                   ' The flag is shared with other tests, so it is reset by hand.
                   Vedi_TUTTE_Comb_GSTAB = False
               End Sub)
    End Sub

    <Fact>
    Public Sub Menu_legenda_e_combinazioni_degli_inviluppi()
        Dim f = Principale()
        Esegui(Sub()
                   If Modalita_Gstab Then f.Menu_GStab.PerformClick()
                   If Modalita_Gstab Then f.Menu_GStab.PerformClick()
                   ' Both menus are clicked twice and so end in their starting state.
                   Dim prima = Vedi_Legenda_Strati
                   f.MenuVediLegendaStrati.PerformClick()
                   Assert.Equal(Not prima, Vedi_Legenda_Strati)
                   Assert.Equal(Vedi_Legenda_Strati, f.MenuVediLegendaStrati.Checked)
                   f.MenuVediLegendaStrati.PerformClick()
                   Assert.Equal(prima, Vedi_Legenda_Strati)

                   Dim maglia = f.MenuVediMagliaCentri.Checked
                   f.MenuVediMagliaCentri.PerformClick()
                   Assert.Equal(Not maglia, f.MenuVediMagliaCentri.Checked)
                   f.MenuVediMagliaCentri.PerformClick()

                   ' In wall mode the same two radios drive Vedi_TUTTE_Comb_MNT instead of the
                   ' GSTAB flag.
                   f.Vedi_Tutte_Combin.Checked = True
                   Assert.True(Vedi_TUTTE_Comb_MNT)
                   f.Vedi_Solo_COMB_di_Norma.Checked = True
                   Assert.False(Vedi_TUTTE_Comb_MNT)
               End Sub)
    End Sub

End Class
