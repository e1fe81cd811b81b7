Partial Class Form4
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
    Friend WithEvents Label_Monte As System.Windows.Forms.Label
    Friend WithEvents Lbl_NMonte As System.Windows.Forms.Label
    Friend WithEvents NUD_Monte As System.Windows.Forms.NumericUpDown
    Friend WithEvents DataGridM As System.Windows.Forms.DataGrid
    Friend WithEvents Label_Valle As System.Windows.Forms.Label
    Friend WithEvents CB_Anteriore As System.Windows.Forms.CheckBox
    Friend WithEvents CB_SuFondazione As System.Windows.Forms.CheckBox
    Friend WithEvents Lbl_NValle As System.Windows.Forms.Label
    Friend WithEvents NUD_Valle As System.Windows.Forms.NumericUpDown
    Friend WithEvents DataGridV As System.Windows.Forms.DataGrid
    Friend WithEvents Label_Base As System.Windows.Forms.Label
    Friend WithEvents Lbl_GammaB As System.Windows.Forms.Label
    Friend WithEvents TBox_GammaB As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_CoeB As System.Windows.Forms.Label
    Friend WithEvents TBox_CoeB As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_PhiB As System.Windows.Forms.Label
    Friend WithEvents TBox_PhiB As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_AlphaM As System.Windows.Forms.Label
    Friend WithEvents TBox_AlphaM As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_AlphaV As System.Windows.Forms.Label
    Friend WithEvents TBox_AlphaV As System.Windows.Forms.TextBox
    Friend WithEvents Label_Falda As System.Windows.Forms.Label
    Friend WithEvents Lbl_Hw As System.Windows.Forms.Label
    Friend WithEvents TBox_Hw As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_HwA As System.Windows.Forms.Label
    Friend WithEvents TBox_HwA As System.Windows.Forms.TextBox
    Friend WithEvents Label_Passiva As System.Windows.Forms.Label
    Friend WithEvents CB_Passiva As System.Windows.Forms.CheckBox
    Friend WithEvents Lbl_fRp As System.Windows.Forms.Label
    Friend WithEvents TBox_fRp As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label_Monte = New System.Windows.Forms.Label
        Me.Lbl_NMonte = New System.Windows.Forms.Label
        Me.NUD_Monte = New System.Windows.Forms.NumericUpDown
        Me.DataGridM = New System.Windows.Forms.DataGrid
        Me.Label_Valle = New System.Windows.Forms.Label
        Me.CB_Anteriore = New System.Windows.Forms.CheckBox
        Me.CB_SuFondazione = New System.Windows.Forms.CheckBox
        Me.Lbl_NValle = New System.Windows.Forms.Label
        Me.NUD_Valle = New System.Windows.Forms.NumericUpDown
        Me.DataGridV = New System.Windows.Forms.DataGrid
        Me.Label_Base = New System.Windows.Forms.Label
        Me.Lbl_GammaB = New System.Windows.Forms.Label
        Me.TBox_GammaB = New System.Windows.Forms.TextBox
        Me.Lbl_CoeB = New System.Windows.Forms.Label
        Me.TBox_CoeB = New System.Windows.Forms.TextBox
        Me.Lbl_PhiB = New System.Windows.Forms.Label
        Me.TBox_PhiB = New System.Windows.Forms.TextBox
        Me.Lbl_AlphaM = New System.Windows.Forms.Label
        Me.TBox_AlphaM = New System.Windows.Forms.TextBox
        Me.Lbl_AlphaV = New System.Windows.Forms.Label
        Me.TBox_AlphaV = New System.Windows.Forms.TextBox
        Me.Label_Falda = New System.Windows.Forms.Label
        Me.Lbl_Hw = New System.Windows.Forms.Label
        Me.TBox_Hw = New System.Windows.Forms.TextBox
        Me.Lbl_HwA = New System.Windows.Forms.Label
        Me.TBox_HwA = New System.Windows.Forms.TextBox
        Me.Label_Passiva = New System.Windows.Forms.Label
        Me.CB_Passiva = New System.Windows.Forms.CheckBox
        Me.Lbl_fRp = New System.Windows.Forms.Label
        Me.TBox_fRp = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button_OK = New System.Windows.Forms.Button
        Me.Button_Cancel = New System.Windows.Forms.Button
        CType(Me.NUD_Monte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Valle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label_Monte
        '
        Me.Label_Monte.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Monte.ForeColor = System.Drawing.Color.Red
        Me.Label_Monte.Location = New System.Drawing.Point(8, 8)
        Me.Label_Monte.Name = "Label_Monte"
        Me.Label_Monte.Size = New System.Drawing.Size(300, 18)
        Me.Label_Monte.TabIndex = 20
        Me.Label_Monte.Text = "Strati di Terreno a Monte del Muro"
        '
        'Lbl_NMonte
        '
        Me.Lbl_NMonte.Location = New System.Drawing.Point(320, 8)
        Me.Lbl_NMonte.Name = "Lbl_NMonte"
        Me.Lbl_NMonte.Size = New System.Drawing.Size(90, 20)
        Me.Lbl_NMonte.TabIndex = 20
        Me.Lbl_NMonte.Text = "N. Strati:"
        Me.Lbl_NMonte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_Monte
        '
        Me.NUD_Monte.Location = New System.Drawing.Point(416, 8)
        Me.NUD_Monte.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_Monte.Name = "NUD_Monte"
        Me.NUD_Monte.Size = New System.Drawing.Size(56, 20)
        Me.NUD_Monte.TabIndex = 0
        Me.NUD_Monte.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'DataGridM
        '
        Me.DataGridM.AllowSorting = False
        Me.DataGridM.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridM.CaptionText = "Strato n.1 = il più basso, a partire dal piano di fondazione"
        Me.DataGridM.DataMember = ""
        Me.DataGridM.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridM.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridM.Location = New System.Drawing.Point(8, 34)
        Me.DataGridM.Name = "DataGridM"
        Me.DataGridM.PreferredColumnWidth = 85
        Me.DataGridM.PreferredRowHeight = 21
        Me.DataGridM.RowHeaderWidth = 15
        Me.DataGridM.Size = New System.Drawing.Size(464, 220)
        Me.DataGridM.TabIndex = 1
        '
        'Label_Valle
        '
        Me.Label_Valle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Valle.ForeColor = System.Drawing.Color.Green
        Me.Label_Valle.Location = New System.Drawing.Point(8, 268)
        Me.Label_Valle.Name = "Label_Valle"
        Me.Label_Valle.Size = New System.Drawing.Size(300, 18)
        Me.Label_Valle.TabIndex = 20
        Me.Label_Valle.Text = "Strati di Terreno a Valle del Muro"
        '
        'CB_Anteriore
        '
        Me.CB_Anteriore.Location = New System.Drawing.Point(8, 290)
        Me.CB_Anteriore.Name = "CB_Anteriore"
        Me.CB_Anteriore.Size = New System.Drawing.Size(300, 20)
        Me.CB_Anteriore.TabIndex = 2
        Me.CB_Anteriore.Text = "Considera il terreno a valle del muro"
        '
        'CB_SuFondazione
        '
        Me.CB_SuFondazione.Location = New System.Drawing.Point(8, 312)
        Me.CB_SuFondazione.Name = "CB_SuFondazione"
        Me.CB_SuFondazione.Size = New System.Drawing.Size(300, 20)
        Me.CB_SuFondazione.TabIndex = 3
        Me.CB_SuFondazione.Text = "Considera il terreno sulla fondazione di valle"
        '
        'Lbl_NValle
        '
        Me.Lbl_NValle.Location = New System.Drawing.Point(320, 312)
        Me.Lbl_NValle.Name = "Lbl_NValle"
        Me.Lbl_NValle.Size = New System.Drawing.Size(90, 20)
        Me.Lbl_NValle.TabIndex = 20
        Me.Lbl_NValle.Text = "N. Strati:"
        Me.Lbl_NValle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_Valle
        '
        Me.NUD_Valle.Location = New System.Drawing.Point(416, 312)
        Me.NUD_Valle.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_Valle.Name = "NUD_Valle"
        Me.NUD_Valle.Size = New System.Drawing.Size(56, 20)
        Me.NUD_Valle.TabIndex = 4
        Me.NUD_Valle.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'DataGridV
        '
        Me.DataGridV.AllowSorting = False
        Me.DataGridV.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridV.CaptionText = "Strato n.1 = il più basso, a partire dal piano di fondazione"
        Me.DataGridV.DataMember = ""
        Me.DataGridV.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridV.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridV.Location = New System.Drawing.Point(8, 338)
        Me.DataGridV.Name = "DataGridV"
        Me.DataGridV.PreferredColumnWidth = 85
        Me.DataGridV.PreferredRowHeight = 21
        Me.DataGridV.RowHeaderWidth = 15
        Me.DataGridV.Size = New System.Drawing.Size(464, 160)
        Me.DataGridV.TabIndex = 5
        '
        'Label_Base
        '
        Me.Label_Base.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Base.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label_Base.Location = New System.Drawing.Point(488, 8)
        Me.Label_Base.Name = "Label_Base"
        Me.Label_Base.Size = New System.Drawing.Size(300, 18)
        Me.Label_Base.TabIndex = 20
        Me.Label_Base.Text = "Terreno sotto la Fondazione"
        '
        'Lbl_GammaB
        '
        Me.Lbl_GammaB.Location = New System.Drawing.Point(488, 34)
        Me.Lbl_GammaB.Name = "Lbl_GammaB"
        Me.Lbl_GammaB.Size = New System.Drawing.Size(232, 20)
        Me.Lbl_GammaB.TabIndex = 20
        Me.Lbl_GammaB.Text = "P.S. (GammaB):"
        Me.Lbl_GammaB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_GammaB
        '
        Me.TBox_GammaB.Location = New System.Drawing.Point(728, 34)
        Me.TBox_GammaB.Name = "TBox_GammaB"
        Me.TBox_GammaB.Size = New System.Drawing.Size(72, 20)
        Me.TBox_GammaB.TabIndex = 6
        Me.TBox_GammaB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Lbl_CoeB
        '
        Me.Lbl_CoeB.Location = New System.Drawing.Point(488, 58)
        Me.Lbl_CoeB.Name = "Lbl_CoeB"
        Me.Lbl_CoeB.Size = New System.Drawing.Size(232, 20)
        Me.Lbl_CoeB.TabIndex = 20
        Me.Lbl_CoeB.Text = "Coesione (COEB):"
        Me.Lbl_CoeB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_CoeB
        '
        Me.TBox_CoeB.Location = New System.Drawing.Point(728, 58)
        Me.TBox_CoeB.Name = "TBox_CoeB"
        Me.TBox_CoeB.Size = New System.Drawing.Size(72, 20)
        Me.TBox_CoeB.TabIndex = 7
        Me.TBox_CoeB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Lbl_PhiB
        '
        Me.Lbl_PhiB.Location = New System.Drawing.Point(488, 82)
        Me.Lbl_PhiB.Name = "Lbl_PhiB"
        Me.Lbl_PhiB.Size = New System.Drawing.Size(232, 20)
        Me.Lbl_PhiB.TabIndex = 20
        Me.Lbl_PhiB.Text = "Angolo di attrito (PHIB) [°]:"
        Me.Lbl_PhiB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_PhiB
        '
        Me.TBox_PhiB.Location = New System.Drawing.Point(728, 82)
        Me.TBox_PhiB.Name = "TBox_PhiB"
        Me.TBox_PhiB.Size = New System.Drawing.Size(72, 20)
        Me.TBox_PhiB.TabIndex = 8
        Me.TBox_PhiB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Lbl_AlphaM
        '
        Me.Lbl_AlphaM.Location = New System.Drawing.Point(488, 106)
        Me.Lbl_AlphaM.Name = "Lbl_AlphaM"
        Me.Lbl_AlphaM.Size = New System.Drawing.Size(232, 20)
        Me.Lbl_AlphaM.TabIndex = 20
        Me.Lbl_AlphaM.Text = "Inclinazione di Monte (Alpha M) [°]:"
        Me.Lbl_AlphaM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_AlphaM
        '
        Me.TBox_AlphaM.Location = New System.Drawing.Point(728, 106)
        Me.TBox_AlphaM.Name = "TBox_AlphaM"
        Me.TBox_AlphaM.Size = New System.Drawing.Size(72, 20)
        Me.TBox_AlphaM.TabIndex = 9
        Me.TBox_AlphaM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Lbl_AlphaV
        '
        Me.Lbl_AlphaV.Location = New System.Drawing.Point(488, 130)
        Me.Lbl_AlphaV.Name = "Lbl_AlphaV"
        Me.Lbl_AlphaV.Size = New System.Drawing.Size(232, 20)
        Me.Lbl_AlphaV.TabIndex = 20
        Me.Lbl_AlphaV.Text = "Inclinazione di Valle (Alpha V) [°]:"
        Me.Lbl_AlphaV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_AlphaV
        '
        Me.TBox_AlphaV.Location = New System.Drawing.Point(728, 130)
        Me.TBox_AlphaV.Name = "TBox_AlphaV"
        Me.TBox_AlphaV.Size = New System.Drawing.Size(72, 20)
        Me.TBox_AlphaV.TabIndex = 10
        Me.TBox_AlphaV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label_Falda
        '
        Me.Label_Falda.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Falda.ForeColor = System.Drawing.Color.Blue
        Me.Label_Falda.Location = New System.Drawing.Point(488, 168)
        Me.Label_Falda.Name = "Label_Falda"
        Me.Label_Falda.Size = New System.Drawing.Size(300, 18)
        Me.Label_Falda.TabIndex = 20
        Me.Label_Falda.Text = "Falda"
        '
        'Lbl_Hw
        '
        Me.Lbl_Hw.Location = New System.Drawing.Point(488, 194)
        Me.Lbl_Hw.Name = "Lbl_Hw"
        Me.Lbl_Hw.Size = New System.Drawing.Size(232, 20)
        Me.Lbl_Hw.TabIndex = 20
        Me.Lbl_Hw.Text = "Altezza della falda a Monte (Hw M) [m]:"
        Me.Lbl_Hw.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_Hw
        '
        Me.TBox_Hw.Location = New System.Drawing.Point(728, 194)
        Me.TBox_Hw.Name = "TBox_Hw"
        Me.TBox_Hw.Size = New System.Drawing.Size(72, 20)
        Me.TBox_Hw.TabIndex = 11
        Me.TBox_Hw.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Lbl_HwA
        '
        Me.Lbl_HwA.Location = New System.Drawing.Point(488, 218)
        Me.Lbl_HwA.Name = "Lbl_HwA"
        Me.Lbl_HwA.Size = New System.Drawing.Size(232, 20)
        Me.Lbl_HwA.TabIndex = 20
        Me.Lbl_HwA.Text = "Altezza della falda a Valle (Hw V) [m]:"
        Me.Lbl_HwA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_HwA
        '
        Me.TBox_HwA.Location = New System.Drawing.Point(728, 218)
        Me.TBox_HwA.Name = "TBox_HwA"
        Me.TBox_HwA.Size = New System.Drawing.Size(72, 20)
        Me.TBox_HwA.TabIndex = 12
        Me.TBox_HwA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label_Passiva
        '
        Me.Label_Passiva.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Passiva.ForeColor = System.Drawing.Color.Maroon
        Me.Label_Passiva.Location = New System.Drawing.Point(488, 256)
        Me.Label_Passiva.Name = "Label_Passiva"
        Me.Label_Passiva.Size = New System.Drawing.Size(300, 18)
        Me.Label_Passiva.TabIndex = 20
        Me.Label_Passiva.Text = "Resistenza Passiva di Valle"
        '
        'CB_Passiva
        '
        Me.CB_Passiva.Location = New System.Drawing.Point(488, 280)
        Me.CB_Passiva.Name = "CB_Passiva"
        Me.CB_Passiva.Size = New System.Drawing.Size(312, 20)
        Me.CB_Passiva.TabIndex = 13
        Me.CB_Passiva.Text = "Considera la resistenza passiva del terreno di valle"
        '
        'Lbl_fRp
        '
        Me.Lbl_fRp.Location = New System.Drawing.Point(488, 304)
        Me.Lbl_fRp.Name = "Lbl_fRp"
        Me.Lbl_fRp.Size = New System.Drawing.Size(232, 20)
        Me.Lbl_fRp.TabIndex = 20
        Me.Lbl_fRp.Text = "Aliquota utilizzata (f_Rp):"
        Me.Lbl_fRp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_fRp
        '
        Me.TBox_fRp.Location = New System.Drawing.Point(728, 304)
        Me.TBox_fRp.Name = "TBox_fRp"
        Me.TBox_fRp.Size = New System.Drawing.Size(72, 20)
        Me.TBox_fRp.TabIndex = 14
        Me.TBox_fRp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.ForeColor = System.Drawing.Color.Maroon
        Me.Label1.Location = New System.Drawing.Point(488, 338)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(312, 132)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Label1"
        '
        'Button_OK
        '
        Me.Button_OK.Location = New System.Drawing.Point(600, 482)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(88, 32)
        Me.Button_OK.TabIndex = 15
        Me.Button_OK.Text = "OK"
        '
        'Button_Cancel
        '
        Me.Button_Cancel.Location = New System.Drawing.Point(712, 482)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(88, 32)
        Me.Button_Cancel.TabIndex = 16
        Me.Button_Cancel.Text = "Annulla"
        '
        'Form4
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(810, 540)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label_Monte)
        Me.Controls.Add(Me.Lbl_NMonte)
        Me.Controls.Add(Me.NUD_Monte)
        Me.Controls.Add(Me.DataGridM)
        Me.Controls.Add(Me.Label_Valle)
        Me.Controls.Add(Me.CB_Anteriore)
        Me.Controls.Add(Me.CB_SuFondazione)
        Me.Controls.Add(Me.Lbl_NValle)
        Me.Controls.Add(Me.NUD_Valle)
        Me.Controls.Add(Me.DataGridV)
        Me.Controls.Add(Me.Label_Base)
        Me.Controls.Add(Me.Lbl_GammaB)
        Me.Controls.Add(Me.TBox_GammaB)
        Me.Controls.Add(Me.Lbl_CoeB)
        Me.Controls.Add(Me.TBox_CoeB)
        Me.Controls.Add(Me.Lbl_PhiB)
        Me.Controls.Add(Me.TBox_PhiB)
        Me.Controls.Add(Me.Lbl_AlphaM)
        Me.Controls.Add(Me.TBox_AlphaM)
        Me.Controls.Add(Me.Lbl_AlphaV)
        Me.Controls.Add(Me.TBox_AlphaV)
        Me.Controls.Add(Me.Label_Falda)
        Me.Controls.Add(Me.Lbl_Hw)
        Me.Controls.Add(Me.TBox_Hw)
        Me.Controls.Add(Me.Lbl_HwA)
        Me.Controls.Add(Me.TBox_HwA)
        Me.Controls.Add(Me.Label_Passiva)
        Me.Controls.Add(Me.CB_Passiva)
        Me.Controls.Add(Me.Lbl_fRp)
        Me.Controls.Add(Me.TBox_fRp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.Button_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form4"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Strati di Terreno e Falda"
        Me.TopMost = True
        CType(Me.NUD_Monte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Valle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
