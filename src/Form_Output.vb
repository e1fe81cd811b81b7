''' <summary>
''' Read-only view of the results report: the wall report, or the global-stability report in
''' that mode, the same choice the export to file makes.
''' </summary>
Partial Public Class Form_Output

#Region " Codice generato da Progettazione Windows Form "

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
    End Sub

#End Region

    Private Sub Form_Output_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Stringa As String

        Stringa = ""
        If (Modalita_Gstab = False) Then
            Stringa = STAMPA_RISULTATI()
        End If
        If (Modalita_Gstab = True) Then
            Stringa = STAMPA_RISULTATI_GSTAB()
        End If
        TextBox1.Text = Stringa
    End Sub

    Private Sub Form_Output_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Sizes come from the window's outer size, so the fixed margins of 32 and 74 pixels keep
        ' the box inside the frame.
        TextBox1.Width = Me.Width - 32
        TextBox1.Height = Me.Height - 74
    End Sub
End Class
