Partial Public Class Form3
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Tipo_6 = New System.Windows.Forms.RadioButton
        Me.Tipo_5 = New System.Windows.Forms.RadioButton
        Me.Tipo_4 = New System.Windows.Forms.RadioButton
        Me.Tipo_3 = New System.Windows.Forms.RadioButton
        Me.Tipo_2 = New System.Windows.Forms.RadioButton
        Me.Tipo_1 = New System.Windows.Forms.RadioButton
        Me.Tipo_7 = New System.Windows.Forms.RadioButton
        Me.Tipo_8 = New System.Windows.Forms.RadioButton
        Me.Tipo_9 = New System.Windows.Forms.RadioButton
        Me.TBox_BaseFond = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TBox_HFond = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TBox_Dente = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TBox_HElev = New System.Windows.Forms.TextBox
        Me.TBox_Inclin = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TBox_STesta = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TBox_SGrad = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TBox_HGrad = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TBox_SNBase = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.TBox_SNTop = New System.Windows.Forms.TextBox
        Me.TBox_HNerv = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.TBox_intNerv = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.TBox_SLNerv = New System.Windows.Forms.TextBox
        Me.Button_OK = New System.Windows.Forms.Button
        Me.Button_Cancel = New System.Windows.Forms.Button
        Me.TBox_Gamma = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label_unita = New System.Windows.Forms.Label
        Me.Tbox_Geq = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.TBox_Inclp = New System.Windows.Forms.TextBox
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(404, 30)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(390, 390)
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Tipo_6)
        Me.Frame1.Controls.Add(Me.Tipo_5)
        Me.Frame1.Controls.Add(Me.Tipo_4)
        Me.Frame1.Controls.Add(Me.Tipo_3)
        Me.Frame1.Controls.Add(Me.Tipo_2)
        Me.Frame1.Controls.Add(Me.Tipo_1)
        Me.Frame1.Controls.Add(Me.Tipo_7)
        Me.Frame1.Controls.Add(Me.Tipo_8)
        Me.Frame1.Controls.Add(Me.Tipo_9)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.Location = New System.Drawing.Point(16, 16)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(136, 320)
        Me.Frame1.TabIndex = 30
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Tipologia Muro"
        '
        'Tipo_6
        '
        Me.Tipo_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tipo_6.Location = New System.Drawing.Point(12, 161)
        Me.Tipo_6.Name = "Tipo_6"
        Me.Tipo_6.TabIndex = 25
        Me.Tipo_6.Text = "Lm + Gradone"
        '
        'Tipo_5
        '
        Me.Tipo_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tipo_5.Location = New System.Drawing.Point(12, 134)
        Me.Tipo_5.Name = "Tipo_5"
        Me.Tipo_5.TabIndex = 24
        Me.Tipo_5.Text = "Lv + Gradone"
        '
        'Tipo_4
        '
        Me.Tipo_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tipo_4.Location = New System.Drawing.Point(12, 107)
        Me.Tipo_4.Name = "Tipo_4"
        Me.Tipo_4.TabIndex = 23
        Me.Tipo_4.Text = "Std. + Gradone"
        '
        'Tipo_3
        '
        Me.Tipo_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tipo_3.Location = New System.Drawing.Point(12, 69)
        Me.Tipo_3.Name = "Tipo_3"
        Me.Tipo_3.TabIndex = 22
        Me.Tipo_3.Text = "Lm (Monte)"
        '
        'Tipo_2
        '
        Me.Tipo_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tipo_2.Location = New System.Drawing.Point(12, 45)
        Me.Tipo_2.Name = "Tipo_2"
        Me.Tipo_2.TabIndex = 21
        Me.Tipo_2.Text = "Lv (Valle)"
        '
        'Tipo_1
        '
        Me.Tipo_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tipo_1.Location = New System.Drawing.Point(12, 21)
        Me.Tipo_1.Name = "Tipo_1"
        Me.Tipo_1.TabIndex = 20
        Me.Tipo_1.Text = "Standard"
        '
        'Tipo_7
        '
        Me.Tipo_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tipo_7.Location = New System.Drawing.Point(12, 216)
        Me.Tipo_7.Name = "Tipo_7"
        Me.Tipo_7.Size = New System.Drawing.Size(108, 24)
        Me.Tipo_7.TabIndex = 26
        Me.Tipo_7.Text = "Std. + Nervature"
        '
        'Tipo_8
        '
        Me.Tipo_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tipo_8.Location = New System.Drawing.Point(12, 240)
        Me.Tipo_8.Name = "Tipo_8"
        Me.Tipo_8.Size = New System.Drawing.Size(108, 24)
        Me.Tipo_8.TabIndex = 27
        Me.Tipo_8.Text = "Lv + Nervature"
        '
        'Tipo_9
        '
        Me.Tipo_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tipo_9.Location = New System.Drawing.Point(12, 264)
        Me.Tipo_9.Name = "Tipo_9"
        Me.Tipo_9.Size = New System.Drawing.Size(108, 24)
        Me.Tipo_9.TabIndex = 28
        Me.Tipo_9.Text = "Lm + Nervature"
        '
        'TBox_BaseFond
        '
        Me.TBox_BaseFond.Location = New System.Drawing.Point(327, 32)
        Me.TBox_BaseFond.Name = "TBox_BaseFond"
        Me.TBox_BaseFond.Size = New System.Drawing.Size(64, 20)
        Me.TBox_BaseFond.TabIndex = 1
        Me.TBox_BaseFond.Text = ""
        Me.TBox_BaseFond.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(158, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(164, 20)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Base Fondazione (B)    [m]:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(158, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(164, 20)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Spess. Fondazione (Hf)    [m]:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_HFond
        '
        Me.TBox_HFond.Location = New System.Drawing.Point(327, 53)
        Me.TBox_HFond.Name = "TBox_HFond"
        Me.TBox_HFond.Size = New System.Drawing.Size(64, 20)
        Me.TBox_HFond.TabIndex = 2
        Me.TBox_HFond.Text = ""
        Me.TBox_HFond.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(158, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(164, 20)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Fondaz. Anteriore (S)    [m]:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_Dente
        '
        Me.TBox_Dente.Location = New System.Drawing.Point(327, 74)
        Me.TBox_Dente.Name = "TBox_Dente"
        Me.TBox_Dente.Size = New System.Drawing.Size(64, 20)
        Me.TBox_Dente.TabIndex = 3
        Me.TBox_Dente.Text = ""
        Me.TBox_Dente.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(158, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(164, 20)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Altezza Elevazione (He)    [m]:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_HElev
        '
        Me.TBox_HElev.Location = New System.Drawing.Point(327, 95)
        Me.TBox_HElev.Name = "TBox_HElev"
        Me.TBox_HElev.Size = New System.Drawing.Size(64, 20)
        Me.TBox_HElev.TabIndex = 4
        Me.TBox_HElev.Text = ""
        Me.TBox_HElev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TBox_Inclin
        '
        Me.TBox_Inclin.Location = New System.Drawing.Point(327, 116)
        Me.TBox_Inclin.Name = "TBox_Inclin"
        Me.TBox_Inclin.Size = New System.Drawing.Size(64, 20)
        Me.TBox_Inclin.TabIndex = 5
        Me.TBox_Inclin.Text = ""
        Me.TBox_Inclin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(158, 115)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(164, 20)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Inclinazione Anteriore (i)    [%]:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_STesta
        '
        Me.TBox_STesta.Location = New System.Drawing.Point(327, 137)
        Me.TBox_STesta.Name = "TBox_STesta"
        Me.TBox_STesta.Size = New System.Drawing.Size(64, 20)
        Me.TBox_STesta.TabIndex = 6
        Me.TBox_STesta.Text = ""
        Me.TBox_STesta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(158, 136)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(164, 20)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Spessore in Testa (s)    [m]:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(163, 232)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 20)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Spessore Gradone (sg)    [m]:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_SGrad
        '
        Me.TBox_SGrad.Location = New System.Drawing.Point(327, 232)
        Me.TBox_SGrad.Name = "TBox_SGrad"
        Me.TBox_SGrad.Size = New System.Drawing.Size(64, 20)
        Me.TBox_SGrad.TabIndex = 8
        Me.TBox_SGrad.Text = ""
        Me.TBox_SGrad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(163, 253)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 20)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Altezza Gradone (Hg)    [m]:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_HGrad
        '
        Me.TBox_HGrad.Location = New System.Drawing.Point(327, 253)
        Me.TBox_HGrad.Name = "TBox_HGrad"
        Me.TBox_HGrad.Size = New System.Drawing.Size(64, 20)
        Me.TBox_HGrad.TabIndex = 9
        Me.TBox_HGrad.Text = ""
        Me.TBox_HGrad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(162, 319)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(160, 20)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Spessore Base (Sb)    [m]:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_SNBase
        '
        Me.TBox_SNBase.Location = New System.Drawing.Point(327, 319)
        Me.TBox_SNBase.Name = "TBox_SNBase"
        Me.TBox_SNBase.Size = New System.Drawing.Size(64, 20)
        Me.TBox_SNBase.TabIndex = 10
        Me.TBox_SNBase.Text = ""
        Me.TBox_SNBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(163, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(160, 20)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Geometria Muro"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(163, 213)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(160, 20)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Geometria Gradone"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(163, 295)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(160, 20)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Geometria Nervature"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(162, 340)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(160, 20)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Spessore Testa (St)    [m]:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_SNTop
        '
        Me.TBox_SNTop.Location = New System.Drawing.Point(327, 340)
        Me.TBox_SNTop.Name = "TBox_SNTop"
        Me.TBox_SNTop.Size = New System.Drawing.Size(64, 20)
        Me.TBox_SNTop.TabIndex = 11
        Me.TBox_SNTop.Text = ""
        Me.TBox_SNTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TBox_HNerv
        '
        Me.TBox_HNerv.Location = New System.Drawing.Point(327, 361)
        Me.TBox_HNerv.Name = "TBox_HNerv"
        Me.TBox_HNerv.Size = New System.Drawing.Size(64, 20)
        Me.TBox_HNerv.TabIndex = 12
        Me.TBox_HNerv.Text = ""
        Me.TBox_HNerv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(162, 361)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(160, 20)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "Altezza (Hn)    [m]:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(162, 382)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(160, 20)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Interasse Long. (in)    [m]:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_intNerv
        '
        Me.TBox_intNerv.Location = New System.Drawing.Point(327, 382)
        Me.TBox_intNerv.Name = "TBox_intNerv"
        Me.TBox_intNerv.Size = New System.Drawing.Size(64, 20)
        Me.TBox_intNerv.TabIndex = 13
        Me.TBox_intNerv.Text = ""
        Me.TBox_intNerv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(162, 403)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(160, 20)
        Me.Label16.TabIndex = 15
        Me.Label16.Text = "Spessore Long. (sn)    [m]:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_SLNerv
        '
        Me.TBox_SLNerv.Location = New System.Drawing.Point(327, 403)
        Me.TBox_SLNerv.Name = "TBox_SLNerv"
        Me.TBox_SLNerv.Size = New System.Drawing.Size(64, 20)
        Me.TBox_SLNerv.TabIndex = 14
        Me.TBox_SLNerv.Text = ""
        Me.TBox_SLNerv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button_OK
        '
        Me.Button_OK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_OK.Location = New System.Drawing.Point(496, 424)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(88, 32)
        Me.Button_OK.TabIndex = 15
        Me.Button_OK.TabStop = False
        Me.Button_OK.Text = "OK"
        '
        'Button_Cancel
        '
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(616, 424)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(88, 32)
        Me.Button_Cancel.TabIndex = 16
        Me.Button_Cancel.TabStop = False
        Me.Button_Cancel.Text = "Annulla"
        '
        'TBox_Gamma
        '
        Me.TBox_Gamma.Location = New System.Drawing.Point(24, 384)
        Me.TBox_Gamma.Name = "TBox_Gamma"
        Me.TBox_Gamma.Size = New System.Drawing.Size(88, 20)
        Me.TBox_Gamma.TabIndex = 0
        Me.TBox_Gamma.Text = ""
        Me.TBox_Gamma.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(16, 360)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 23)
        Me.Label17.TabIndex = 23
        Me.Label17.Text = "Peso Specif."
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label_unita
        '
        Me.Label_unita.Location = New System.Drawing.Point(112, 384)
        Me.Label_unita.Name = "Label_unita"
        Me.Label_unita.Size = New System.Drawing.Size(56, 20)
        Me.Label_unita.TabIndex = 15
        Me.Label_unita.Text = " [kN/m3]"
        Me.Label_unita.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tbox_Geq
        '
        Me.Tbox_Geq.Enabled = False
        Me.Tbox_Geq.Location = New System.Drawing.Point(327, 424)
        Me.Tbox_Geq.Name = "Tbox_Geq"
        Me.Tbox_Geq.Size = New System.Drawing.Size(64, 20)
        Me.Tbox_Geq.TabIndex = 15
        Me.Tbox_Geq.Text = ""
        Me.Tbox_Geq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(162, 424)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(160, 20)
        Me.Label18.TabIndex = 15
        Me.Label18.Text = "Peso Specif. Equivalente:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(158, 160)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(164, 20)
        Me.Label19.TabIndex = 13
        Me.Label19.Text = "Inclinazione Posteriore (j)    [%]:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TBox_Inclp
        '
        Me.TBox_Inclp.Location = New System.Drawing.Point(327, 160)
        Me.TBox_Inclp.Name = "TBox_Inclp"
        Me.TBox_Inclp.Size = New System.Drawing.Size(64, 20)
        Me.TBox_Inclp.TabIndex = 7
        Me.TBox_Inclp.Text = ""
        Me.TBox_Inclp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Form3
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(802, 463)
        Me.ControlBox = False
        Me.Controls.Add(Me.TBox_Gamma)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TBox_HGrad)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TBox_BaseFond)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TBox_HFond)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TBox_Dente)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TBox_HElev)
        Me.Controls.Add(Me.TBox_Inclin)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TBox_STesta)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TBox_SGrad)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TBox_SNBase)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TBox_SNTop)
        Me.Controls.Add(Me.TBox_HNerv)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TBox_intNerv)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TBox_SLNerv)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Label_unita)
        Me.Controls.Add(Me.Tbox_Geq)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.TBox_Inclp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form3"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Geometria"
        Me.TopMost = True
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    ''' <summary>
    ''' Enables only the input fields that apply to the current Tipologia. Types 1-3 have neither
    ''' step nor ribs, 4-6 add the step fields, 7-9 add the rib fields.
    ''' </summary>
    Sub Attiva_controlli()

        ' Reset to the front label first, because only types 3, 6 and 9 switch it to the rear
        ' wording. Without this reset, the rear label would stay after moving to another type.
        Me.Label3.Text = "Fondaz. Anteriore (S)    [m]:"
        ' A value outside 1 to 9 matches no case and leaves every field's enabled state as it was.
        Select Case Tipologia
            ' Every case sets all nine optional text boxes, so no enabled state carries over from
            ' the previous type. The boxes for B, Hf, He, i and s and TBox_Gamma are never toggled
            ' here.
            Case 1
                TBox_Dente.Enabled = True
                TBox_Inclp.Enabled = True
                TBox_SGrad.Enabled = False
                TBox_HGrad.Enabled = False
                TBox_SNBase.Enabled = False
                TBox_SNTop.Enabled = False
                TBox_HNerv.Enabled = False
                TBox_intNerv.Enabled = False
                TBox_SLNerv.Enabled = False

            ' Differs from type 1 only in turning TBox_Dente off. The step and rib fields stay
            ' off.
            Case 2
                TBox_Dente.Enabled = False
                TBox_Inclp.Enabled = True
                TBox_SGrad.Enabled = False
                TBox_HGrad.Enabled = False
                TBox_SNBase.Enabled = False
                TBox_SNTop.Enabled = False
                TBox_HNerv.Enabled = False
                TBox_intNerv.Enabled = False
                TBox_SLNerv.Enabled = False

            ' Same enabled pattern as type 2. The only change is the rear wording put on Label3
            ' below.
            Case 3
                TBox_Dente.Enabled = False
                TBox_Inclp.Enabled = True
                TBox_SGrad.Enabled = False
                TBox_HGrad.Enabled = False
                TBox_SNBase.Enabled = False
                TBox_SNTop.Enabled = False
                TBox_HNerv.Enabled = False
                TBox_intNerv.Enabled = False
                TBox_SLNerv.Enabled = False
                Me.Label3.Text = "Fondaz. Posteriore (S)    [m]:"

            ' TBox_Inclp is enabled only for types 1-3. In the step and rib types it stays
            ' disabled.
            Case 4
                ' This is the step group: TBox_SGrad and TBox_HGrad come on and all five rib boxes
                ' go off. Example: moving from type 7 to type 4 keeps TBox_Dente on, turns the
                ' five rib boxes off and turns the two step boxes on.
                TBox_Dente.Enabled = True
                TBox_Inclp.Enabled = False
                TBox_SGrad.Enabled = True
                TBox_HGrad.Enabled = True
                TBox_SNBase.Enabled = False
                TBox_SNTop.Enabled = False
                TBox_HNerv.Enabled = False
                TBox_intNerv.Enabled = False
                TBox_SLNerv.Enabled = False

            Case 5
                TBox_Dente.Enabled = False
                TBox_Inclp.Enabled = False
                TBox_SGrad.Enabled = True
                TBox_HGrad.Enabled = True
                TBox_SNBase.Enabled = False
                TBox_SNTop.Enabled = False
                TBox_HNerv.Enabled = False
                TBox_intNerv.Enabled = False
                TBox_SLNerv.Enabled = False

            ' Mirrors type 3 within the step group. The enabled pattern equals type 5, plus the
            ' rear wording for Label3.
            Case 6
                TBox_Dente.Enabled = False
                TBox_Inclp.Enabled = False
                TBox_SGrad.Enabled = True
                TBox_HGrad.Enabled = True
                TBox_SNBase.Enabled = False
                TBox_SNTop.Enabled = False
                TBox_HNerv.Enabled = False
                TBox_intNerv.Enabled = False
                TBox_SLNerv.Enabled = False
                Me.Label3.Text = "Fondaz. Posteriore (S)    [m]:"

            ' TBox_Dente is enabled only for types 1, 4 and 7.
            Case 7
                ' This is the rib group: TBox_SNBase, TBox_SNTop, TBox_HNerv, TBox_intNerv and
                ' TBox_SLNerv come on and both step boxes go off. Trace from type 6: the reset
                ' above restores the front wording, then TBox_Dente comes on, TBox_SGrad and
                ' TBox_HGrad go off, and the five rib boxes come on.
                TBox_Dente.Enabled = True
                TBox_Inclp.Enabled = False
                TBox_SGrad.Enabled = False
                TBox_HGrad.Enabled = False
                TBox_SNBase.Enabled = True
                TBox_SNTop.Enabled = True
                TBox_HNerv.Enabled = True
                TBox_intNerv.Enabled = True
                TBox_SLNerv.Enabled = True

            Case 8
                TBox_Dente.Enabled = False
                TBox_Inclp.Enabled = False
                TBox_SGrad.Enabled = False
                TBox_HGrad.Enabled = False
                TBox_SNBase.Enabled = True
                TBox_SNTop.Enabled = True
                TBox_HNerv.Enabled = True
                TBox_intNerv.Enabled = True
                TBox_SLNerv.Enabled = True

            ' Same as type 8 plus the rear wording. For a Tipologia of 0 or above 9, Label3 still
            ' gets the front wording from the reset above, even though no box changes.
            Case 9
                TBox_Dente.Enabled = False
                TBox_Inclp.Enabled = False
                TBox_SGrad.Enabled = False
                TBox_HGrad.Enabled = False
                TBox_SNBase.Enabled = True
                TBox_SNTop.Enabled = True
                TBox_HNerv.Enabled = True
                TBox_intNerv.Enabled = True
                TBox_SLNerv.Enabled = True
                Me.Label3.Text = "Fondaz. Posteriore (S)    [m]:"
        End Select

    End Sub

    ''' <summary>
    ''' Nothing is drawn here. Refresh forces PictureBox1 to invalidate and repaint at once.
    ''' </summary>
    Sub Disegna_Muro()

        ' Attiva_controlli does not call this method, so a change of Tipologia shows in
        ' PictureBox1 only once this method is also called.
        Me.PictureBox1.Refresh()

    End Sub

End Class
