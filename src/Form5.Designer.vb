<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form5
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents TB_Xv As System.Windows.Forms.TextBox
    Friend WithEvents TB_Xm As System.Windows.Forms.TextBox
    Friend WithEvents TB_iv As System.Windows.Forms.TextBox
    Friend WithEvents TB_im As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents TB_Xtir As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TB_Ytir As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TB_alphatir As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TB_inttir As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents BT_Genera_Pali As System.Windows.Forms.Button
    Friend WithEvents LB_R3_Lt As System.Windows.Forms.Label
    Friend WithEvents LB_R2_Lt As System.Windows.Forms.Label
    Friend WithEvents LB_R1_Lt As System.Windows.Forms.Label
    Friend WithEvents LB_R3_Lc As System.Windows.Forms.Label
    Friend WithEvents LB_R2_Lc As System.Windows.Forms.Label
    Friend WithEvents LB_R1_Lc As System.Windows.Forms.Label
    Friend WithEvents LB_R3_base As System.Windows.Forms.Label
    Friend WithEvents LB_R2_base As System.Windows.Forms.Label
    Friend WithEvents LB_R1_base As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents LB_R3_Tir As System.Windows.Forms.Label
    Friend WithEvents TB_Rk_Tirante As System.Windows.Forms.TextBox
    Friend WithEvents BT_Genera_Tiranti As System.Windows.Forms.Button
    Friend WithEvents TB_TiroIni As System.Windows.Forms.TextBox
    Friend WithEvents LBL_Tini As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TB_RkL_PaliV As System.Windows.Forms.TextBox
    Friend WithEvents TB_RkB_PaliV As System.Windows.Forms.TextBox
    Friend WithEvents TB_RkT_PaliV As System.Windows.Forms.TextBox
    Friend WithEvents TB_RkT_PaliM As System.Windows.Forms.TextBox
    Friend WithEvents TB_RkL_PaliM As System.Windows.Forms.TextBox
    Friend WithEvents TB_RkB_PaliM As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.TB_Xv = New System.Windows.Forms.TextBox()
        Me.TB_Xm = New System.Windows.Forms.TextBox()
        Me.TB_iv = New System.Windows.Forms.TextBox()
        Me.TB_im = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.TB_Xtir = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TB_Ytir = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TB_alphatir = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TB_inttir = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TB_Rk_Tirante = New System.Windows.Forms.TextBox()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TB_RkL_PaliV = New System.Windows.Forms.TextBox()
        Me.TB_RkB_PaliV = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TB_RkT_PaliV = New System.Windows.Forms.TextBox()
        Me.BT_Genera_Pali = New System.Windows.Forms.Button()
        Me.LB_R3_Lt = New System.Windows.Forms.Label()
        Me.LB_R2_Lt = New System.Windows.Forms.Label()
        Me.LB_R1_Lt = New System.Windows.Forms.Label()
        Me.LB_R3_Lc = New System.Windows.Forms.Label()
        Me.LB_R2_Lc = New System.Windows.Forms.Label()
        Me.LB_R1_Lc = New System.Windows.Forms.Label()
        Me.LB_R3_base = New System.Windows.Forms.Label()
        Me.LB_R2_base = New System.Windows.Forms.Label()
        Me.LB_R1_base = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.LB_R3_Tir = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.BT_Genera_Tiranti = New System.Windows.Forms.Button()
        Me.TB_TiroIni = New System.Windows.Forms.TextBox()
        Me.LBL_Tini = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TB_RkT_PaliM = New System.Windows.Forms.TextBox()
        Me.TB_RkL_PaliM = New System.Windows.Forms.TextBox()
        Me.TB_RkB_PaliM = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(256, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(344, 264)
        Me.PictureBox1.TabIndex = 19
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(376, 360)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 15)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Pali di VALLE"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(504, 360)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 15)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Pali di MONTE"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(240, 384)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 20)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Coordinata      X [m]"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(240, 408)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 20)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Interasse            [m]"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(24, 352)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(63, 69)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pali"
        '
        'RadioButton1
        '
        Me.RadioButton1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(9, 18)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(45, 16)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Si    "
        '
        'RadioButton2
        '
        Me.RadioButton2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(9, 45)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(45, 16)
        Me.RadioButton2.TabIndex = 0
        Me.RadioButton2.Text = "No    "
        '
        'TB_Xv
        '
        Me.TB_Xv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Xv.Location = New System.Drawing.Point(376, 384)
        Me.TB_Xv.Name = "TB_Xv"
        Me.TB_Xv.Size = New System.Drawing.Size(96, 20)
        Me.TB_Xv.TabIndex = 24
        Me.TB_Xv.Text = ""
        '
        'TB_Xm
        '
        Me.TB_Xm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Xm.Location = New System.Drawing.Point(504, 384)
        Me.TB_Xm.Name = "TB_Xm"
        Me.TB_Xm.Size = New System.Drawing.Size(96, 20)
        Me.TB_Xm.TabIndex = 24
        Me.TB_Xm.Text = ""
        '
        'TB_iv
        '
        Me.TB_iv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_iv.Location = New System.Drawing.Point(376, 408)
        Me.TB_iv.Name = "TB_iv"
        Me.TB_iv.Size = New System.Drawing.Size(96, 20)
        Me.TB_iv.TabIndex = 24
        Me.TB_iv.Text = ""
        '
        'TB_im
        '
        Me.TB_im.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_im.Location = New System.Drawing.Point(504, 408)
        Me.TB_im.Name = "TB_im"
        Me.TB_im.Size = New System.Drawing.Size(96, 20)
        Me.TB_im.TabIndex = 24
        Me.TB_im.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(63, 69)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tiranti"
        '
        'RadioButton3
        '
        Me.RadioButton3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(9, 18)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(45, 16)
        Me.RadioButton3.TabIndex = 0
        Me.RadioButton3.Text = "Si    "
        '
        'RadioButton4
        '
        Me.RadioButton4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton4.Location = New System.Drawing.Point(9, 45)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(45, 16)
        Me.RadioButton4.TabIndex = 0
        Me.RadioButton4.Text = "No    "
        '
        'TB_Xtir
        '
        Me.TB_Xtir.Location = New System.Drawing.Point(176, 144)
        Me.TB_Xtir.Name = "TB_Xtir"
        Me.TB_Xtir.Size = New System.Drawing.Size(48, 20)
        Me.TB_Xtir.TabIndex = 24
        Me.TB_Xtir.Text = ""
        Me.TB_Xtir.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(144, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 20)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "X [m]"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(104, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 20)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Punto di Applicazione"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(144, 168)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 20)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Y [m]"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_Ytir
        '
        Me.TB_Ytir.Location = New System.Drawing.Point(176, 168)
        Me.TB_Ytir.Name = "TB_Ytir"
        Me.TB_Ytir.Size = New System.Drawing.Size(48, 20)
        Me.TB_Ytir.TabIndex = 24
        Me.TB_Ytir.Text = ""
        Me.TB_Ytir.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(88, 192)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 20)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Inclinazione [°]"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_alphatir
        '
        Me.TB_alphatir.Location = New System.Drawing.Point(176, 192)
        Me.TB_alphatir.Name = "TB_alphatir"
        Me.TB_alphatir.Size = New System.Drawing.Size(48, 20)
        Me.TB_alphatir.TabIndex = 24
        Me.TB_alphatir.Text = ""
        Me.TB_alphatir.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(88, 216)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 20)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Interasse  [m]"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_inttir
        '
        Me.TB_inttir.Location = New System.Drawing.Point(176, 216)
        Me.TB_inttir.Name = "TB_inttir"
        Me.TB_inttir.Size = New System.Drawing.Size(48, 20)
        Me.TB_inttir.TabIndex = 24
        Me.TB_inttir.Text = ""
        Me.TB_inttir.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(80, 264)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 20)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Cap. Portante Rk"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_Rk_Tirante
        '
        Me.TB_Rk_Tirante.Enabled = False
        Me.TB_Rk_Tirante.Location = New System.Drawing.Point(88, 288)
        Me.TB_Rk_Tirante.Name = "TB_Rk_Tirante"
        Me.TB_Rk_Tirante.Size = New System.Drawing.Size(88, 20)
        Me.TB_Rk_Tirante.TabIndex = 24
        Me.TB_Rk_Tirante.Text = ""
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(288, 576)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(48, 32)
        Me.ButtonOk.TabIndex = 25
        Me.ButtonOk.Text = "Ok"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(392, 448)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(168, 20)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Capacità Portante"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_RkL_PaliV
        '
        Me.TB_RkL_PaliV.Enabled = False
        Me.TB_RkL_PaliV.Location = New System.Drawing.Point(376, 496)
        Me.TB_RkL_PaliV.Name = "TB_RkL_PaliV"
        Me.TB_RkL_PaliV.Size = New System.Drawing.Size(96, 20)
        Me.TB_RkL_PaliV.TabIndex = 24
        Me.TB_RkL_PaliV.Text = ""
        Me.TB_RkL_PaliV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_RkB_PaliV
        '
        Me.TB_RkB_PaliV.Enabled = False
        Me.TB_RkB_PaliV.Location = New System.Drawing.Point(376, 520)
        Me.TB_RkB_PaliV.Name = "TB_RkB_PaliV"
        Me.TB_RkB_PaliV.Size = New System.Drawing.Size(96, 20)
        Me.TB_RkB_PaliV.TabIndex = 24
        Me.TB_RkB_PaliV.Text = ""
        Me.TB_RkB_PaliV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(264, 496)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(104, 20)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "Laterale Rk_L"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(264, 520)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(104, 20)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "Base  Rk_B"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(264, 544)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(104, 20)
        Me.Label14.TabIndex = 29
        Me.Label14.Text = "Trasversale Rk_T"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_RkT_PaliV
        '
        Me.TB_RkT_PaliV.Enabled = False
        Me.TB_RkT_PaliV.Location = New System.Drawing.Point(376, 544)
        Me.TB_RkT_PaliV.Name = "TB_RkT_PaliV"
        Me.TB_RkT_PaliV.Size = New System.Drawing.Size(96, 20)
        Me.TB_RkT_PaliV.TabIndex = 28
        Me.TB_RkT_PaliV.Text = ""
        Me.TB_RkT_PaliV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BT_Genera_Pali
        '
        Me.BT_Genera_Pali.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_Genera_Pali.Location = New System.Drawing.Point(544, 448)
        Me.BT_Genera_Pali.Name = "BT_Genera_Pali"
        Me.BT_Genera_Pali.Size = New System.Drawing.Size(39, 21)
        Me.BT_Genera_Pali.TabIndex = 30
        Me.BT_Genera_Pali.Text = "..."
        Me.BT_Genera_Pali.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'LB_R3_Lt
        '
        Me.LB_R3_Lt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LB_R3_Lt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_R3_Lt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_R3_Lt.Location = New System.Drawing.Point(208, 520)
        Me.LB_R3_Lt.Name = "LB_R3_Lt"
        Me.LB_R3_Lt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_R3_Lt.Size = New System.Drawing.Size(40, 16)
        Me.LB_R3_Lt.TabIndex = 53
        Me.LB_R3_Lt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_R2_Lt
        '
        Me.LB_R2_Lt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LB_R2_Lt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_R2_Lt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_R2_Lt.Location = New System.Drawing.Point(160, 520)
        Me.LB_R2_Lt.Name = "LB_R2_Lt"
        Me.LB_R2_Lt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_R2_Lt.Size = New System.Drawing.Size(40, 16)
        Me.LB_R2_Lt.TabIndex = 52
        Me.LB_R2_Lt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_R1_Lt
        '
        Me.LB_R1_Lt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LB_R1_Lt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_R1_Lt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_R1_Lt.Location = New System.Drawing.Point(112, 520)
        Me.LB_R1_Lt.Name = "LB_R1_Lt"
        Me.LB_R1_Lt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_R1_Lt.Size = New System.Drawing.Size(40, 16)
        Me.LB_R1_Lt.TabIndex = 51
        Me.LB_R1_Lt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_R3_Lc
        '
        Me.LB_R3_Lc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LB_R3_Lc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_R3_Lc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_R3_Lc.Location = New System.Drawing.Point(208, 496)
        Me.LB_R3_Lc.Name = "LB_R3_Lc"
        Me.LB_R3_Lc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_R3_Lc.Size = New System.Drawing.Size(40, 16)
        Me.LB_R3_Lc.TabIndex = 50
        Me.LB_R3_Lc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_R2_Lc
        '
        Me.LB_R2_Lc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LB_R2_Lc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_R2_Lc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_R2_Lc.Location = New System.Drawing.Point(160, 496)
        Me.LB_R2_Lc.Name = "LB_R2_Lc"
        Me.LB_R2_Lc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_R2_Lc.Size = New System.Drawing.Size(40, 16)
        Me.LB_R2_Lc.TabIndex = 49
        Me.LB_R2_Lc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_R1_Lc
        '
        Me.LB_R1_Lc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LB_R1_Lc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_R1_Lc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_R1_Lc.Location = New System.Drawing.Point(112, 496)
        Me.LB_R1_Lc.Name = "LB_R1_Lc"
        Me.LB_R1_Lc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_R1_Lc.Size = New System.Drawing.Size(40, 16)
        Me.LB_R1_Lc.TabIndex = 48
        Me.LB_R1_Lc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_R3_base
        '
        Me.LB_R3_base.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LB_R3_base.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_R3_base.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_R3_base.Location = New System.Drawing.Point(208, 472)
        Me.LB_R3_base.Name = "LB_R3_base"
        Me.LB_R3_base.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_R3_base.Size = New System.Drawing.Size(40, 16)
        Me.LB_R3_base.TabIndex = 47
        Me.LB_R3_base.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_R2_base
        '
        Me.LB_R2_base.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LB_R2_base.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_R2_base.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_R2_base.Location = New System.Drawing.Point(160, 472)
        Me.LB_R2_base.Name = "LB_R2_base"
        Me.LB_R2_base.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_R2_base.Size = New System.Drawing.Size(40, 16)
        Me.LB_R2_base.TabIndex = 46
        Me.LB_R2_base.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_R1_base
        '
        Me.LB_R1_base.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LB_R1_base.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_R1_base.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_R1_base.Location = New System.Drawing.Point(112, 472)
        Me.LB_R1_base.Name = "LB_R1_base"
        Me.LB_R1_base.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_R1_base.Size = New System.Drawing.Size(40, 16)
        Me.LB_R1_base.TabIndex = 45
        Me.LB_R1_base.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(16, 512)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(88, 23)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "Later. Traz"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(16, 492)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(88, 23)
        Me.Label16.TabIndex = 43
        Me.Label16.Text = "Later. Compr."
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(16, 472)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(88, 23)
        Me.Label17.TabIndex = 42
        Me.Label17.Text = "Base"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(216, 448)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(32, 30)
        Me.Label18.TabIndex = 41
        Me.Label18.Text = "R3"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(168, 448)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(32, 30)
        Me.Label19.TabIndex = 40
        Me.Label19.Text = "R2"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(120, 448)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(32, 30)
        Me.Label20.TabIndex = 39
        Me.Label20.Text = "R1"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(96, 400)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(128, 21)
        Me.ComboBox1.TabIndex = 38
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(96, 376)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(88, 23)
        Me.Label21.TabIndex = 37
        Me.Label21.Text = "Tipologia Pali"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(96, 40)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox2.TabIndex = 55
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(96, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(88, 23)
        Me.Label22.TabIndex = 54
        Me.Label22.Text = "Tipologia Tiranti"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_R3_Tir
        '
        Me.LB_R3_Tir.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LB_R3_Tir.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_R3_Tir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_R3_Tir.Location = New System.Drawing.Point(152, 88)
        Me.LB_R3_Tir.Name = "LB_R3_Tir"
        Me.LB_R3_Tir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_R3_Tir.Size = New System.Drawing.Size(40, 16)
        Me.LB_R3_Tir.TabIndex = 57
        Me.LB_R3_Tir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Symbol", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label24.Location = New System.Drawing.Point(120, 80)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(16, 24)
        Me.Label24.TabIndex = 56
        Me.Label24.Text = "g"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(136, 96)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(8, 23)
        Me.Label25.TabIndex = 58
        Me.Label25.Text = "R"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BT_Genera_Tiranti
        '
        Me.BT_Genera_Tiranti.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_Genera_Tiranti.Location = New System.Drawing.Point(184, 288)
        Me.BT_Genera_Tiranti.Name = "BT_Genera_Tiranti"
        Me.BT_Genera_Tiranti.Size = New System.Drawing.Size(32, 21)
        Me.BT_Genera_Tiranti.TabIndex = 59
        Me.BT_Genera_Tiranti.Text = "..."
        Me.BT_Genera_Tiranti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'TB_TiroIni
        '
        Me.TB_TiroIni.Location = New System.Drawing.Point(176, 240)
        Me.TB_TiroIni.Name = "TB_TiroIni"
        Me.TB_TiroIni.Size = New System.Drawing.Size(48, 20)
        Me.TB_TiroIni.TabIndex = 61
        Me.TB_TiroIni.Text = ""
        Me.TB_TiroIni.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LBL_Tini
        '
        Me.LBL_Tini.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Tini.Location = New System.Drawing.Point(80, 240)
        Me.LBL_Tini.Name = "LBL_Tini"
        Me.LBL_Tini.Size = New System.Drawing.Size(88, 20)
        Me.LBL_Tini.TabIndex = 60
        Me.LBL_Tini.Text = "Tiro Iniziale [kN]"
        Me.LBL_Tini.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(104, 64)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(104, 23)
        Me.Label23.TabIndex = 63
        Me.Label23.Text = "NTC08 (Tab. 6.6.I)"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(8, 448)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(104, 23)
        Me.Label26.TabIndex = 64
        Me.Label26.Text = "NTC08 (Tab. 6.4.II)"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(504, 480)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(97, 15)
        Me.Label27.TabIndex = 66
        Me.Label27.Text = "Pali di MONTE"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(376, 480)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(97, 15)
        Me.Label28.TabIndex = 65
        Me.Label28.Text = "Pali di VALLE"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_RkT_PaliM
        '
        Me.TB_RkT_PaliM.Enabled = False
        Me.TB_RkT_PaliM.Location = New System.Drawing.Point(504, 544)
        Me.TB_RkT_PaliM.Name = "TB_RkT_PaliM"
        Me.TB_RkT_PaliM.Size = New System.Drawing.Size(96, 20)
        Me.TB_RkT_PaliM.TabIndex = 69
        Me.TB_RkT_PaliM.Text = ""
        Me.TB_RkT_PaliM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_RkL_PaliM
        '
        Me.TB_RkL_PaliM.Enabled = False
        Me.TB_RkL_PaliM.Location = New System.Drawing.Point(504, 496)
        Me.TB_RkL_PaliM.Name = "TB_RkL_PaliM"
        Me.TB_RkL_PaliM.Size = New System.Drawing.Size(96, 20)
        Me.TB_RkL_PaliM.TabIndex = 68
        Me.TB_RkL_PaliM.Text = ""
        Me.TB_RkL_PaliM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_RkB_PaliM
        '
        Me.TB_RkB_PaliM.Enabled = False
        Me.TB_RkB_PaliM.Location = New System.Drawing.Point(504, 520)
        Me.TB_RkB_PaliM.Name = "TB_RkB_PaliM"
        Me.TB_RkB_PaliM.Size = New System.Drawing.Size(96, 20)
        Me.TB_RkB_PaliM.TabIndex = 67
        Me.TB_RkB_PaliM.Text = ""
        Me.TB_RkB_PaliM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Form5
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(622, 615)
        Me.ControlBox = False
        Me.Controls.Add(Me.TB_RkT_PaliM)
        Me.Controls.Add(Me.TB_RkL_PaliM)
        Me.Controls.Add(Me.TB_RkB_PaliM)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TB_TiroIni)
        Me.Controls.Add(Me.LBL_Tini)
        Me.Controls.Add(Me.BT_Genera_Tiranti)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.LB_R3_Tir)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.LB_R3_Lt)
        Me.Controls.Add(Me.LB_R2_Lt)
        Me.Controls.Add(Me.LB_R1_Lt)
        Me.Controls.Add(Me.LB_R3_Lc)
        Me.Controls.Add(Me.LB_R2_Lc)
        Me.Controls.Add(Me.LB_R1_Lc)
        Me.Controls.Add(Me.LB_R3_base)
        Me.Controls.Add(Me.LB_R2_base)
        Me.Controls.Add(Me.LB_R1_base)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.BT_Genera_Pali)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TB_RkT_PaliV)
        Me.Controls.Add(Me.TB_Xv)
        Me.Controls.Add(Me.TB_Xm)
        Me.Controls.Add(Me.TB_iv)
        Me.Controls.Add(Me.TB_im)
        Me.Controls.Add(Me.TB_Xtir)
        Me.Controls.Add(Me.TB_Ytir)
        Me.Controls.Add(Me.TB_alphatir)
        Me.Controls.Add(Me.TB_inttir)
        Me.Controls.Add(Me.TB_Rk_Tirante)
        Me.Controls.Add(Me.TB_RkL_PaliV)
        Me.Controls.Add(Me.TB_RkB_PaliV)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form5"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pali e Tiranti"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
