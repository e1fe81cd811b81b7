''' <summary>
''' Calculation options: units, thrust coefficient, design approach and the three soil-strength
''' ratios. Form1 builds one instance and shows it again and again with Visible = True, so the
''' boxes are filled each time it becomes visible and OK only hides it.
''' </summary>
Public Class Form7

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Fills the controls from the globals, which a project opened since the last showing may
    ''' have changed. NTC18 allows approach 2 only, as Form1_Load forces it.
    ''' </summary>
    Private Sub Form7_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Not Visible Then Exit Sub

        RB_t.Checked = (Units = 1)
        RB_kg.Checked = (Units = 2)
        RB_kN.Checked = (Units = 3)

        RB_Ka.Checked = (Spinte_ko = 0)
        RB_Ko.Checked = (Spinte_ko = 1)

        RB_App1.Enabled = (Normativa <> "NTC18")
        RB_App1.Checked = (Approccio_Calcolo = 1)
        RB_App2.Checked = (Approccio_Calcolo = 2)

        ' Format follows the current culture; with three decimals the separator is always the
        ' fourth character from the end, and it is forced to "." so that Val reads it back.
        TB_fV.Text = Format(f_attr_V, "#####0.000")
        Mid(TB_fV.Text, Len(TB_fV.Text) - 3, 1) = "."
        TB_fB.Text = Format(f_attr_B, "#####0.000")
        Mid(TB_fB.Text, Len(TB_fB.Text) - 3, 1) = "."
        TB_cB.Text = Format(f_Coe_B, "#####0.000")
        Mid(TB_cB.Text, Len(TB_cB.Text) - 3, 1) = "."
    End Sub

    ''' <summary>
    ''' Writes the choices back, with Gw following Units as Form1_Load sets it, clears the results
    ''' as Form9 does on confirm and hides the dialog. Form1 shows the new values when it is
    ''' activated again.
    ''' </summary>
    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        If RB_t.Checked Then Units = 1
        If RB_kg.Checked Then Units = 2
        If RB_kN.Checked Then Units = 3
        If (Units = 1) Then
            Gw = 1.0
        End If
        If (Units = 2) Then
            Gw = 1000.0
        End If
        If (Units = 3) Then
            Gw = 10.0
        End If

        If RB_Ka.Checked Then Spinte_ko = 0
        If RB_Ko.Checked Then Spinte_ko = 1

        If RB_App1.Checked Then Approccio_Calcolo = 1
        If RB_App2.Checked Then Approccio_Calcolo = 2
        If Normativa = "NTC18" Then Approccio_Calcolo = 2

        ' Val always takes "." as the decimal point: "0.667" gives 0.667, "0,667" gives 0.
        f_attr_V = Val(TB_fV.Text)
        f_attr_B = Val(TB_fB.Text)
        f_Coe_B = Val(TB_cB.Text)

        Calcolato = 0
        Primo_Calcolo = 0
        Calcolato_Gstab = False
        Primo_Calcolo_Gstab = False

        Visible = False
    End Sub

    ''' <summary>
    ''' ControlBox = False hides the close box on Windows, but a window manager may still offer
    ''' one. Closing would dispose the one instance Form1 shows again, so it only hides, without
    ''' applying the choices.
    ''' </summary>
    Private Sub Form7_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Visible = False
        End If
    End Sub

End Class
