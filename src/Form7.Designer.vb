Partial Class Form7
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Windows Form Designer
    'Può essere modificata in Windows Form Designer.  
    'Non modificarla mediante l'editor del codice.
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_t As System.Windows.Forms.RadioButton
    Friend WithEvents RB_kg As System.Windows.Forms.RadioButton
    Friend WithEvents RB_kN As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_Ka As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Ko As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_App1 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_App2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TB_fV As System.Windows.Forms.TextBox
    Friend WithEvents TB_fB As System.Windows.Forms.TextBox
    Friend WithEvents TB_cB As System.Windows.Forms.TextBox
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RB_t = New System.Windows.Forms.RadioButton
        Me.RB_kg = New System.Windows.Forms.RadioButton
        Me.RB_kN = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RB_Ka = New System.Windows.Forms.RadioButton
        Me.RB_Ko = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RB_App1 = New System.Windows.Forms.RadioButton
        Me.RB_App2 = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TB_fV = New System.Windows.Forms.TextBox
        Me.TB_fB = New System.Windows.Forms.TextBox
        Me.TB_cB = New System.Windows.Forms.TextBox
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RB_t)
        Me.GroupBox1.Controls.Add(Me.RB_kg)
        Me.GroupBox1.Controls.Add(Me.RB_kN)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(180, 104)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Unità di Misura"
        '
        'RB_t
        '
        Me.RB_t.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_t.Location = New System.Drawing.Point(16, 24)
        Me.RB_t.Name = "RB_t"
        Me.RB_t.Size = New System.Drawing.Size(150, 22)
        Me.RB_t.TabIndex = 0
        Me.RB_t.Text = "[t] - [m]"
        '
        'RB_kg
        '
        Me.RB_kg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_kg.Location = New System.Drawing.Point(16, 48)
        Me.RB_kg.Name = "RB_kg"
        Me.RB_kg.Size = New System.Drawing.Size(150, 22)
        Me.RB_kg.TabIndex = 1
        Me.RB_kg.Text = "[kg] - [m]"
        '
        'RB_kN
        '
        Me.RB_kN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_kN.Location = New System.Drawing.Point(16, 72)
        Me.RB_kN.Name = "RB_kN"
        Me.RB_kN.Size = New System.Drawing.Size(150, 22)
        Me.RB_kN.TabIndex = 2
        Me.RB_kN.Text = "[kN] - [m]"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RB_Ka)
        Me.GroupBox2.Controls.Add(Me.RB_Ko)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(212, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(220, 104)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Spinte del Terreno"
        '
        'RB_Ka
        '
        Me.RB_Ka.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_Ka.Location = New System.Drawing.Point(16, 32)
        Me.RB_Ka.Name = "RB_Ka"
        Me.RB_Ka.Size = New System.Drawing.Size(190, 22)
        Me.RB_Ka.TabIndex = 0
        Me.RB_Ka.Text = "Spinta Attiva (Ka)"
        '
        'RB_Ko
        '
        Me.RB_Ko.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_Ko.Location = New System.Drawing.Point(16, 60)
        Me.RB_Ko.Name = "RB_Ko"
        Me.RB_Ko.Size = New System.Drawing.Size(190, 22)
        Me.RB_Ko.TabIndex = 1
        Me.RB_Ko.Text = "Spinta a Riposo (Ko)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RB_App1)
        Me.GroupBox3.Controls.Add(Me.RB_App2)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(16, 132)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(416, 80)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Approccio di Calcolo"
        '
        'RB_App1
        '
        Me.RB_App1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_App1.Location = New System.Drawing.Point(16, 24)
        Me.RB_App1.Name = "RB_App1"
        Me.RB_App1.Size = New System.Drawing.Size(380, 22)
        Me.RB_App1.TabIndex = 0
        Me.RB_App1.Text = "Approccio1: (A1+M1+R1)+(A2+M2+R2)"
        '
        'RB_App2
        '
        Me.RB_App2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_App2.Location = New System.Drawing.Point(16, 48)
        Me.RB_App2.Name = "RB_App2"
        Me.RB_App2.Size = New System.Drawing.Size(380, 22)
        Me.RB_App2.TabIndex = 1
        Me.RB_App2.Text = "Approccio2: (A1+M1+R3)"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.TB_fV)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.TB_fB)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.TB_cB)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(16, 224)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(416, 116)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Aliquote di Resistenza"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Aliquota attrito terra-muro  (δ / φ)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_fV
        '
        Me.TB_fV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_fV.Location = New System.Drawing.Point(332, 26)
        Me.TB_fV.Name = "TB_fV"
        Me.TB_fV.Size = New System.Drawing.Size(64, 20)
        Me.TB_fV.TabIndex = 1
        Me.TB_fV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(300, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Aliquota attrito in fondazione"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_fB
        '
        Me.TB_fB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_fB.Location = New System.Drawing.Point(332, 54)
        Me.TB_fB.Name = "TB_fB"
        Me.TB_fB.Size = New System.Drawing.Size(64, 20)
        Me.TB_fB.TabIndex = 3
        Me.TB_fB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(300, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Aliquota coesione in fondazione"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_cB
        '
        Me.TB_cB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_cB.Location = New System.Drawing.Point(332, 82)
        Me.TB_cB.Name = "TB_cB"
        Me.TB_cB.Size = New System.Drawing.Size(64, 20)
        Me.TB_cB.TabIndex = 5
        Me.TB_cB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(368, 352)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(64, 40)
        Me.ButtonOk.TabIndex = 4
        Me.ButtonOk.Text = "OK"
        '
        'Form7
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(448, 420)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.ButtonOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "Form7"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Opzioni di Calcolo"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
