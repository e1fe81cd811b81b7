Partial Public Class Form_Dati

#Region " Codice generato da Progettazione Windows Form "

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
    End Sub

#End Region

    Private Sub Form_Dati_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Stringa As String

        Stringa = STAMPA_DATI()
        TextBox1.Text = Stringa
    End Sub

    Private Sub Form_Dati_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Sizes come from this window's outer size, so the fixed margins of 32 and 74 pixels
        ' keep the box inside the frame.
        TextBox1.Width = Me.Width - 32
        TextBox1.Height = Me.Height - 74
    End Sub

    Private Sub Form_Dati_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Repeated on activation so the box fits again whenever this window comes to the front.
        TextBox1.Width = Form.ActiveForm.Width - 32
        TextBox1.Height = Form.ActiveForm.Height - 74
    End Sub
End Class
