Partial Class FormTitoli
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TB_Titolo1 As System.Windows.Forms.TextBox
    Friend WithEvents TB_Titolo2 As System.Windows.Forms.TextBox
    Friend WithEvents TB_Titolo3 As System.Windows.Forms.TextBox
    Friend WithEvents TB_Titolo4 As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TB_Titolo1 = New System.Windows.Forms.TextBox
        Me.TB_Titolo2 = New System.Windows.Forms.TextBox
        Me.TB_Titolo3 = New System.Windows.Forms.TextBox
        Me.TB_Titolo4 = New System.Windows.Forms.TextBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(163, 20)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Intestazioni Stampe:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TB_Titolo1
        '
        Me.TB_Titolo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Titolo1.Location = New System.Drawing.Point(16, 32)
        Me.TB_Titolo1.Name = "TB_Titolo1"
        Me.TB_Titolo1.Size = New System.Drawing.Size(555, 23)
        Me.TB_Titolo1.TabIndex = 20
        Me.TB_Titolo1.TabStop = False
        Me.TB_Titolo1.Text = ""
        '
        'TB_Titolo2
        '
        Me.TB_Titolo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Titolo2.Location = New System.Drawing.Point(16, 56)
        Me.TB_Titolo2.Name = "TB_Titolo2"
        Me.TB_Titolo2.Size = New System.Drawing.Size(555, 20)
        Me.TB_Titolo2.TabIndex = 19
        Me.TB_Titolo2.TabStop = False
        Me.TB_Titolo2.Text = ""
        '
        'TB_Titolo3
        '
        Me.TB_Titolo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Titolo3.Location = New System.Drawing.Point(16, 80)
        Me.TB_Titolo3.Name = "TB_Titolo3"
        Me.TB_Titolo3.Size = New System.Drawing.Size(555, 20)
        Me.TB_Titolo3.TabIndex = 17
        Me.TB_Titolo3.TabStop = False
        Me.TB_Titolo3.Text = ""
        '
        'TB_Titolo4
        '
        Me.TB_Titolo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Titolo4.Location = New System.Drawing.Point(16, 104)
        Me.TB_Titolo4.Name = "TB_Titolo4"
        Me.TB_Titolo4.Size = New System.Drawing.Size(555, 20)
        Me.TB_Titolo4.TabIndex = 18
        Me.TB_Titolo4.TabStop = False
        Me.TB_Titolo4.Text = ""
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(268, 144)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(64, 40)
        Me.Button4.TabIndex = 23
        Me.Button4.Text = "OK"
        '
        'FormTitoli
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(600, 194)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TB_Titolo1)
        Me.Controls.Add(Me.TB_Titolo2)
        Me.Controls.Add(Me.TB_Titolo3)
        Me.Controls.Add(Me.TB_Titolo4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "FormTitoli"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Intestazioni Stampe"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
