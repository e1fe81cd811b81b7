' A Windows Form whose designer section declares a picture box, a group box, nine radio buttons,
' sixteen labels and two text boxes as WithEvents fields, and whose private fields hold one
' Integer and seventeen Single values with a _tmp suffix. Construction runs the base Form
' constructor and then InitializeComponent, and Dispose releases the components container before
' handing off to the base class.
Partial Public Class Form3
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

    Public Sub New()
        ' The base Form is constructed first, so InitializeComponent works on a fully initialised
        ' form.
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione, dopo la chiamata a InitializeComponent

    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the call comes from finalization, and only the base class
        ' cleanup below runs.
        If disposing Then
            ' The container is Nothing when no designer component needed it, so this test avoids a
            ' NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both branches, so the form's window handle and child controls are
        ' released either way.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls through Handles clauses, and Friend exposes
    ''' them to other code in the same assembly.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Tipo_4 As System.Windows.Forms.RadioButton
    Friend WithEvents Tipo_3 As System.Windows.Forms.RadioButton
    Friend WithEvents Tipo_2 As System.Windows.Forms.RadioButton
    Friend WithEvents Tipo_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Tipo_5 As System.Windows.Forms.RadioButton
    Friend WithEvents Tipo_6 As System.Windows.Forms.RadioButton
    Friend WithEvents Tipo_7 As System.Windows.Forms.RadioButton
    Friend WithEvents Tipo_8 As System.Windows.Forms.RadioButton
    Friend WithEvents Tipo_9 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TBox_BaseFond As System.Windows.Forms.TextBox
    Friend WithEvents TBox_HFond As System.Windows.Forms.TextBox
#End Region

#Region "Variabili"
    ''' <summary>
    ''' These fields start at 0 and stay private to the form. As Single values they keep about seven
    ''' significant digits.
    ''' </summary>
    Private Tipologia_tmp As Integer
    Private B_Fond_tmp As Single
    Private H_Fond_tmp As Single
    Private S_Dente_tmp As Single
    Private S_DenteM_tmp As Single
    Private H_elev_tmp As Single
    Private i_elev_tmp As Single
    Private S_Testa_tmp As Single
    Private i_Post_tmp As Single
    Private S_Gradone_tmp As Single
    Private H_Gradone_tmp As Single
    Private Sb_Nervatura_tmp As Single
    Private St_Nervatura_tmp As Single
    Private H_Nervatura_tmp As Single
    Private Inter_Nervatura_tmp As Single
    Private SL_Nervatura_tmp As Single
    Private Gamma_Nervatura_tmp As Single
    Private Gamma_Materiale_tmp As Single


#End Region

End Class
