Imports System.Data
Imports System.Linq

''' <summary>
''' Dati > Pali Fondazione e Tiranti (with its capacity dialogs), Dati > Carichi Applicati and
''' Dati > Sisma: each dialog filled as a user would on a wall opened from a file, confirmed with
''' Ok, and the wall solved again through the Calcola menu.
''' </summary>
Public Class CarichiTests

    ''' <summary>
    ''' Gives the dialog the activation a click on it gives, so that its Ok button, which hides or
    ''' closes Form.ActiveForm, finds it.
    ''' </summary>
    Private Shared Sub Attiva(d As Form)
        d.Activate()
        For i = 1 To 100
            Application.DoEvents()
            If Form.ActiveForm Is d Then Exit For
            Threading.Thread.Sleep(20)
        Next
        Assert.Same(d, Form.ActiveForm)
    End Sub

    <Fact>
    Public Sub Pali_e_Tiranti_del_dialogo_arrivano_al_calcolo()
        Dim f = Apri_E_Calcola()
        Esegui(Sub()
                   f.MnuPali.PerformClick()
                   Application.DoEvents()
                   Dim d = Aperte(Of Form5)().Last()
                   d.RadioButton1.Checked = True
                   d.ComboBox1.SelectedIndex = 1
                   d.TB_Xv.Text = "0.5" : d.TB_Xm.Text = "2.5" : d.TB_iv.Text = "1" : d.TB_im.Text = "1"
                   d.RadioButton3.Checked = True
                   d.ComboBox2.SelectedIndex = 1
                   d.TB_Xtir.Text = "1.2" : d.TB_Ytir.Text = "3" : d.TB_alphatir.Text = "15"
                   d.TB_inttir.Text = "2" : d.TB_TiroIni.Text = "10"

                   d.BT_Genera_Pali.PerformClick()
                   Dim p = Aperte(Of Form_PT)().Last()
                   p.TB_Rcal_LV.Text = "300" : p.TB_Rcal_BV.Text = "200" : p.TB_Rcal_TV.Text = "100"
                   p.TB_Rcal_LM.Text = "400" : p.TB_Rcal_BM.Text = "250,5" : p.TB_Rcal_TM.Text = "120"
                   p.RB3.Checked = True
                   Assert.Equal("187.50", p.L1.Text)
                   Attiva(p)
                   p.ButtonOk.PerformClick()
                   Assert.Equal(187.5F, Rk_Later_Palo_Valle)
                   Assert.Equal(156.56F, Rk_Base_Palo_Monte)

                   d.BT_Genera_Tiranti.PerformClick()
                   Dim t = Aperte(Of Form_TIR)().Last()
                   ' A comma typed as the decimal separator, as the Italian locale writes it.
                   t.RB6.Checked = True
                   t.TB_Rcal_Tir.Text = "180,6"
                   t.TB_X.Text = "1,8"
                   Assert.Equal("100.33", t.L1.Text)
                   t.TB_Rcal_Tir.Text = "180"
                   t.RB3.Checked = True
                   Assert.Equal("105.88", t.L1.Text)
                   Attiva(t)
                   t.ButtonOk.PerformClick()
                   Assert.Equal(105.88F, Rk_Tirante)
                   Attiva(d)
                   d.ButtonOk.PerformClick()
                   Assert.False(d.Visible)

                   ' With piles and anchors the solve asks for at-rest thrust: it is set as Opzioni
                   ' di Calcolo sets it, so that prompt does not stop the solve.
                   Spinte_ko = 1
                   f.MenuSolve.PerformClick()
                   Assert.Equal(1, Calcolato)
                   ' The valley row of bored piles (the second type): lateral and base Rk over their
                   ' R3 factors; the permanent anchor's Rk over its factor.
                   Assert.Equal(187.5 / R_Pali(2, 2, 3) + 125.0 / R_Pali(2, 1, 3), Resistenza_Pali_Valle(1), 2)
                   Assert.Equal(105.88 / R_Tiranti(2, 1), Resistenza_Tiranti(1), 2)
                   d.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Carichi_delle_tabelle_arrivano_al_calcolo()
        Dim f = Apri_E_Calcola()
        Esegui(Sub()
                   Dim h0 = RISULTANTE_H(1)
                   f.MnuCarichi.PerformClick()
                   Application.DoEvents()
                   Dim d = Aperte(Of Form6)().Last()
                   ' A cell edit reaches the arrays when the current cell moves.
                   DirectCast(d.DataGridX.DataSource, DataTable).Rows(0).Item(2) = "40"
                   d.DataGridX.CurrentCell = New DataGridCell(0, 1)
                   Assert.Equal(40.0F, FX(1))
                   Dim tabY = DirectCast(d.DataGridY.DataSource, DataTable)
                   Dim r = tabY.NewRow()
                   r(0) = "2" : r(1) = "4.6" : r(2) = "-10"
                   tabY.Rows.Add(r)
                   d.DataGridY.CurrentCell = New DataGridCell(1, 0)
                   Assert.Equal(2, Num_FY)
                   Assert.Equal(-10.0F, FY(2))
                   Assert.Equal(Tipo_Forza(3), Tipo_FY(2))
                   Assert.Equal("N. Forze Y =  2", d.DataGridY.CaptionText)
                   Attiva(d)
                   d.ButtonOk.PerformClick()

                   f.MenuSolve.PerformClick()
                   Assert.Equal(1, Calcolato)
                   ' The Fx at y > 0 pushes uphill: it is favourable and its factor is A1_1.
                   Assert.Equal(h0 - 20 * A1_1, RISULTANTE_H(1), 2)
                   d.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Elimina_riga_lascia_le_forze_rimaste()
        Dim f = Apri_E_Calcola()
        Esegui(Sub()
                   f.MnuCarichi.PerformClick()
                   Application.DoEvents()
                   Dim d = Aperte(Of Form6)().Last()
                   ' Inserisci puts a blank force before the project's one; Elimina takes the blank
                   ' away at once, so an Ok right after it keeps the project's force.
                   d.DataGridY.CurrentCell = New DataGridCell(0, 0)
                   d.MenuY1.PerformClick()
                   Assert.Equal(2, Num_FY)
                   d.MenuY2.PerformClick()
                   Assert.Equal(1, Num_FY)
                   Assert.Equal(-30.0F, FY(1))
                   Assert.Equal(1.0F, x_FY(1))
                   ' On the new-row line, and in a table with no rows left, Elimina has no row to
                   ' take away and leaves the table as it is.
                   d.DataGridY.CurrentCell = New DataGridCell(1, 0)
                   d.MenuY2.PerformClick()
                   Assert.Equal(1, Num_FY)
                   d.DataGridY.CurrentCell = New DataGridCell(0, 0)
                   d.MenuY2.PerformClick()
                   Assert.Equal(0, Num_FY)
                   d.MenuY2.PerformClick()
                   Assert.Equal(0, Num_FY)
                   d.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Parametri_sismici_del_dialogo_arrivano_al_calcolo()
        Dim f = Apri_E_Calcola()
        Esegui(Sub()
                   Dim h0 = RISULTANTE_H(4)
                   f.Menu_Sisma.PerformClick()
                   Application.DoEvents()
                   Dim s = Aperte(Of Form_Sisma)().Last()
                   s.TB_acc.Text = "0.15"
                   s.TB_Ss.Text = "1.2"
                   s.ComboBox1.SelectedIndex = 2
                   Assert.Equal("0.1800", s.Label8.Text)
                   s.BT_Copy1.PerformClick()
                   ' NTC18: beta_m 0.38 of the 0.18 maximum acceleration, and half of it.
                   Assert.Equal("0.0684", s.TB_kh.Text)
                   Assert.Equal("0.0342", s.TB_kv.Text)
                   Attiva(s)
                   s.ButtonOK.PerformClick()
                   Assert.Equal("C", Categoria_Suolo)
                   Assert.Equal(0.0684F, k_sism_H)

                   Dim n = Messaggi.Count
                   f.MenuSolve.PerformClick()
                   Assert.Equal(1, Calcolato)
                   Assert.DoesNotContain(Messaggi.Skip(n), Function(m) m.Contains("accelerazione sismica"))
                   Assert.True(RISULTANTE_H(4) > h0)
               End Sub)
    End Sub

    <Fact>
    Public Sub Ok_di_un_dialogo_svuota_la_griglia_fino_al_calcolo()
        Dim f = Apri_E_Calcola()
        Esegui(Sub()
                   Assert.NotEqual("", f.SCIV_1.Text)
                   f.MnuCarichi.PerformClick()
                   Application.DoEvents()
                   Dim d = Aperte(Of Form6)().Last()
                   Attiva(d)
                   d.ButtonOk.PerformClick()
                   d.Close()
               End Sub)
        ' The main window comes back to the front and refreshes.
        Principale()
        Esegui(Sub()
                   Assert.Equal(0, Calcolato)
                   Assert.Equal("", f.SCIV_1.Text)
                   Assert.Equal("", f.CAP_4.Text)
                   Assert.Equal("-", f.FS_Sciv.Text)
                   f.MenuSolve.PerformClick()
                   Assert.NotEqual("", f.SCIV_1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub NTC08_dopo_il_sisma_di_NTC18_calcola()
        Dim f = Apri_E_Calcola()
        Esegui(Sub()
                   f.Menu_Sisma.PerformClick()
                   Application.DoEvents()
                   Dim s = Aperte(Of Form_Sisma)().Last()
                   s.TB_acc.Text = "0.10"
                   ' Within the NTC08 limits for soil A (beta_m 0.20 of 0.10).
                   s.TB_kh.Text = "0.0220"
                   s.TB_kv.Text = "0.0110"
                   Attiva(s)
                   s.ButtonOK.PerformClick()
                   Try
                       f.Menu_NTC08.PerformClick()
                       Dim n = Messaggi.Count
                       f.MenuSolve.PerformClick()
                       Assert.Empty(Messaggi.Skip(n))
                       Assert.Equal(1, Calcolato)
                       Assert.Equal(0.2F, Coeff_Beta)
                   Finally
                       f.Menu_NTC18.PerformClick()
                   End Try
               End Sub)
    End Sub

End Class
