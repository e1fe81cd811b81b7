' On load, sets two labels from Tipo_Forza(4) with favourable and unfavourable suffixes, moves
' Panel1 to fixed coordinates, calls Riempie_Caselle, then focuses TB_E1.
Partial Public Class Form9
    Inherits System.Windows.Forms.Form

    Private Sub Form9_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label54.Text = Tipo_Forza(4) + " Favorevole"
        Label53.Text = Tipo_Forza(4) + " Sfavorevole"
        Panel1.Left = 247
        Panel1.Top = 481
        Riempie_Caselle()
        TB_E1.Focus()
    End Sub

End Class
