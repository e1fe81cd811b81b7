Partial Class Form9
    Inherits System.Windows.Forms.Form

    'Note: the following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TB_A11 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TB_A12 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TB_A13 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TB_A14 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.TB_A22 = New System.Windows.Forms.TextBox
        Me.TB_A24 = New System.Windows.Forms.TextBox
        Me.TB_A23 = New System.Windows.Forms.TextBox
        Me.TB_A21 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.TB_M11 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.TB_M12 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.TB_M14 = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.TB_M13 = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.TB_M21 = New System.Windows.Forms.TextBox
        Me.TB_M23 = New System.Windows.Forms.TextBox
        Me.TB_M24 = New System.Windows.Forms.TextBox
        Me.TB_M22 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Button0 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.TB_A25 = New System.Windows.Forms.TextBox
        Me.TB_A26 = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.TB_A16 = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.TB_A15 = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.TB_E3 = New System.Windows.Forms.TextBox
        Me.TB_E2 = New System.Windows.Forms.TextBox
        Me.TB_E1 = New System.Windows.Forms.TextBox
        Me.TB_E5 = New System.Windows.Forms.TextBox
        Me.TB_E6 = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.TB_E4 = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.TB_R31 = New System.Windows.Forms.TextBox
        Me.TB_R11 = New System.Windows.Forms.TextBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.TB_R21 = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.TB_R32 = New System.Windows.Forms.TextBox
        Me.TB_R12 = New System.Windows.Forms.TextBox
        Me.TB_R22 = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.TB_R33 = New System.Windows.Forms.TextBox
        Me.TB_R13 = New System.Windows.Forms.TextBox
        Me.TB_R23 = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.TB_A27 = New System.Windows.Forms.TextBox
        Me.TB_A28 = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.TB_A18 = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.TB_A17 = New System.Windows.Forms.TextBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.TB_E7 = New System.Windows.Forms.TextBox
        Me.TB_E8 = New System.Windows.Forms.TextBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.TB_R25 = New System.Windows.Forms.TextBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.TB_R24 = New System.Windows.Forms.TextBox
        Me.TB_R14 = New System.Windows.Forms.TextBox
        Me.TB_R34 = New System.Windows.Forms.TextBox
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.TB_R41 = New System.Windows.Forms.TextBox
        Me.TB_R42 = New System.Windows.Forms.TextBox
        Me.TB_R43 = New System.Windows.Forms.TextBox
        Me.TB_R44 = New System.Windows.Forms.TextBox
        Me.Label66 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.TB_R54 = New System.Windows.Forms.TextBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.TB_R53 = New System.Windows.Forms.TextBox
        Me.TB_R52 = New System.Windows.Forms.TextBox
        Me.TB_R51 = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) _
                        Or System.Drawing.FontStyle.Underline, System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(24, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 21)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Coefficienti Parziali Azioni"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) _
                        Or System.Drawing.FontStyle.Underline, System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 21)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "AZIONI"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) _
                        Or System.Drawing.FontStyle.Underline, System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 308)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 21)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "RESISTENZE"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) _
                        Or System.Drawing.FontStyle.Underline, System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(24, 332)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(324, 21)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Coefficienti Parziali parametri del Terreno"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(128, 21)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "Perm. Favorevole"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_A11
        '
        Me.TB_A11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A11.Location = New System.Drawing.Point(328, 80)
        Me.TB_A11.Name = "TB_A11"
        Me.TB_A11.Size = New System.Drawing.Size(64, 20)
        Me.TB_A11.TabIndex = 8
        Me.TB_A11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(56, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 16)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "AZIONE"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(16, 103)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 21)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Perm. Sfavorevole"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_A12
        '
        Me.TB_A12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A12.Location = New System.Drawing.Point(328, 104)
        Me.TB_A12.Name = "TB_A12"
        Me.TB_A12.Size = New System.Drawing.Size(64, 20)
        Me.TB_A12.TabIndex = 9
        Me.TB_A12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 135)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(176, 21)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "Per. Non Strutt. Favorevole"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_A13
        '
        Me.TB_A13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A13.Location = New System.Drawing.Point(328, 136)
        Me.TB_A13.Name = "TB_A13"
        Me.TB_A13.Size = New System.Drawing.Size(64, 20)
        Me.TB_A13.TabIndex = 10
        Me.TB_A13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 159)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(184, 21)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "Per. Non Strutt. Sfavorevole"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_A14
        '
        Me.TB_A14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A14.Location = New System.Drawing.Point(328, 160)
        Me.TB_A14.Name = "TB_A14"
        Me.TB_A14.Size = New System.Drawing.Size(64, 20)
        Me.TB_A14.TabIndex = 11
        Me.TB_A14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(216, 152)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 21)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "G2"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(216, 96)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(27, 21)
        Me.Label11.TabIndex = 31
        Me.Label11.Text = "G1"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label12.Location = New System.Drawing.Point(200, 88)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(16, 21)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "g"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label13.Location = New System.Drawing.Point(200, 144)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(16, 21)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "g"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_A22
        '
        Me.TB_A22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A22.Location = New System.Drawing.Point(400, 104)
        Me.TB_A22.Name = "TB_A22"
        Me.TB_A22.Size = New System.Drawing.Size(64, 20)
        Me.TB_A22.TabIndex = 17
        Me.TB_A22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_A24
        '
        Me.TB_A24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A24.Location = New System.Drawing.Point(400, 160)
        Me.TB_A24.Name = "TB_A24"
        Me.TB_A24.Size = New System.Drawing.Size(64, 20)
        Me.TB_A24.TabIndex = 19
        Me.TB_A24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_A23
        '
        Me.TB_A23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A23.Location = New System.Drawing.Point(400, 136)
        Me.TB_A23.Name = "TB_A23"
        Me.TB_A23.Size = New System.Drawing.Size(64, 20)
        Me.TB_A23.TabIndex = 18
        Me.TB_A23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_A21
        '
        Me.TB_A21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A21.Location = New System.Drawing.Point(400, 80)
        Me.TB_A21.Name = "TB_A21"
        Me.TB_A21.Size = New System.Drawing.Size(64, 20)
        Me.TB_A21.TabIndex = 16
        Me.TB_A21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(336, 40)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 21)
        Me.Label14.TabIndex = 31
        Me.Label14.Text = "(A1)"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(416, 40)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 21)
        Me.Label15.TabIndex = 31
        Me.Label15.Text = "(A2)"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(16, 412)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(128, 21)
        Me.Label16.TabIndex = 31
        Me.Label16.Text = "Coesione efficace"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(16, 388)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(128, 21)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "Tangente ø"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_M11
        '
        Me.TB_M11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_M11.Location = New System.Drawing.Point(328, 388)
        Me.TB_M11.Name = "TB_M11"
        Me.TB_M11.Size = New System.Drawing.Size(64, 20)
        Me.TB_M11.TabIndex = 24
        Me.TB_M11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Symbol", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label19.Location = New System.Drawing.Point(304, 388)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(16, 21)
        Me.Label19.TabIndex = 31
        Me.Label19.Text = "f"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(280, 388)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(25, 21)
        Me.Label20.TabIndex = 31
        Me.Label20.Text = "tan"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_M12
        '
        Me.TB_M12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_M12.Location = New System.Drawing.Point(328, 412)
        Me.TB_M12.Name = "TB_M12"
        Me.TB_M12.Size = New System.Drawing.Size(64, 20)
        Me.TB_M12.TabIndex = 25
        Me.TB_M12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(416, 364)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(40, 21)
        Me.Label21.TabIndex = 31
        Me.Label21.Text = "(M2)"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(344, 364)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 21)
        Me.Label22.TabIndex = 31
        Me.Label22.Text = "(M1)"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(40, 364)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(96, 21)
        Me.Label23.TabIndex = 31
        Me.Label23.Text = "PARAMETRO"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_M14
        '
        Me.TB_M14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_M14.Location = New System.Drawing.Point(328, 460)
        Me.TB_M14.Name = "TB_M14"
        Me.TB_M14.Size = New System.Drawing.Size(64, 20)
        Me.TB_M14.TabIndex = 27
        Me.TB_M14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(16, 460)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(136, 21)
        Me.Label24.TabIndex = 35
        Me.Label24.Text = "Peso unità di volume"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_M13
        '
        Me.TB_M13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_M13.Location = New System.Drawing.Point(328, 436)
        Me.TB_M13.Name = "TB_M13"
        Me.TB_M13.Size = New System.Drawing.Size(64, 20)
        Me.TB_M13.TabIndex = 26
        Me.TB_M13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(16, 436)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(128, 21)
        Me.Label25.TabIndex = 34
        Me.Label25.Text = "Resist. non drenata"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_M21
        '
        Me.TB_M21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_M21.Location = New System.Drawing.Point(400, 388)
        Me.TB_M21.Name = "TB_M21"
        Me.TB_M21.Size = New System.Drawing.Size(64, 20)
        Me.TB_M21.TabIndex = 28
        Me.TB_M21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_M23
        '
        Me.TB_M23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_M23.Location = New System.Drawing.Point(400, 436)
        Me.TB_M23.Name = "TB_M23"
        Me.TB_M23.Size = New System.Drawing.Size(64, 20)
        Me.TB_M23.TabIndex = 30
        Me.TB_M23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_M24
        '
        Me.TB_M24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_M24.Location = New System.Drawing.Point(400, 460)
        Me.TB_M24.Name = "TB_M24"
        Me.TB_M24.Size = New System.Drawing.Size(64, 20)
        Me.TB_M24.TabIndex = 31
        Me.TB_M24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_M22
        '
        Me.TB_M22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_M22.Location = New System.Drawing.Point(400, 412)
        Me.TB_M22.Name = "TB_M22"
        Me.TB_M22.Size = New System.Drawing.Size(64, 20)
        Me.TB_M22.TabIndex = 29
        Me.TB_M22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(272, 412)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(14, 21)
        Me.Label18.TabIndex = 31
        Me.Label18.Text = "c'"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(296, 420)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(16, 21)
        Me.Label26.TabIndex = 31
        Me.Label26.Text = "k"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(272, 436)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(14, 21)
        Me.Label27.TabIndex = 31
        Me.Label27.Text = "c"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(288, 436)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(19, 21)
        Me.Label28.TabIndex = 31
        Me.Label28.Text = "uk"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label29.Location = New System.Drawing.Point(288, 460)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(16, 21)
        Me.Label29.TabIndex = 31
        Me.Label29.Text = "g"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button0
        '
        Me.Button0.Location = New System.Drawing.Point(488, 80)
        Me.Button0.Name = "Button0"
        Me.Button0.Size = New System.Drawing.Size(72, 48)
        Me.Button0.TabIndex = 42
        Me.Button0.TabStop = False
        Me.Button0.Text = "Ripristina i Valori di Norma"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(488, 388)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 48)
        Me.Button1.TabIndex = 44
        Me.Button1.TabStop = False
        Me.Button1.Text = "Ripristina i Valori di Norma"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(496, 665)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(64, 40)
        Me.Button4.TabIndex = 41
        Me.Button4.TabStop = False
        Me.Button4.Text = "OK"
        '
        'TB_A25
        '
        Me.TB_A25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A25.Location = New System.Drawing.Point(400, 192)
        Me.TB_A25.Name = "TB_A25"
        Me.TB_A25.Size = New System.Drawing.Size(64, 20)
        Me.TB_A25.TabIndex = 20
        Me.TB_A25.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_A26
        '
        Me.TB_A26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A26.Location = New System.Drawing.Point(400, 216)
        Me.TB_A26.Name = "TB_A26"
        Me.TB_A26.Size = New System.Drawing.Size(64, 20)
        Me.TB_A26.TabIndex = 21
        Me.TB_A26.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label30.Location = New System.Drawing.Point(200, 192)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(16, 21)
        Me.Label30.TabIndex = 31
        Me.Label30.Text = "g"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(216, 200)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(24, 21)
        Me.Label31.TabIndex = 31
        Me.Label31.Text = "Q"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_A16
        '
        Me.TB_A16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A16.Location = New System.Drawing.Point(328, 216)
        Me.TB_A16.Name = "TB_A16"
        Me.TB_A16.Size = New System.Drawing.Size(64, 20)
        Me.TB_A16.TabIndex = 13
        Me.TB_A16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(16, 216)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(128, 21)
        Me.Label32.TabIndex = 35
        Me.Label32.Text = "Variab. Sfavorevole"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_A15
        '
        Me.TB_A15.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A15.Location = New System.Drawing.Point(328, 192)
        Me.TB_A15.Name = "TB_A15"
        Me.TB_A15.Size = New System.Drawing.Size(64, 20)
        Me.TB_A15.TabIndex = 12
        Me.TB_A15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(16, 192)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(128, 21)
        Me.Label33.TabIndex = 34
        Me.Label33.Text = "Variab. Favorevole"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(408, 60)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(48, 16)
        Me.Label34.TabIndex = 31
        Me.Label34.Text = "(GEO)"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(336, 60)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(45, 16)
        Me.Label35.TabIndex = 31
        Me.Label35.Text = "(STR)"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_E3
        '
        Me.TB_E3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_E3.Location = New System.Drawing.Point(248, 136)
        Me.TB_E3.Name = "TB_E3"
        Me.TB_E3.Size = New System.Drawing.Size(64, 20)
        Me.TB_E3.TabIndex = 2
        Me.TB_E3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_E2
        '
        Me.TB_E2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_E2.Location = New System.Drawing.Point(248, 104)
        Me.TB_E2.Name = "TB_E2"
        Me.TB_E2.Size = New System.Drawing.Size(64, 20)
        Me.TB_E2.TabIndex = 1
        Me.TB_E2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_E1
        '
        Me.TB_E1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_E1.Location = New System.Drawing.Point(248, 80)
        Me.TB_E1.Name = "TB_E1"
        Me.TB_E1.Size = New System.Drawing.Size(64, 20)
        Me.TB_E1.TabIndex = 0
        Me.TB_E1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_E5
        '
        Me.TB_E5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_E5.Location = New System.Drawing.Point(248, 192)
        Me.TB_E5.Name = "TB_E5"
        Me.TB_E5.Size = New System.Drawing.Size(64, 20)
        Me.TB_E5.TabIndex = 4
        Me.TB_E5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_E6
        '
        Me.TB_E6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_E6.Location = New System.Drawing.Point(248, 216)
        Me.TB_E6.Name = "TB_E6"
        Me.TB_E6.Size = New System.Drawing.Size(64, 20)
        Me.TB_E6.TabIndex = 5
        Me.TB_E6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(264, 60)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(45, 16)
        Me.Label37.TabIndex = 31
        Me.Label37.Text = "(EQU)"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_E4
        '
        Me.TB_E4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_E4.Location = New System.Drawing.Point(248, 160)
        Me.TB_E4.Name = "TB_E4"
        Me.TB_E4.Size = New System.Drawing.Size(64, 20)
        Me.TB_E4.TabIndex = 3
        Me.TB_E4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label36
        '
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) _
                        Or System.Drawing.FontStyle.Underline, System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(16, 497)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(215, 21)
        Me.Label36.TabIndex = 28
        Me.Label36.Text = "Coefficienti GLOBALI di sic."
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(32, 545)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(136, 21)
        Me.Label38.TabIndex = 31
        Me.Label38.Text = "Capacità Portante "
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(3, 40)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(43, 21)
        Me.Label43.TabIndex = 31
        Me.Label43.Text = "(R1)"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_R31
        '
        Me.TB_R31.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R31.Location = New System.Drawing.Point(105, 65)
        Me.TB_R31.Name = "TB_R31"
        Me.TB_R31.Size = New System.Drawing.Size(43, 20)
        Me.TB_R31.TabIndex = 34
        Me.TB_R31.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_R11
        '
        Me.TB_R11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R11.Location = New System.Drawing.Point(3, 65)
        Me.TB_R11.Name = "TB_R11"
        Me.TB_R11.Size = New System.Drawing.Size(43, 20)
        Me.TB_R11.TabIndex = 32
        Me.TB_R11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label44
        '
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(32, 521)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(152, 16)
        Me.Label44.TabIndex = 31
        Me.Label44.Text = "Verifica"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_R21
        '
        Me.TB_R21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R21.Location = New System.Drawing.Point(56, 65)
        Me.TB_R21.Name = "TB_R21"
        Me.TB_R21.Size = New System.Drawing.Size(43, 20)
        Me.TB_R21.TabIndex = 33
        Me.TB_R21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(56, 41)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(43, 21)
        Me.Label39.TabIndex = 31
        Me.Label39.Text = "(R2)"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label40
        '
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(105, 41)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(43, 21)
        Me.Label40.TabIndex = 31
        Me.Label40.Text = "(R3)"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(32, 577)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(128, 21)
        Me.Label41.TabIndex = 42
        Me.Label41.Text = "Scorrimento"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_R32
        '
        Me.TB_R32.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R32.Location = New System.Drawing.Point(105, 97)
        Me.TB_R32.Name = "TB_R32"
        Me.TB_R32.Size = New System.Drawing.Size(43, 20)
        Me.TB_R32.TabIndex = 37
        Me.TB_R32.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_R12
        '
        Me.TB_R12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R12.Location = New System.Drawing.Point(3, 97)
        Me.TB_R12.Name = "TB_R12"
        Me.TB_R12.Size = New System.Drawing.Size(43, 20)
        Me.TB_R12.TabIndex = 35
        Me.TB_R12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_R22
        '
        Me.TB_R22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R22.Location = New System.Drawing.Point(56, 97)
        Me.TB_R22.Name = "TB_R22"
        Me.TB_R22.Size = New System.Drawing.Size(43, 20)
        Me.TB_R22.TabIndex = 36
        Me.TB_R22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label42
        '
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(32, 609)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(136, 21)
        Me.Label42.TabIndex = 46
        Me.Label42.Text = "Ribaltamento"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_R33
        '
        Me.TB_R33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R33.Location = New System.Drawing.Point(105, 129)
        Me.TB_R33.Name = "TB_R33"
        Me.TB_R33.Size = New System.Drawing.Size(43, 20)
        Me.TB_R33.TabIndex = 40
        Me.TB_R33.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_R13
        '
        Me.TB_R13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R13.Location = New System.Drawing.Point(3, 129)
        Me.TB_R13.Name = "TB_R13"
        Me.TB_R13.Size = New System.Drawing.Size(43, 20)
        Me.TB_R13.TabIndex = 38
        Me.TB_R13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_R23
        '
        Me.TB_R23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R23.Location = New System.Drawing.Point(56, 129)
        Me.TB_R23.Name = "TB_R23"
        Me.TB_R23.Size = New System.Drawing.Size(43, 20)
        Me.TB_R23.TabIndex = 39
        Me.TB_R23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(216, 550)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(14, 21)
        Me.Label45.TabIndex = 31
        Me.Label45.Text = "R"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label46
        '
        Me.Label46.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label46.Location = New System.Drawing.Point(200, 542)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(16, 21)
        Me.Label46.TabIndex = 31
        Me.Label46.Text = "g"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label47
        '
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(216, 577)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(16, 21)
        Me.Label47.TabIndex = 48
        Me.Label47.Text = "R"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label48
        '
        Me.Label48.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label48.Location = New System.Drawing.Point(200, 569)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(16, 21)
        Me.Label48.TabIndex = 47
        Me.Label48.Text = "g"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label49
        '
        Me.Label49.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label49.Location = New System.Drawing.Point(200, 601)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(13, 21)
        Me.Label49.TabIndex = 47
        Me.Label49.Text = "g"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label50
        '
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(216, 609)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(16, 21)
        Me.Label50.TabIndex = 48
        Me.Label50.Text = "R"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(488, 545)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(72, 48)
        Me.Button5.TabIndex = 46
        Me.Button5.TabStop = False
        Me.Button5.Text = "Ripristina i Valori di Norma"
        '
        'TB_A27
        '
        Me.TB_A27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A27.Location = New System.Drawing.Point(400, 248)
        Me.TB_A27.Name = "TB_A27"
        Me.TB_A27.Size = New System.Drawing.Size(64, 20)
        Me.TB_A27.TabIndex = 22
        Me.TB_A27.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_A28
        '
        Me.TB_A28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A28.Location = New System.Drawing.Point(400, 272)
        Me.TB_A28.Name = "TB_A28"
        Me.TB_A28.Size = New System.Drawing.Size(64, 20)
        Me.TB_A28.TabIndex = 23
        Me.TB_A28.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label51
        '
        Me.Label51.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label51.Location = New System.Drawing.Point(200, 248)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(16, 21)
        Me.Label51.TabIndex = 31
        Me.Label51.Text = "g"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label52
        '
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(216, 256)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(24, 21)
        Me.Label52.TabIndex = 31
        Me.Label52.Text = "Q"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_A18
        '
        Me.TB_A18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A18.Location = New System.Drawing.Point(328, 272)
        Me.TB_A18.Name = "TB_A18"
        Me.TB_A18.Size = New System.Drawing.Size(64, 20)
        Me.TB_A18.TabIndex = 15
        Me.TB_A18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label53
        '
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(16, 272)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(160, 21)
        Me.Label53.TabIndex = 35
        Me.Label53.Text = "Speciale Sfavorevole"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_A17
        '
        Me.TB_A17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_A17.Location = New System.Drawing.Point(328, 248)
        Me.TB_A17.Name = "TB_A17"
        Me.TB_A17.Size = New System.Drawing.Size(64, 20)
        Me.TB_A17.TabIndex = 14
        Me.TB_A17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label54
        '
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(16, 248)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(160, 21)
        Me.Label54.TabIndex = 34
        Me.Label54.Text = "Speciale Favorevole"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_E7
        '
        Me.TB_E7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_E7.Location = New System.Drawing.Point(248, 248)
        Me.TB_E7.Name = "TB_E7"
        Me.TB_E7.Size = New System.Drawing.Size(64, 20)
        Me.TB_E7.TabIndex = 6
        Me.TB_E7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_E8
        '
        Me.TB_E8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB_E8.Location = New System.Drawing.Point(248, 272)
        Me.TB_E8.Name = "TB_E8"
        Me.TB_E8.Size = New System.Drawing.Size(64, 20)
        Me.TB_E8.TabIndex = 7
        Me.TB_E8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label55
        '
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(256, 16)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(200, 16)
        Me.Label55.TabIndex = 49
        Me.Label55.Text = "NTC08 (Tab. 6.2.I)"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label56
        '
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(336, 340)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(200, 16)
        Me.Label56.TabIndex = 50
        Me.Label56.Text = "NTC08 (Tab. 6.2.II)"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label57
        '
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(7, 19)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(133, 16)
        Me.Label57.TabIndex = 51
        Me.Label57.Text = "NTC08 (Tab. 6.5.I)"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_R25
        '
        Me.TB_R25.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TB_R25.Location = New System.Drawing.Point(302, 675)
        Me.TB_R25.Name = "TB_R25"
        Me.TB_R25.Size = New System.Drawing.Size(43, 20)
        Me.TB_R25.TabIndex = 39
        Me.TB_R25.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label58
        '
        Me.Label58.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label58.Location = New System.Drawing.Point(200, 667)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(13, 21)
        Me.Label58.TabIndex = 47
        Me.Label58.Text = "g"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label59
        '
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(32, 675)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(136, 21)
        Me.Label59.TabIndex = 46
        Me.Label59.Text = "Stabilità Globale"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label60
        '
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(216, 675)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(16, 21)
        Me.Label60.TabIndex = 48
        Me.Label60.Text = "R"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label61
        '
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(355, 675)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(151, 21)
        Me.Label61.TabIndex = 46
        Me.Label61.Text = "NTC08 (Tab. 6.8.I )"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label62
        '
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(216, 641)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(16, 21)
        Me.Label62.TabIndex = 48
        Me.Label62.Text = "R"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label63
        '
        Me.Label63.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label63.Location = New System.Drawing.Point(200, 633)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(13, 21)
        Me.Label63.TabIndex = 47
        Me.Label63.Text = "g"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_R24
        '
        Me.TB_R24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R24.Location = New System.Drawing.Point(56, 161)
        Me.TB_R24.Name = "TB_R24"
        Me.TB_R24.Size = New System.Drawing.Size(43, 20)
        Me.TB_R24.TabIndex = 39
        Me.TB_R24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_R14
        '
        Me.TB_R14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R14.Location = New System.Drawing.Point(3, 161)
        Me.TB_R14.Name = "TB_R14"
        Me.TB_R14.Size = New System.Drawing.Size(43, 20)
        Me.TB_R14.TabIndex = 38
        Me.TB_R14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_R34
        '
        Me.TB_R34.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R34.Location = New System.Drawing.Point(105, 161)
        Me.TB_R34.Name = "TB_R34"
        Me.TB_R34.Size = New System.Drawing.Size(43, 20)
        Me.TB_R34.TabIndex = 40
        Me.TB_R34.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label64
        '
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(32, 641)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(160, 21)
        Me.Label64.TabIndex = 46
        Me.Label64.Text = "Resist. terreno di valle"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label65
        '
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(153, 47)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(43, 21)
        Me.Label65.TabIndex = 31
        Me.Label65.Text = "(R3)"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_R41
        '
        Me.TB_R41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R41.Location = New System.Drawing.Point(153, 68)
        Me.TB_R41.Name = "TB_R41"
        Me.TB_R41.Size = New System.Drawing.Size(43, 20)
        Me.TB_R41.TabIndex = 34
        Me.TB_R41.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_R42
        '
        Me.TB_R42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R42.Location = New System.Drawing.Point(153, 100)
        Me.TB_R42.Name = "TB_R42"
        Me.TB_R42.Size = New System.Drawing.Size(43, 20)
        Me.TB_R42.TabIndex = 37
        Me.TB_R42.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_R43
        '
        Me.TB_R43.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R43.Location = New System.Drawing.Point(153, 132)
        Me.TB_R43.Name = "TB_R43"
        Me.TB_R43.Size = New System.Drawing.Size(43, 20)
        Me.TB_R43.TabIndex = 40
        Me.TB_R43.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_R44
        '
        Me.TB_R44.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R44.Location = New System.Drawing.Point(153, 164)
        Me.TB_R44.Name = "TB_R44"
        Me.TB_R44.Size = New System.Drawing.Size(43, 20)
        Me.TB_R44.TabIndex = 40
        Me.TB_R44.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label66
        '
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(133, 32)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(85, 16)
        Me.Label66.TabIndex = 51
        Me.Label66.Text = "Tab.7.11.III"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label70)
        Me.Panel1.Controls.Add(Me.Label65)
        Me.Panel1.Controls.Add(Me.Label69)
        Me.Panel1.Controls.Add(Me.Label68)
        Me.Panel1.Controls.Add(Me.Label66)
        Me.Panel1.Controls.Add(Me.TB_R54)
        Me.Panel1.Controls.Add(Me.Label67)
        Me.Panel1.Controls.Add(Me.TB_R53)
        Me.Panel1.Controls.Add(Me.TB_R44)
        Me.Panel1.Controls.Add(Me.TB_R52)
        Me.Panel1.Controls.Add(Me.TB_R43)
        Me.Panel1.Controls.Add(Me.TB_R51)
        Me.Panel1.Controls.Add(Me.TB_R42)
        Me.Panel1.Controls.Add(Me.TB_R41)
        Me.Panel1.Location = New System.Drawing.Point(247, 701)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(230, 194)
        Me.Panel1.TabIndex = 52
        '
        'Label70
        '
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(38, 47)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(43, 21)
        Me.Label70.TabIndex = 31
        Me.Label70.Text = "(R3)"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label69
        '
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(18, 32)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(85, 16)
        Me.Label69.TabIndex = 51
        Me.Label69.Text = "Tab.6.5.I"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label68
        '
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(3, 14)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(102, 16)
        Me.Label68.TabIndex = 51
        Me.Label68.Text = "Ver. Statiche"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_R54
        '
        Me.TB_R54.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R54.Location = New System.Drawing.Point(38, 164)
        Me.TB_R54.Name = "TB_R54"
        Me.TB_R54.Size = New System.Drawing.Size(43, 20)
        Me.TB_R54.TabIndex = 40
        Me.TB_R54.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label67
        '
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(121, 14)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(104, 16)
        Me.Label67.TabIndex = 51
        Me.Label67.Text = "Ver. Sismiche"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_R53
        '
        Me.TB_R53.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R53.Location = New System.Drawing.Point(38, 132)
        Me.TB_R53.Name = "TB_R53"
        Me.TB_R53.Size = New System.Drawing.Size(43, 20)
        Me.TB_R53.TabIndex = 40
        Me.TB_R53.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_R52
        '
        Me.TB_R52.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R52.Location = New System.Drawing.Point(38, 100)
        Me.TB_R52.Name = "TB_R52"
        Me.TB_R52.Size = New System.Drawing.Size(43, 20)
        Me.TB_R52.TabIndex = 37
        Me.TB_R52.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_R51
        '
        Me.TB_R51.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TB_R51.Location = New System.Drawing.Point(38, 68)
        Me.TB_R51.Name = "TB_R51"
        Me.TB_R51.Size = New System.Drawing.Size(43, 20)
        Me.TB_R51.TabIndex = 34
        Me.TB_R51.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TB_R14)
        Me.Panel2.Controls.Add(Me.TB_R24)
        Me.Panel2.Controls.Add(Me.Label57)
        Me.Panel2.Controls.Add(Me.TB_R13)
        Me.Panel2.Controls.Add(Me.TB_R23)
        Me.Panel2.Controls.Add(Me.TB_R12)
        Me.Panel2.Controls.Add(Me.TB_R22)
        Me.Panel2.Controls.Add(Me.TB_R11)
        Me.Panel2.Controls.Add(Me.TB_R21)
        Me.Panel2.Controls.Add(Me.TB_R34)
        Me.Panel2.Controls.Add(Me.Label43)
        Me.Panel2.Controls.Add(Me.Label39)
        Me.Panel2.Controls.Add(Me.TB_R33)
        Me.Panel2.Controls.Add(Me.TB_R31)
        Me.Panel2.Controls.Add(Me.TB_R32)
        Me.Panel2.Controls.Add(Me.Label40)
        Me.Panel2.Location = New System.Drawing.Point(247, 481)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(153, 188)
        Me.Panel2.TabIndex = 53
        '
        'Form9
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(572, 709)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.Label64)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.TB_A13)
        Me.Controls.Add(Me.TB_A14)
        Me.Controls.Add(Me.TB_A11)
        Me.Controls.Add(Me.TB_A12)
        Me.Controls.Add(Me.TB_A22)
        Me.Controls.Add(Me.TB_A24)
        Me.Controls.Add(Me.TB_A23)
        Me.Controls.Add(Me.TB_A21)
        Me.Controls.Add(Me.TB_M11)
        Me.Controls.Add(Me.TB_M12)
        Me.Controls.Add(Me.TB_M14)
        Me.Controls.Add(Me.TB_M13)
        Me.Controls.Add(Me.TB_M21)
        Me.Controls.Add(Me.TB_M23)
        Me.Controls.Add(Me.TB_M24)
        Me.Controls.Add(Me.TB_M22)
        Me.Controls.Add(Me.TB_A25)
        Me.Controls.Add(Me.TB_A26)
        Me.Controls.Add(Me.TB_A16)
        Me.Controls.Add(Me.TB_A15)
        Me.Controls.Add(Me.TB_E3)
        Me.Controls.Add(Me.TB_E2)
        Me.Controls.Add(Me.TB_E1)
        Me.Controls.Add(Me.TB_E5)
        Me.Controls.Add(Me.TB_E6)
        Me.Controls.Add(Me.TB_E4)
        Me.Controls.Add(Me.TB_A27)
        Me.Controls.Add(Me.TB_A28)
        Me.Controls.Add(Me.TB_A18)
        Me.Controls.Add(Me.TB_A17)
        Me.Controls.Add(Me.TB_E7)
        Me.Controls.Add(Me.TB_E8)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button0)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.Label63)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label62)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.TB_R25)
        Me.Controls.Add(Me.Label58)
        Me.Controls.Add(Me.Label59)
        Me.Controls.Add(Me.Label60)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "Form9"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Coefficienti S.L.U."
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
