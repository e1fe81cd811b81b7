<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_TIR
    Inherits System.Windows.Forms.Form

    'Form sovrascrive il metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RB1 As System.Windows.Forms.RadioButton
    Friend WithEvents RB2 As System.Windows.Forms.RadioButton
    Friend WithEvents RB3 As System.Windows.Forms.RadioButton
    Friend WithEvents RB4 As System.Windows.Forms.RadioButton
    Friend WithEvents RB5 As System.Windows.Forms.RadioButton
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents L1 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Lb01 As System.Windows.Forms.Label
    Friend WithEvents TB_Rcal_Tir As System.Windows.Forms.TextBox
    Friend WithEvents RB6 As System.Windows.Forms.RadioButton
    Friend WithEvents TB_X As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

    ' NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    ' Può essere modificata in Progettazione Windows Form.  
    ' Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TB_Rcal_Tir = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RB6 = New System.Windows.Forms.RadioButton
        Me.RB5 = New System.Windows.Forms.RadioButton
        Me.RB4 = New System.Windows.Forms.RadioButton
        Me.RB3 = New System.Windows.Forms.RadioButton
        Me.RB2 = New System.Windows.Forms.RadioButton
        Me.RB1 = New System.Windows.Forms.RadioButton
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.L1 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Lb01 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TB_X = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 23)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Portata (Rcal)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Rcal_Tir
        '
        Me.TB_Rcal_Tir.Location = New System.Drawing.Point(120, 40)
        Me.TB_Rcal_Tir.Name = "TB_Rcal_Tir"
        Me.TB_Rcal_Tir.Size = New System.Drawing.Size(88, 22)
        Me.TB_Rcal_Tir.TabIndex = 2
        Me.TB_Rcal_Tir.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(216, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 23)
        Me.Label10.TabIndex = 3
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(256, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(296, 23)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "(Valore calcolato con i parametri caratteristici del terreno)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(24, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 23)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "TIRANTI"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RB6)
        Me.GroupBox1.Controls.Add(Me.RB5)
        Me.GroupBox1.Controls.Add(Me.RB4)
        Me.GroupBox1.Controls.Add(Me.RB3)
        Me.GroupBox1.Controls.Add(Me.RB2)
        Me.GroupBox1.Controls.Add(Me.RB1)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(208, 177)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Coeff. di Correlazione"
        '
        'RB6
        '
        Me.RB6.Location = New System.Drawing.Point(16, 147)
        Me.RB6.Name = "RB6"
        Me.RB6.Size = New System.Drawing.Size(184, 24)
        Me.RB6.TabIndex = 4
        Me.RB6.Text = "RadioButton6"
        '
        'RB5
        '
        Me.RB5.Location = New System.Drawing.Point(16, 120)
        Me.RB5.Name = "RB5"
        Me.RB5.Size = New System.Drawing.Size(184, 24)
        Me.RB5.TabIndex = 4
        Me.RB5.Text = "RadioButton5"
        '
        'RB4
        '
        Me.RB4.Location = New System.Drawing.Point(16, 96)
        Me.RB4.Name = "RB4"
        Me.RB4.Size = New System.Drawing.Size(184, 24)
        Me.RB4.TabIndex = 3
        Me.RB4.Text = "RadioButton4"
        '
        'RB3
        '
        Me.RB3.Location = New System.Drawing.Point(16, 72)
        Me.RB3.Name = "RB3"
        Me.RB3.Size = New System.Drawing.Size(184, 24)
        Me.RB3.TabIndex = 2
        Me.RB3.Text = "RadioButton3"
        '
        'RB2
        '
        Me.RB2.Location = New System.Drawing.Point(16, 48)
        Me.RB2.Name = "RB2"
        Me.RB2.Size = New System.Drawing.Size(184, 24)
        Me.RB2.TabIndex = 1
        Me.RB2.Text = "RadioButton2"
        '
        'RB1
        '
        Me.RB1.Location = New System.Drawing.Point(16, 24)
        Me.RB1.Name = "RB1"
        Me.RB1.Size = New System.Drawing.Size(184, 24)
        Me.RB1.TabIndex = 0
        Me.RB1.Text = "RadioButton1"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label16.Location = New System.Drawing.Point(232, 88)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(29, 22)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = "x="
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(416, 128)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(152, 23)
        Me.Label17.TabIndex = 42
        Me.Label17.Text = "Portata Caratteristica"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(296, 200)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(48, 32)
        Me.ButtonOk.TabIndex = 50
        Me.ButtonOk.Text = "Ok"
        '
        'L1
        '
        Me.L1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.L1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.L1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L1.Location = New System.Drawing.Point(288, 128)
        Me.L1.Name = "L1"
        Me.L1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L1.Size = New System.Drawing.Size(72, 26)
        Me.L1.TabIndex = 52
        Me.L1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(240, 128)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 23)
        Me.Label24.TabIndex = 55
        Me.Label24.Text = "RTk"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lb01
        '
        Me.Lb01.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb01.Location = New System.Drawing.Point(368, 128)
        Me.Lb01.Name = "Lb01"
        Me.Lb01.Size = New System.Drawing.Size(32, 23)
        Me.Lb01.TabIndex = 58
        Me.Lb01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(312, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(213, 23)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "NTC08 (Tab. 6.6.II e 6.6.III)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_X
        '
        Me.TB_X.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_X.Enabled = False
        Me.TB_X.Location = New System.Drawing.Point(261, 88)
        Me.TB_X.Name = "TB_X"
        Me.TB_X.Size = New System.Drawing.Size(47, 22)
        Me.TB_X.TabIndex = 79
        '
        'Form_TIR
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(680, 269)
        Me.ControlBox = False
        Me.Controls.Add(Me.TB_X)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Lb01)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.L1)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TB_Rcal_Tir)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Form_TIR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Capacità Portante Tiranti"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
