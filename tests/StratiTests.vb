Imports System.Data
Imports System.IO
Imports System.Linq

''' <summary>
''' Dati > Strati Terreno e Falda: the dialog opened from the menu, filled as a user would, then
''' Ok or Annulla, and the project saved and read back as File > Salva and File > Apri do.
''' </summary>
Public Class StratiTests

    ''' <summary>
    ''' Opens the layers dialog from its menu. DoEvents lets the window the handler creates show up
    ''' in Application.OpenForms before the lookup, and Last takes the newest Form4.
    ''' </summary>
    Private Shared Function Apri_Dialogo(f As Form1) As Form4
        f.MnuTerreno.PerformClick()
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of Form4)().Last()
    End Function

    ''' <summary>
    ''' Returns the table behind the grid, so rows edited here are the ones the dialog reads on Ok.
    ''' The grid's DataSource must be a DataView, or DirectCast throws.
    ''' </summary>
    Private Shared Function Tabella(g As DataGrid) As DataTable
        Return DirectCast(g.DataSource, DataView).Table
    End Function

    <Fact>
    Public Sub Ok_scrive_strati_e_falda_che_Salva_e_Apri_conservano()
        Dim f = Principale()
        Dim nome = Path.Combine(Cartella, "strati.inp")
        Esegui(Sub()
                   Svuota_Tutto()
                   ' Marks the project as solved, so the test can see whether closing the dialog
                   ' clears that mark.
                   Calcolato = 1
                   Dim d = Apri_Dialogo(f)
                   ' Two layers upstream come before the rows are filled, because the second row,
                   ' Rows(1), must exist.
                   d.NUD_Monte.Value = 2
                   Dim m = Tabella(d.DataGridM)
                   m.Rows(0).ItemArray = {"2", "18", "0", "30", "0"}
                   m.Rows(1).ItemArray = {"1.5", "19", "0", "32", "10"}
                   d.TBox_Hw.Text = "1"
                   d.CB_Anteriore.Checked = True
                   Tabella(d.DataGridV).Rows(0).ItemArray = {"1", "18", "0", "30", "0"}
                   d.Button_OK.PerformClick()
                   Application.DoEvents()

                   Assert.Empty(Application.OpenForms.OfType(Of Form4)())
                   Assert.Equal(2, Numstrati)
                   Assert.Equal({2.0F, 1.5F}, {H_Strato(1), H_Strato(2)})
                   Assert.Equal({30.0F, 32.0F}, {Phi_Strato(1), Phi_Strato(2)})
                   Assert.Equal(10.0F, Alpha_Strato(2))
                   Assert.Equal(1.0F, Hw)
                   Assert.Equal(1.0F, Hw_Originaria)
                   Assert.Equal(-50.0F, HwA)
                   Assert.True(Considera_Terreno_Anteriore)
                   Assert.Equal(1, Numstrati_Ant)
                   Assert.Equal(18.0F, Gamma_Strato_Ant(1))
                   ' Ok drops the solved mark, since the layers have changed.
                   Assert.Equal(0, Calcolato)

                   ' This is a round trip: save, clear the globals, read the file back, and reopen
                   ' the dialog. The fields come back written with two decimals, for example "1.5"
                   ' becomes "1.50".
                   Salva_Dati(nome)
                   Svuota_Tutto()
                   Leggi_Dati_Input(nome)
                   d = Apri_Dialogo(f)
                   m = Tabella(d.DataGridM)
                   Assert.Equal(2, m.Rows.Count)
                   Assert.Equal({"1.50", "19.00", "0.00", "32.00", "10.00"}, m.Rows(1).ItemArray.Select(Function(o) CStr(o)).ToArray())
                   Assert.Equal("1.00", d.TBox_Hw.Text)
                   Assert.True(d.CB_Anteriore.Checked)
                   Assert.Equal("30.00", CStr(Tabella(d.DataGridV).Rows(0)(3)))
                   ' Closes the second dialog, so no Form4 stays open for the next tests, which
                   ' share the UI thread and the globals.
                   d.Button_Cancel.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub Annulla_dopo_le_modifiche_non_cambia_nulla()
        Dim f = Principale()
        Esegui(Sub()
                   Svuota_Tutto()
                   Calcolato = 1
                   ' The starting values are kept, and the checkbox is set to their opposite, so
                   ' any change that leaked through Annulla would show.
                   Dim Passiva = Considera_Resistenza_Passiva
                   Dim Aliquota = f_Rp
                   Dim d = Apri_Dialogo(f)
                   d.NUD_Monte.Value = 3
                   Tabella(d.DataGridM).Rows(0)(0) = "4"
                   d.TBox_Hw.Text = "2"
                   d.TBox_fRp.Text = "0.9"
                   d.CB_Passiva.Checked = Not Passiva
                   d.Button_Cancel.PerformClick()
                   Application.DoEvents()

                   Assert.Empty(Application.OpenForms.OfType(Of Form4)())
                   ' These are the values Svuota_Tutto left: one layer of height 0 and Hw at -50.
                   ' The solved mark also stays at 1.
                   Assert.Equal(1, Numstrati)
                   Assert.Equal(0.0F, H_Strato(1))
                   Assert.Equal(-50.0F, Hw)
                   Assert.Equal(Passiva, Considera_Resistenza_Passiva)
                   Assert.Equal(Aliquota, f_Rp)
                   Assert.Equal(1, Calcolato)
               End Sub)
    End Sub

End Class
