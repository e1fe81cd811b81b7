''' <summary>
''' Opens the main window through Principale and checks the start-up defaults: window shown, NTC18
''' standard, Units 3, calculation approach 2, Comb1 labelled, and "NTC" in the status bar.
''' </summary>
Public Class AvvioTests

    <Fact>
    Public Sub Avvio_apre_la_finestra_con_le_impostazioni_di_default()
        Dim f = Principale()
        Esegui(Sub()
                   Assert.True(f.Visible)
                   Assert.Equal("NTC18", Normativa)
                   Assert.Equal(3, Units)
                   Assert.Equal(2, Approccio_Calcolo)
                   Assert.False(String.IsNullOrEmpty(f.Comb1.Text))
                   Assert.Contains("NTC", f.Label_NTC.Text)
               End Sub)
    End Sub

End Class
