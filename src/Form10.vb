''' <summary>
''' Read-only view of Scritta_Dettagli: the details, the summary or the section query that the
''' caller built. A new window opens on every request, so several can be open at once.
''' </summary>
Partial Public Class Form10

#Region " Codice generato da Progettazione Windows Form "

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
    End Sub

#End Region

    ''' <summary>
    ''' The text is read on Load, not in New, because two callers create the window before they
    ''' fill Scritta_Dettagli; all of them fill it before Show.
    ''' </summary>
    Private Sub Form10_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = Scritta_Dettagli
    End Sub

    Private Sub Form10_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Sizes come from the window's outer size, so the fixed margins of 32 and 74 pixels keep
        ' the box inside the frame.
        TextBox1.Width = Me.Width - 32
        TextBox1.Height = Me.Height - 74
    End Sub
End Class
