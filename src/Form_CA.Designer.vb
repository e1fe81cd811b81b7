<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_CA
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_CA))
        Me.PictureBox_CA = New System.Windows.Forms.PictureBox
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TB_Rck_Fond = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TB_fck_Fond = New System.Windows.Forms.TextBox
        Me.Lbl_uni_Rck_1 = New System.Windows.Forms.Label
        Me.Lbl_uni_fck_1 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TB_Rck_Elev = New System.Windows.Forms.TextBox
        Me.TB_fck_Elev = New System.Windows.Forms.TextBox
        Me.Lbl_uni_Rck_2 = New System.Windows.Forms.Label
        Me.Lbl_uni_fck_2 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TB_Ftk_Acc = New System.Windows.Forms.TextBox
        Me.TB_fyk_Acc = New System.Windows.Forms.TextBox
        Me.Lbl_uni_Ftk = New System.Windows.Forms.Label
        Me.Lbl_uni_fyk = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TB_cf = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.TB_ce = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.TB_Gamma_c = New System.Windows.Forms.TextBox
        Me.TB_Alfa_cc = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.TB_Gamma_s = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.LBL_fcd_Fond = New System.Windows.Forms.Label
        Me.LBL_fcd_Elev = New System.Windows.Forms.Label
        Me.LBL_fyd_acciaio = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        CType(Me.PictureBox_CA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox_CA
        '
        Me.PictureBox_CA.BackColor = System.Drawing.Color.White
        Me.PictureBox_CA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox_CA.Cursor = System.Windows.Forms.Cursors.Cross
        Me.PictureBox_CA.Location = New System.Drawing.Point(309, 19)
        Me.PictureBox_CA.Name = "PictureBox_CA"
        Me.PictureBox_CA.Size = New System.Drawing.Size(625, 562)
        Me.PictureBox_CA.TabIndex = 1
        Me.PictureBox_CA.TabStop = False
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(212, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Calcestruzzo Fondazione"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Resit. Cubica           Rck:"
        '
        'TB_Rck_Fond
        '
        Me.TB_Rck_Fond.Enabled = False
        Me.TB_Rck_Fond.Location = New System.Drawing.Point(157, 48)
        Me.TB_Rck_Fond.Name = "TB_Rck_Fond"
        Me.TB_Rck_Fond.Size = New System.Drawing.Size(58, 20)
        Me.TB_Rck_Fond.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(131, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Resit. Cilindrica       fck:"
        '
        'TB_fck_Fond
        '
        Me.TB_fck_Fond.Enabled = False
        Me.TB_fck_Fond.Location = New System.Drawing.Point(157, 75)
        Me.TB_fck_Fond.Name = "TB_fck_Fond"
        Me.TB_fck_Fond.Size = New System.Drawing.Size(58, 20)
        Me.TB_fck_Fond.TabIndex = 3
        '
        'Lbl_uni_Rck_1
        '
        Me.Lbl_uni_Rck_1.AutoSize = True
        Me.Lbl_uni_Rck_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_uni_Rck_1.Location = New System.Drawing.Point(221, 48)
        Me.Lbl_uni_Rck_1.Name = "Lbl_uni_Rck_1"
        Me.Lbl_uni_Rck_1.Size = New System.Drawing.Size(33, 15)
        Me.Lbl_uni_Rck_1.TabIndex = 4
        Me.Lbl_uni_Rck_1.Text = "MPa"
        '
        'Lbl_uni_fck_1
        '
        Me.Lbl_uni_fck_1.AutoSize = True
        Me.Lbl_uni_fck_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_uni_fck_1.Location = New System.Drawing.Point(221, 75)
        Me.Lbl_uni_fck_1.Name = "Lbl_uni_fck_1"
        Me.Lbl_uni_fck_1.Size = New System.Drawing.Size(33, 15)
        Me.Lbl_uni_fck_1.TabIndex = 5
        Me.Lbl_uni_fck_1.Text = "MPa"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(224, 18)
        Me.ComboBox1.MaxDropDownItems = 10
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(78, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(11, 123)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(205, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Calcestruzzo Elevazione"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(136, 15)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Resit. Cubica           Rck:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(11, 179)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(131, 15)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Resit. Cilindrica       fck:"
        '
        'TB_Rck_Elev
        '
        Me.TB_Rck_Elev.Enabled = False
        Me.TB_Rck_Elev.Location = New System.Drawing.Point(156, 152)
        Me.TB_Rck_Elev.Name = "TB_Rck_Elev"
        Me.TB_Rck_Elev.Size = New System.Drawing.Size(58, 20)
        Me.TB_Rck_Elev.TabIndex = 4
        '
        'TB_fck_Elev
        '
        Me.TB_fck_Elev.Enabled = False
        Me.TB_fck_Elev.Location = New System.Drawing.Point(156, 179)
        Me.TB_fck_Elev.Name = "TB_fck_Elev"
        Me.TB_fck_Elev.Size = New System.Drawing.Size(58, 20)
        Me.TB_fck_Elev.TabIndex = 5
        '
        'Lbl_uni_Rck_2
        '
        Me.Lbl_uni_Rck_2.AutoSize = True
        Me.Lbl_uni_Rck_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_uni_Rck_2.Location = New System.Drawing.Point(220, 152)
        Me.Lbl_uni_Rck_2.Name = "Lbl_uni_Rck_2"
        Me.Lbl_uni_Rck_2.Size = New System.Drawing.Size(33, 15)
        Me.Lbl_uni_Rck_2.TabIndex = 4
        Me.Lbl_uni_Rck_2.Text = "MPa"
        '
        'Lbl_uni_fck_2
        '
        Me.Lbl_uni_fck_2.AutoSize = True
        Me.Lbl_uni_fck_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_uni_fck_2.Location = New System.Drawing.Point(220, 179)
        Me.Lbl_uni_fck_2.Name = "Lbl_uni_fck_2"
        Me.Lbl_uni_fck_2.Size = New System.Drawing.Size(33, 15)
        Me.Lbl_uni_fck_2.TabIndex = 5
        Me.Lbl_uni_fck_2.Text = "MPa"
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(223, 122)
        Me.ComboBox2.MaxDropDownItems = 10
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(78, 21)
        Me.ComboBox2.TabIndex = 1
        '
        'ComboBox3
        '
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(224, 229)
        Me.ComboBox3.MaxDropDownItems = 10
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(78, 21)
        Me.ComboBox3.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 230)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 20)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Acciaio"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(13, 261)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(130, 15)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Tens. di rottura         ftk:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(12, 288)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(132, 15)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Tens. di snervam.    fyk:"
        '
        'TB_Ftk_Acc
        '
        Me.TB_Ftk_Acc.Enabled = False
        Me.TB_Ftk_Acc.Location = New System.Drawing.Point(156, 261)
        Me.TB_Ftk_Acc.Name = "TB_Ftk_Acc"
        Me.TB_Ftk_Acc.Size = New System.Drawing.Size(58, 20)
        Me.TB_Ftk_Acc.TabIndex = 4
        '
        'TB_fyk_Acc
        '
        Me.TB_fyk_Acc.Enabled = False
        Me.TB_fyk_Acc.Location = New System.Drawing.Point(156, 288)
        Me.TB_fyk_Acc.Name = "TB_fyk_Acc"
        Me.TB_fyk_Acc.Size = New System.Drawing.Size(58, 20)
        Me.TB_fyk_Acc.TabIndex = 5
        '
        'Lbl_uni_Ftk
        '
        Me.Lbl_uni_Ftk.AutoSize = True
        Me.Lbl_uni_Ftk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_uni_Ftk.Location = New System.Drawing.Point(221, 261)
        Me.Lbl_uni_Ftk.Name = "Lbl_uni_Ftk"
        Me.Lbl_uni_Ftk.Size = New System.Drawing.Size(33, 15)
        Me.Lbl_uni_Ftk.TabIndex = 4
        Me.Lbl_uni_Ftk.Text = "MPa"
        '
        'Lbl_uni_fyk
        '
        Me.Lbl_uni_fyk.AutoSize = True
        Me.Lbl_uni_fyk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_uni_fyk.Location = New System.Drawing.Point(221, 288)
        Me.Lbl_uni_fyk.Name = "Lbl_uni_fyk"
        Me.Lbl_uni_fyk.Size = New System.Drawing.Size(33, 15)
        Me.Lbl_uni_fyk.TabIndex = 5
        Me.Lbl_uni_fyk.Text = "MPa"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 322)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(145, 15)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Copriferro in Fondazione:"
        '
        'TB_cf
        '
        Me.TB_cf.Location = New System.Drawing.Point(156, 322)
        Me.TB_cf.Name = "TB_cf"
        Me.TB_cf.Size = New System.Drawing.Size(58, 20)
        Me.TB_cf.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(220, 322)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 15)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "cm"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(13, 345)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(140, 15)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Copriferro in Elevazione:"
        '
        'TB_ce
        '
        Me.TB_ce.Location = New System.Drawing.Point(156, 345)
        Me.TB_ce.Name = "TB_ce"
        Me.TB_ce.Size = New System.Drawing.Size(58, 20)
        Me.TB_ce.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(221, 345)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 15)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "cm"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(12, 433)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(261, 16)
        Me.Label15.TabIndex = 33
        Me.Label15.Text = "Coefficienti di Sicurezza sui Materiali"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(119, 460)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(14, 21)
        Me.Label16.TabIndex = 34
        Me.Label16.Text = "c"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label17.Location = New System.Drawing.Point(109, 452)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 21)
        Me.Label17.TabIndex = 35
        Me.Label17.Text = "g"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(18, 458)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 15)
        Me.Label14.TabIndex = 36
        Me.Label14.Text = "Calcestruzzo:"
        '
        'TB_Gamma_c
        '
        Me.TB_Gamma_c.Location = New System.Drawing.Point(156, 453)
        Me.TB_Gamma_c.Name = "TB_Gamma_c"
        Me.TB_Gamma_c.Size = New System.Drawing.Size(58, 20)
        Me.TB_Gamma_c.TabIndex = 4
        '
        'TB_Alfa_cc
        '
        Me.TB_Alfa_cc.Location = New System.Drawing.Point(156, 486)
        Me.TB_Alfa_cc.Name = "TB_Alfa_cc"
        Me.TB_Alfa_cc.Size = New System.Drawing.Size(58, 20)
        Me.TB_Alfa_cc.TabIndex = 4
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label18.Location = New System.Drawing.Point(109, 480)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(20, 21)
        Me.Label18.TabIndex = 35
        Me.Label18.Text = "a"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(125, 488)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(20, 21)
        Me.Label19.TabIndex = 34
        Me.Label19.Text = "cc"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Gamma_s
        '
        Me.TB_Gamma_s.Location = New System.Drawing.Point(156, 518)
        Me.TB_Gamma_s.Name = "TB_Gamma_s"
        Me.TB_Gamma_s.Size = New System.Drawing.Size(58, 20)
        Me.TB_Gamma_s.TabIndex = 4
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label20.Location = New System.Drawing.Point(109, 517)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(16, 21)
        Me.Label20.TabIndex = 35
        Me.Label20.Text = "g"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(119, 525)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(14, 21)
        Me.Label21.TabIndex = 34
        Me.Label21.Text = "s"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(18, 523)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(49, 15)
        Me.Label22.TabIndex = 36
        Me.Label22.Text = "Acciaio:"
        '
        'LBL_fcd_Fond
        '
        Me.LBL_fcd_Fond.AutoSize = True
        Me.LBL_fcd_Fond.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_fcd_Fond.Location = New System.Drawing.Point(229, 615)
        Me.LBL_fcd_Fond.Name = "LBL_fcd_Fond"
        Me.LBL_fcd_Fond.Size = New System.Drawing.Size(23, 15)
        Me.LBL_fcd_Fond.TabIndex = 37
        Me.LBL_fcd_Fond.Text = "fcd"
        '
        'LBL_fcd_Elev
        '
        Me.LBL_fcd_Elev.AutoSize = True
        Me.LBL_fcd_Elev.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_fcd_Elev.Location = New System.Drawing.Point(229, 630)
        Me.LBL_fcd_Elev.Name = "LBL_fcd_Elev"
        Me.LBL_fcd_Elev.Size = New System.Drawing.Size(23, 15)
        Me.LBL_fcd_Elev.TabIndex = 37
        Me.LBL_fcd_Elev.Text = "fcd"
        '
        'LBL_fyd_acciaio
        '
        Me.LBL_fyd_acciaio.AutoSize = True
        Me.LBL_fyd_acciaio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_fyd_acciaio.Location = New System.Drawing.Point(229, 645)
        Me.LBL_fyd_acciaio.Name = "LBL_fyd_acciaio"
        Me.LBL_fyd_acciaio.Size = New System.Drawing.Size(22, 15)
        Me.LBL_fyd_acciaio.TabIndex = 37
        Me.LBL_fyd_acciaio.Text = "fyd"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(18, 615)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(204, 15)
        Me.Label23.TabIndex = 37
        Me.Label23.Text = "Tensione di calcolo Cls Fondazione:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(18, 630)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(199, 15)
        Me.Label24.TabIndex = 37
        Me.Label24.Text = "Tensione di calcolo Cls Elevazione:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(18, 645)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(158, 15)
        Me.Label25.TabIndex = 37
        Me.Label25.Text = "Tensione di calcolo Acciaio:"
        '
        'Form_CA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(946, 681)
        Me.Controls.Add(Me.LBL_fyd_acciaio)
        Me.Controls.Add(Me.LBL_fcd_Elev)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.LBL_fcd_Fond)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Lbl_uni_fyk)
        Me.Controls.Add(Me.Lbl_uni_fck_2)
        Me.Controls.Add(Me.Lbl_uni_fck_1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Lbl_uni_Ftk)
        Me.Controls.Add(Me.Lbl_uni_Rck_2)
        Me.Controls.Add(Me.Lbl_uni_Rck_1)
        Me.Controls.Add(Me.TB_fyk_Acc)
        Me.Controls.Add(Me.TB_fck_Elev)
        Me.Controls.Add(Me.TB_fck_Fond)
        Me.Controls.Add(Me.TB_Alfa_cc)
        Me.Controls.Add(Me.TB_Gamma_s)
        Me.Controls.Add(Me.TB_Gamma_c)
        Me.Controls.Add(Me.TB_ce)
        Me.Controls.Add(Me.TB_cf)
        Me.Controls.Add(Me.TB_Ftk_Acc)
        Me.Controls.Add(Me.TB_Rck_Elev)
        Me.Controls.Add(Me.TB_Rck_Fond)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox_CA)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_CA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Armature C.A."
        Me.TopMost = True
        CType(Me.PictureBox_CA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents PictureBox_CA As System.Windows.Forms.PictureBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TB_Rck_Fond As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TB_fck_Fond As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_uni_Rck_1 As System.Windows.Forms.Label
    Friend WithEvents Lbl_uni_fck_1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TB_Rck_Elev As System.Windows.Forms.TextBox
    Friend WithEvents TB_fck_Elev As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_uni_Rck_2 As System.Windows.Forms.Label
    Friend WithEvents Lbl_uni_fck_2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TB_Ftk_Acc As System.Windows.Forms.TextBox
    Friend WithEvents TB_fyk_Acc As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_uni_Ftk As System.Windows.Forms.Label
    Friend WithEvents Lbl_uni_fyk As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TB_cf As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TB_ce As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TB_Gamma_c As System.Windows.Forms.TextBox
    Friend WithEvents TB_Alfa_cc As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TB_Gamma_s As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents LBL_fcd_Fond As System.Windows.Forms.Label
    Friend WithEvents LBL_fcd_Elev As System.Windows.Forms.Label
    Friend WithEvents LBL_fyd_acciaio As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
End Class
