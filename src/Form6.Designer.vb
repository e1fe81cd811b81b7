Partial Class Form6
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
    Friend WithEvents DataGridX As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridY As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridC As System.Windows.Forms.DataGrid
    Friend WithEvents ContextMenuX As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuX1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuX2 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuY As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuY1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuY2 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuC As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuC1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuC2 As System.Windows.Forms.MenuItem
    Friend WithEvents Label_FX As System.Windows.Forms.Label
    Friend WithEvents Label_FY As System.Windows.Forms.Label
    Friend WithEvents Label_Ce As System.Windows.Forms.Label
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TBox_Sovra As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TBox_x1 As System.Windows.Forms.TextBox
    Friend WithEvents TBox_x2 As System.Windows.Forms.TextBox
    Friend WithEvents TBox_TipoSovra As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_x1 As System.Windows.Forms.Label
    Friend WithEvents Lbl_x2 As System.Windows.Forms.Label
    Friend WithEvents Lbl_q As System.Windows.Forms.Label
    Friend WithEvents Lbl_Tipo As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TBox_Csi2Sovra As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TBox_Csi2Qvalle As System.Windows.Forms.TextBox
    Friend WithEvents TBox_TipoQvalle As System.Windows.Forms.TextBox
    Friend WithEvents TBox_Qvalle As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DataGridX = New System.Windows.Forms.DataGrid
        Me.ContextMenuX = New System.Windows.Forms.ContextMenu
        Me.MenuX1 = New System.Windows.Forms.MenuItem
        Me.MenuX2 = New System.Windows.Forms.MenuItem
        Me.DataGridY = New System.Windows.Forms.DataGrid
        Me.ContextMenuY = New System.Windows.Forms.ContextMenu
        Me.MenuY1 = New System.Windows.Forms.MenuItem
        Me.MenuY2 = New System.Windows.Forms.MenuItem
        Me.DataGridC = New System.Windows.Forms.DataGrid
        Me.ContextMenuC = New System.Windows.Forms.ContextMenu
        Me.MenuC1 = New System.Windows.Forms.MenuItem
        Me.MenuC2 = New System.Windows.Forms.MenuItem
        Me.Label_FX = New System.Windows.Forms.Label
        Me.Label_FY = New System.Windows.Forms.Label
        Me.Label_Ce = New System.Windows.Forms.Label
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TBox_Sovra = New System.Windows.Forms.TextBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TBox_x1 = New System.Windows.Forms.TextBox
        Me.TBox_x2 = New System.Windows.Forms.TextBox
        Me.TBox_TipoSovra = New System.Windows.Forms.TextBox
        Me.Lbl_x1 = New System.Windows.Forms.Label
        Me.Lbl_x2 = New System.Windows.Forms.Label
        Me.Lbl_q = New System.Windows.Forms.Label
        Me.Lbl_Tipo = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TBox_Csi2Sovra = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TBox_Csi2Qvalle = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TBox_TipoQvalle = New System.Windows.Forms.TextBox
        Me.TBox_Qvalle = New System.Windows.Forms.TextBox
        CType(Me.DataGridX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridX
        '
        Me.DataGridX.AllowSorting = False
        Me.DataGridX.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridX.CaptionText = "Forze Orizzontali (X)"
        Me.DataGridX.ContextMenu = Me.ContextMenuX
        Me.DataGridX.DataMember = ""
        Me.DataGridX.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridX.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridX.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.DataGridX.Location = New System.Drawing.Point(8, 25)
        Me.DataGridX.Name = "DataGridX"
        Me.DataGridX.PreferredColumnWidth = 85
        Me.DataGridX.PreferredRowHeight = 21
        Me.DataGridX.RowHeaderWidth = 15
        Me.DataGridX.Size = New System.Drawing.Size(450, 132)
        Me.DataGridX.TabIndex = 0
        '
        'ContextMenuX
        '
        Me.ContextMenuX.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuX1, Me.MenuX2})
        '
        'MenuX1
        '
        Me.MenuX1.Index = 0
        Me.MenuX1.Text = "Inserisci"
        '
        'MenuX2
        '
        Me.MenuX2.Index = 1
        Me.MenuX2.Text = "Elimina"
        '
        'DataGridY
        '
        Me.DataGridY.AllowSorting = False
        Me.DataGridY.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridY.CaptionText = "Forze Verticali (Y)"
        Me.DataGridY.ContextMenu = Me.ContextMenuY
        Me.DataGridY.DataMember = ""
        Me.DataGridY.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridY.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridY.Location = New System.Drawing.Point(8, 184)
        Me.DataGridY.Name = "DataGridY"
        Me.DataGridY.PreferredColumnWidth = 85
        Me.DataGridY.PreferredRowHeight = 21
        Me.DataGridY.RowHeaderWidth = 15
        Me.DataGridY.Size = New System.Drawing.Size(450, 132)
        Me.DataGridY.TabIndex = 1
        '
        'ContextMenuY
        '
        Me.ContextMenuY.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuY1, Me.MenuY2})
        '
        'MenuY1
        '
        Me.MenuY1.Index = 0
        Me.MenuY1.Text = "Inserisci"
        '
        'MenuY2
        '
        Me.MenuY2.Index = 1
        Me.MenuY2.Text = "Elimina"
        '
        'DataGridC
        '
        Me.DataGridC.AllowSorting = False
        Me.DataGridC.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridC.CaptionText = "Coppie Concentrate (C)"
        Me.DataGridC.ContextMenu = Me.ContextMenuC
        Me.DataGridC.DataMember = ""
        Me.DataGridC.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridC.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridC.Location = New System.Drawing.Point(8, 344)
        Me.DataGridC.Name = "DataGridC"
        Me.DataGridC.PreferredColumnWidth = 85
        Me.DataGridC.PreferredRowHeight = 21
        Me.DataGridC.RowHeaderWidth = 15
        Me.DataGridC.Size = New System.Drawing.Size(450, 132)
        Me.DataGridC.TabIndex = 2
        '
        'ContextMenuC
        '
        Me.ContextMenuC.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuC1, Me.MenuC2})
        '
        'MenuC1
        '
        Me.MenuC1.Index = 0
        Me.MenuC1.Text = "Inserisci"
        '
        'MenuC2
        '
        Me.MenuC2.Index = 1
        Me.MenuC2.Text = "Elimina"
        '
        'Label_FX
        '
        Me.Label_FX.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_FX.ForeColor = System.Drawing.Color.Red
        Me.Label_FX.Location = New System.Drawing.Point(8, 8)
        Me.Label_FX.Name = "Label_FX"
        Me.Label_FX.Size = New System.Drawing.Size(248, 18)
        Me.Label_FX.TabIndex = 8
        Me.Label_FX.Text = "Forze Orizzontali    (F X)"
        '
        'Label_FY
        '
        Me.Label_FY.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_FY.ForeColor = System.Drawing.Color.Green
        Me.Label_FY.Location = New System.Drawing.Point(8, 168)
        Me.Label_FY.Name = "Label_FY"
        Me.Label_FY.Size = New System.Drawing.Size(248, 18)
        Me.Label_FY.TabIndex = 8
        Me.Label_FY.Text = "Forze Verticali    (F Y)"
        '
        'Label_Ce
        '
        Me.Label_Ce.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Ce.ForeColor = System.Drawing.Color.Blue
        Me.Label_Ce.Location = New System.Drawing.Point(8, 328)
        Me.Label_Ce.Name = "Label_Ce"
        Me.Label_Ce.Size = New System.Drawing.Size(248, 18)
        Me.Label_Ce.TabIndex = 8
        Me.Label_Ce.Text = "Coppie Concentrate    (C e)"
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(16, 576)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(48, 32)
        Me.ButtonOk.TabIndex = 8
        Me.ButtonOk.Text = "Ok"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(472, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(416, 352)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(472, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Nota:"
        '
        'TBox_Sovra
        '
        Me.TBox_Sovra.ForeColor = System.Drawing.Color.Black
        Me.TBox_Sovra.Location = New System.Drawing.Point(248, 512)
        Me.TBox_Sovra.Name = "TBox_Sovra"
        Me.TBox_Sovra.Size = New System.Drawing.Size(72, 20)
        Me.TBox_Sovra.TabIndex = 6
        Me.TBox_Sovra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(336, 0)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(100, 21)
        Me.ComboBox1.TabIndex = 18
        Me.ComboBox1.Visible = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(8, 512)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(224, 18)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Sovraccarico sulla Superficie (q) :"
        '
        'TBox_x1
        '
        Me.TBox_x1.ForeColor = System.Drawing.Color.Black
        Me.TBox_x1.Location = New System.Drawing.Point(528, 512)
        Me.TBox_x1.Name = "TBox_x1"
        Me.TBox_x1.Size = New System.Drawing.Size(64, 20)
        Me.TBox_x1.TabIndex = 4
        Me.TBox_x1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TBox_x1.Visible = False
        '
        'TBox_x2
        '
        Me.TBox_x2.ForeColor = System.Drawing.Color.Black
        Me.TBox_x2.Location = New System.Drawing.Point(600, 512)
        Me.TBox_x2.Name = "TBox_x2"
        Me.TBox_x2.Size = New System.Drawing.Size(64, 20)
        Me.TBox_x2.TabIndex = 5
        Me.TBox_x2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TBox_x2.Visible = False
        '
        'TBox_TipoSovra
        '
        Me.TBox_TipoSovra.ForeColor = System.Drawing.Color.Black
        Me.TBox_TipoSovra.Location = New System.Drawing.Point(328, 512)
        Me.TBox_TipoSovra.Name = "TBox_TipoSovra"
        Me.TBox_TipoSovra.Size = New System.Drawing.Size(112, 20)
        Me.TBox_TipoSovra.TabIndex = 7
        Me.TBox_TipoSovra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Lbl_x1
        '
        Me.Lbl_x1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_x1.ForeColor = System.Drawing.Color.Black
        Me.Lbl_x1.Location = New System.Drawing.Point(528, 488)
        Me.Lbl_x1.Name = "Lbl_x1"
        Me.Lbl_x1.Size = New System.Drawing.Size(64, 18)
        Me.Lbl_x1.TabIndex = 8
        Me.Lbl_x1.Text = "x1 [m]"
        Me.Lbl_x1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Lbl_x1.Visible = False
        '
        'Lbl_x2
        '
        Me.Lbl_x2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_x2.ForeColor = System.Drawing.Color.Black
        Me.Lbl_x2.Location = New System.Drawing.Point(600, 488)
        Me.Lbl_x2.Name = "Lbl_x2"
        Me.Lbl_x2.Size = New System.Drawing.Size(64, 18)
        Me.Lbl_x2.TabIndex = 8
        Me.Lbl_x2.Text = "x2 [m]"
        Me.Lbl_x2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Lbl_x2.Visible = False
        '
        'Lbl_q
        '
        Me.Lbl_q.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_q.ForeColor = System.Drawing.Color.Black
        Me.Lbl_q.Location = New System.Drawing.Point(248, 488)
        Me.Lbl_q.Name = "Lbl_q"
        Me.Lbl_q.Size = New System.Drawing.Size(72, 18)
        Me.Lbl_q.TabIndex = 8
        Me.Lbl_q.Text = "Q"
        Me.Lbl_q.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Tipo
        '
        Me.Lbl_Tipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Tipo.ForeColor = System.Drawing.Color.Black
        Me.Lbl_Tipo.Location = New System.Drawing.Point(328, 488)
        Me.Lbl_Tipo.Name = "Lbl_Tipo"
        Me.Lbl_Tipo.Size = New System.Drawing.Size(112, 18)
        Me.Lbl_Tipo.TabIndex = 8
        Me.Lbl_Tipo.Text = "Tipo"
        Me.Lbl_Tipo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Maroon
        Me.Label4.Location = New System.Drawing.Point(528, 466)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(360, 124)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Label4"
        '
        'TBox_Csi2Sovra
        '
        Me.TBox_Csi2Sovra.ForeColor = System.Drawing.Color.Black
        Me.TBox_Csi2Sovra.Location = New System.Drawing.Point(448, 512)
        Me.TBox_Csi2Sovra.Name = "TBox_Csi2Sovra"
        Me.TBox_Csi2Sovra.Size = New System.Drawing.Size(72, 20)
        Me.TBox_Csi2Sovra.TabIndex = 20
        Me.TBox_Csi2Sovra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(456, 488)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 18)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Csi_2"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBox_Csi2Qvalle
        '
        Me.TBox_Csi2Qvalle.ForeColor = System.Drawing.Color.Black
        Me.TBox_Csi2Qvalle.Location = New System.Drawing.Point(448, 544)
        Me.TBox_Csi2Qvalle.Name = "TBox_Csi2Qvalle"
        Me.TBox_Csi2Qvalle.Size = New System.Drawing.Size(72, 20)
        Me.TBox_Csi2Qvalle.TabIndex = 20
        Me.TBox_Csi2Qvalle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Green
        Me.Label6.Location = New System.Drawing.Point(8, 544)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(224, 18)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Sovracc. sul Terreno di valle (qv) :"
        '
        'TBox_TipoQvalle
        '
        Me.TBox_TipoQvalle.ForeColor = System.Drawing.Color.Black
        Me.TBox_TipoQvalle.Location = New System.Drawing.Point(328, 544)
        Me.TBox_TipoQvalle.Name = "TBox_TipoQvalle"
        Me.TBox_TipoQvalle.Size = New System.Drawing.Size(112, 20)
        Me.TBox_TipoQvalle.TabIndex = 7
        Me.TBox_TipoQvalle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBox_Qvalle
        '
        Me.TBox_Qvalle.ForeColor = System.Drawing.Color.Black
        Me.TBox_Qvalle.Location = New System.Drawing.Point(248, 544)
        Me.TBox_Qvalle.Name = "TBox_Qvalle"
        Me.TBox_Qvalle.Size = New System.Drawing.Size(72, 20)
        Me.TBox_Qvalle.TabIndex = 6
        Me.TBox_Qvalle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Form6
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(894, 617)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TBox_Csi2Sovra)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.TBox_Sovra)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.Label_FX)
        Me.Controls.Add(Me.DataGridC)
        Me.Controls.Add(Me.DataGridY)
        Me.Controls.Add(Me.DataGridX)
        Me.Controls.Add(Me.Label_FY)
        Me.Controls.Add(Me.Label_Ce)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TBox_x1)
        Me.Controls.Add(Me.TBox_x2)
        Me.Controls.Add(Me.TBox_TipoSovra)
        Me.Controls.Add(Me.Lbl_x1)
        Me.Controls.Add(Me.Lbl_x2)
        Me.Controls.Add(Me.Lbl_q)
        Me.Controls.Add(Me.Lbl_Tipo)
        Me.Controls.Add(Me.TBox_Csi2Qvalle)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TBox_TipoQvalle)
        Me.Controls.Add(Me.TBox_Qvalle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "Form6"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Carichi esterni Applicati al Muro"
        Me.TopMost = True
        CType(Me.DataGridX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
