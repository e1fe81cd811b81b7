Public Class FormTitoli

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Copies the four text boxes into Titolo1 through Titolo4, then hides whichever form is
    ''' currently active instead of closing it.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Titolo1 = TB_Titolo1.Text
        Titolo2 = TB_Titolo2.Text
        Titolo3 = TB_Titolo3.Text
        Titolo4 = TB_Titolo4.Text
        Form.ActiveForm.Visible = False
    End Sub

    ''' <summary>
    ''' Fills the boxes from Titolo1 through Titolo4 when the form loads, so editing starts from the
    ''' titles currently held.
    ''' </summary>
    Private Sub FormTitoli_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TB_Titolo1.Text = Titolo1
        TB_Titolo2.Text = Titolo2
        TB_Titolo3.Text = Titolo3
        TB_Titolo4.Text = Titolo4
    End Sub

    ''' <summary>
    ''' Enter (character 13) is marked handled so the box does not process it further, and focus
    ''' moves to the next title box; the four handlers form the cycle 1, 2, 3, 4, 1.
    ''' </summary>
    Private Sub TB_Titolo1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Titolo1.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_Titolo2.Focus()
        End If
    End Sub

    Private Sub TB_Titolo2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Titolo2.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_Titolo3.Focus()
        End If
    End Sub

    Private Sub TB_Titolo3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Titolo3.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_Titolo4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the last box wraps focus back to the first, so the titles are only saved by
    ''' clicking Button4.
    ''' </summary>
    Private Sub TB_Titolo4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Titolo4.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_Titolo1.Focus()
        End If
    End Sub

End Class
