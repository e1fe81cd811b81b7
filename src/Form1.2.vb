Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for the file dialogs and printing dialogs
    ''' this form uses.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        ' Uses the My.Forms default instance rather than a new Form1, so code reaching
        ' My.Forms.Form1 gets this same window; closing it ends the message loop and the program.
        Application.Run(My.Forms.Form1)
    End Sub

#Region " Codice generato da Progettazione Windows Form "

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent

    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from the finalizer
        ' path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed whether or not disposing is True.
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox

#End Region

    Public Pagina_Anteprima As Integer = 0
    ' Codice per Ridimensionamento e Scaling
    Dim ridimensiona As Integer = 0
    ''' <summary>
    ''' A VB array bound is the upper index, so each of these holds 10 flags, indices 0 to 9.
    ''' </summary>
    Dim Chk_Visualizzazione(9) As Boolean
    Dim Chk_Visualizzazione1(9) As Boolean
    ''' <summary>
    ''' Bound 11 gives 12 flags, indices 0 to 11.
    ''' </summary>
    Dim Chk_Dettagli(11) As Boolean
    ''' <summary>
    ''' Field initializers run after MyBase.New and before InitializeComponent, so one Form7 exists
    ''' for each Form1 before any control does.
    ''' </summary>
    Dim Frm7 As New Form7
    ''' <summary>
    ''' Bound 5 gives 6 values, indices 0 to 5.
    ''' </summary>
    Dim Chk_Vedi(5) As Integer

End Class
