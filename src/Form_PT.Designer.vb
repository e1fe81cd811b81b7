<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_PT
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

    'Richiesto da Progettazione Win Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Win Form
    'Può essere modificata in Progettazione Win Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TB_Rcal_LV = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TB_Rcal_BV = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RB8 = New System.Windows.Forms.RadioButton
        Me.RB7 = New System.Windows.Forms.RadioButton
        Me.RB6 = New System.Windows.Forms.RadioButton
        Me.RB5 = New System.Windows.Forms.RadioButton
        Me.RB4 = New System.Windows.Forms.RadioButton
        Me.RB3 = New System.Windows.Forms.RadioButton
        Me.RB2 = New System.Windows.Forms.RadioButton
        Me.RB1 = New System.Windows.Forms.RadioButton
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.TB_Rcal_TV = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.L1 = New System.Windows.Forms.Label
        Me.L2 = New System.Windows.Forms.Label
        Me.L3 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Lb03 = New System.Windows.Forms.Label
        Me.Lb02 = New System.Windows.Forms.Label
        Me.Lb01 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TB_Rcal_TM = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.TB_Rcal_BM = New System.Windows.Forms.TextBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.TB_Rcal_LM = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.LB06 = New System.Windows.Forms.Label
        Me.LB05 = New System.Windows.Forms.Label
        Me.LB04 = New System.Windows.Forms.Label
        Me.L6 = New System.Windows.Forms.Label
        Me.L5 = New System.Windows.Forms.Label
        Me.L4 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.TB_X = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 23)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Portata Laterale   (Rcal_L)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Rcal_LV
        '
        Me.TB_Rcal_LV.Location = New System.Drawing.Point(232, 72)
        Me.TB_Rcal_LV.Name = "TB_Rcal_LV"
        Me.TB_Rcal_LV.Size = New System.Drawing.Size(88, 22)
        Me.TB_Rcal_LV.TabIndex = 2
        Me.TB_Rcal_LV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(328, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 23)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "lb10"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(528, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(296, 23)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "(Valore calcolato con i parametri caratteristici del terreno)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(200, 23)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Portata di Base   (Rcal_B)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Rcal_BV
        '
        Me.TB_Rcal_BV.Location = New System.Drawing.Point(232, 96)
        Me.TB_Rcal_BV.Name = "TB_Rcal_BV"
        Me.TB_Rcal_BV.Size = New System.Drawing.Size(88, 22)
        Me.TB_Rcal_BV.TabIndex = 6
        Me.TB_Rcal_BV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(328, 96)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 23)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "lb11"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(528, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(296, 23)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "(Valore calcolato con i parametri caratteristici del terreno)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(24, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(232, 23)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "PALI di FONDAZIONE"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RB8)
        Me.GroupBox1.Controls.Add(Me.RB7)
        Me.GroupBox1.Controls.Add(Me.RB6)
        Me.GroupBox1.Controls.Add(Me.RB5)
        Me.GroupBox1.Controls.Add(Me.RB4)
        Me.GroupBox1.Controls.Add(Me.RB3)
        Me.GroupBox1.Controls.Add(Me.RB2)
        Me.GroupBox1.Controls.Add(Me.RB1)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 168)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(208, 230)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Coeff. di Correlazione"
        '
        'RB8
        '
        Me.RB8.Location = New System.Drawing.Point(16, 194)
        Me.RB8.Name = "RB8"
        Me.RB8.Size = New System.Drawing.Size(184, 24)
        Me.RB8.TabIndex = 6
        Me.RB8.Text = "RadioButton8"
        '
        'RB7
        '
        Me.RB7.Location = New System.Drawing.Point(16, 168)
        Me.RB7.Name = "RB7"
        Me.RB7.Size = New System.Drawing.Size(184, 24)
        Me.RB7.TabIndex = 6
        Me.RB7.Text = "RadioButton7"
        '
        'RB6
        '
        Me.RB6.Location = New System.Drawing.Point(16, 144)
        Me.RB6.Name = "RB6"
        Me.RB6.Size = New System.Drawing.Size(184, 24)
        Me.RB6.TabIndex = 5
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
        Me.Label16.Location = New System.Drawing.Point(240, 176)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(27, 22)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = "x="
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(552, 304)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(232, 23)
        Me.Label15.TabIndex = 43
        Me.Label15.Text = "Portata di Base Caratteristica"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(552, 272)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(232, 23)
        Me.Label17.TabIndex = 42
        Me.Label17.Text = "Portata Laterale  Caratteristica"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(16, 120)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(200, 23)
        Me.Label18.TabIndex = 47
        Me.Label18.Text = "Resistenza Trasversale (Rcal_T)"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Rcal_TV
        '
        Me.TB_Rcal_TV.Location = New System.Drawing.Point(232, 120)
        Me.TB_Rcal_TV.Name = "TB_Rcal_TV"
        Me.TB_Rcal_TV.Size = New System.Drawing.Size(88, 22)
        Me.TB_Rcal_TV.TabIndex = 44
        Me.TB_Rcal_TV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(328, 120)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 23)
        Me.Label19.TabIndex = 45
        Me.Label19.Text = "lb19"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(528, 120)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(296, 23)
        Me.Label20.TabIndex = 46
        Me.Label20.Text = "(Valore da analisi di interazione)"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(552, 336)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(232, 23)
        Me.Label21.TabIndex = 49
        Me.Label21.Text = "Resistenza Trasversale Caratteristica"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(368, 384)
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
        Me.L1.Location = New System.Drawing.Point(296, 272)
        Me.L1.Name = "L1"
        Me.L1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L1.Size = New System.Drawing.Size(72, 26)
        Me.L1.TabIndex = 52
        Me.L1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'L2
        '
        Me.L2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.L2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.L2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L2.Location = New System.Drawing.Point(296, 304)
        Me.L2.Name = "L2"
        Me.L2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L2.Size = New System.Drawing.Size(72, 26)
        Me.L2.TabIndex = 53
        Me.L2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'L3
        '
        Me.L3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.L3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.L3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L3.Location = New System.Drawing.Point(296, 336)
        Me.L3.Name = "L3"
        Me.L3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L3.Size = New System.Drawing.Size(72, 26)
        Me.L3.TabIndex = 54
        Me.L3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(248, 336)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 23)
        Me.Label22.TabIndex = 57
        Me.Label22.Text = "Rk_H"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(248, 304)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(40, 23)
        Me.Label23.TabIndex = 56
        Me.Label23.Text = "Rk_B"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(248, 272)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 23)
        Me.Label24.TabIndex = 55
        Me.Label24.Text = "Rk_L"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lb03
        '
        Me.Lb03.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb03.Location = New System.Drawing.Point(376, 336)
        Me.Lb03.Name = "Lb03"
        Me.Lb03.Size = New System.Drawing.Size(32, 23)
        Me.Lb03.TabIndex = 60
        Me.Lb03.Text = "lb3"
        Me.Lb03.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lb02
        '
        Me.Lb02.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb02.Location = New System.Drawing.Point(376, 304)
        Me.Lb02.Name = "Lb02"
        Me.Lb02.Size = New System.Drawing.Size(32, 23)
        Me.Lb02.TabIndex = 59
        Me.Lb02.Text = "lb2"
        Me.Lb02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Lb01
        '
        Me.Lb01.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb01.Location = New System.Drawing.Point(376, 272)
        Me.Lb01.Name = "Lb01"
        Me.Lb01.Size = New System.Drawing.Size(32, 23)
        Me.Lb01.TabIndex = 58
        Me.Lb01.Text = "lb1"
        Me.Lb01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(320, 176)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(232, 23)
        Me.Label4.TabIndex = 61
        Me.Label4.Text = "NTC08 (Tab. 6.4.IV e 6.4.V)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Rcal_TM
        '
        Me.TB_Rcal_TM.Location = New System.Drawing.Point(384, 120)
        Me.TB_Rcal_TM.Name = "TB_Rcal_TM"
        Me.TB_Rcal_TM.Size = New System.Drawing.Size(88, 22)
        Me.TB_Rcal_TM.TabIndex = 66
        Me.TB_Rcal_TM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label53
        '
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(480, 120)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(42, 23)
        Me.Label53.TabIndex = 67
        Me.Label53.Text = "lb53"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Rcal_BM
        '
        Me.TB_Rcal_BM.Location = New System.Drawing.Point(384, 96)
        Me.TB_Rcal_BM.Name = "TB_Rcal_BM"
        Me.TB_Rcal_BM.Size = New System.Drawing.Size(88, 22)
        Me.TB_Rcal_BM.TabIndex = 64
        Me.TB_Rcal_BM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label52
        '
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(480, 96)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(42, 23)
        Me.Label52.TabIndex = 65
        Me.Label52.Text = "lb52"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Rcal_LM
        '
        Me.TB_Rcal_LM.Location = New System.Drawing.Point(384, 72)
        Me.TB_Rcal_LM.Name = "TB_Rcal_LM"
        Me.TB_Rcal_LM.Size = New System.Drawing.Size(88, 22)
        Me.TB_Rcal_LM.TabIndex = 62
        Me.TB_Rcal_LM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label51
        '
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(480, 72)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(42, 23)
        Me.Label51.TabIndex = 63
        Me.Label51.Text = "lb51"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB06
        '
        Me.LB06.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB06.Location = New System.Drawing.Point(504, 336)
        Me.LB06.Name = "LB06"
        Me.LB06.Size = New System.Drawing.Size(32, 23)
        Me.LB06.TabIndex = 73
        Me.LB06.Text = "lb6"
        Me.LB06.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB05
        '
        Me.LB05.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB05.Location = New System.Drawing.Point(504, 304)
        Me.LB05.Name = "LB05"
        Me.LB05.Size = New System.Drawing.Size(32, 23)
        Me.LB05.TabIndex = 72
        Me.LB05.Text = "lb5"
        Me.LB05.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB04
        '
        Me.LB04.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB04.Location = New System.Drawing.Point(504, 272)
        Me.LB04.Name = "LB04"
        Me.LB04.Size = New System.Drawing.Size(32, 23)
        Me.LB04.TabIndex = 71
        Me.LB04.Text = "lb4"
        Me.LB04.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L6
        '
        Me.L6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.L6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.L6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L6.Location = New System.Drawing.Point(424, 336)
        Me.L6.Name = "L6"
        Me.L6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L6.Size = New System.Drawing.Size(72, 26)
        Me.L6.TabIndex = 70
        Me.L6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'L5
        '
        Me.L5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.L5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.L5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L5.Location = New System.Drawing.Point(424, 304)
        Me.L5.Name = "L5"
        Me.L5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L5.Size = New System.Drawing.Size(72, 26)
        Me.L5.TabIndex = 69
        Me.L5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'L4
        '
        Me.L4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.L4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.L4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L4.Location = New System.Drawing.Point(424, 272)
        Me.L4.Name = "L4"
        Me.L4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L4.Size = New System.Drawing.Size(72, 26)
        Me.L4.TabIndex = 68
        Me.L4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(232, 40)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(88, 23)
        Me.Label28.TabIndex = 74
        Me.Label28.Text = "Valle"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(384, 40)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(88, 23)
        Me.Label29.TabIndex = 75
        Me.Label29.Text = "Monte"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(288, 240)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(88, 23)
        Me.Label30.TabIndex = 76
        Me.Label30.Text = "Valle"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(416, 240)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(88, 23)
        Me.Label31.TabIndex = 77
        Me.Label31.Text = "Monte"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_X
        '
        Me.TB_X.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_X.Enabled = False
        Me.TB_X.Location = New System.Drawing.Point(269, 176)
        Me.TB_X.Name = "TB_X"
        Me.TB_X.Size = New System.Drawing.Size(46, 22)
        Me.TB_X.TabIndex = 78
        '
        'Form_PT
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(832, 433)
        Me.ControlBox = False
        Me.Controls.Add(Me.Lb01)
        Me.Controls.Add(Me.TB_X)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.LB06)
        Me.Controls.Add(Me.LB05)
        Me.Controls.Add(Me.LB04)
        Me.Controls.Add(Me.L6)
        Me.Controls.Add(Me.L5)
        Me.Controls.Add(Me.L4)
        Me.Controls.Add(Me.TB_Rcal_TM)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.TB_Rcal_BM)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.TB_Rcal_LM)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Lb03)
        Me.Controls.Add(Me.Lb02)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.L3)
        Me.Controls.Add(Me.L2)
        Me.Controls.Add(Me.L1)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TB_Rcal_TV)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TB_Rcal_BV)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TB_Rcal_LV)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Form_PT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Capacità Portante Pali "
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RB1 As System.Windows.Forms.RadioButton
    Friend WithEvents RB2 As System.Windows.Forms.RadioButton
    Friend WithEvents RB3 As System.Windows.Forms.RadioButton
    Friend WithEvents RB4 As System.Windows.Forms.RadioButton
    Friend WithEvents RB5 As System.Windows.Forms.RadioButton
    Friend WithEvents RB6 As System.Windows.Forms.RadioButton
    Friend WithEvents RB7 As System.Windows.Forms.RadioButton
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents L1 As System.Windows.Forms.Label
    Friend WithEvents L2 As System.Windows.Forms.Label
    Friend WithEvents L3 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Lb03 As System.Windows.Forms.Label
    Friend WithEvents Lb02 As System.Windows.Forms.Label
    Friend WithEvents Lb01 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TB_Rcal_LV As System.Windows.Forms.TextBox
    Friend WithEvents TB_Rcal_BV As System.Windows.Forms.TextBox
    Friend WithEvents TB_Rcal_TV As System.Windows.Forms.TextBox
    Friend WithEvents TB_Rcal_BM As System.Windows.Forms.TextBox
    Friend WithEvents TB_Rcal_LM As System.Windows.Forms.TextBox
    Friend WithEvents TB_Rcal_TM As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents LB06 As System.Windows.Forms.Label
    Friend WithEvents LB05 As System.Windows.Forms.Label
    Friend WithEvents LB04 As System.Windows.Forms.Label
    Friend WithEvents L6 As System.Windows.Forms.Label
    Friend WithEvents L5 As System.Windows.Forms.Label
    Friend WithEvents RB8 As System.Windows.Forms.RadioButton
    Friend WithEvents TB_X As System.Windows.Forms.TextBox
    Friend WithEvents L4 As System.Windows.Forms.Label
End Class
