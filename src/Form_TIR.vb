''' <summary>
''' Lets the user pick a divisor, Coeff_XT, from five preset rows of Correl_Tiranti or type a custom
''' one, and shows Rcal_Tirante divided by it in L1. Load fills the labels and options and checks
''' the option that matches the shared Coeff_XT. Radio, key, text and activation events all lead to
''' Aggiorna_Rk, which rereads the selection and redraws the result. Rcal_Tirante, Coeff_XT and
''' Rk_Tirante live outside the form. OK stores the result and clears calculation flags so that
''' dependent results are redone.
''' </summary>
Public Class Form_TIR
    Inherits System.Windows.Forms.Form

    Private Sub Form_TIR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Units codes 1 to 4 pick the unit label. Any other value leaves both labels empty.
        Dim t As String = ""
        Select Case Units
            Case 1
                t = "t "
            Case 2
                t = "kg"
            Case 3
                t = "kN"
            Case 4
                t = "MN"
        End Select

        Label10.Text = t
        Lb01.Text = t

        ' Any other Normativa value leaves Label4 unchanged.
        If Normativa = "NTC08" Then Label4.Text = "NTC08 (Tab. 6.6.III)"
        If Normativa = "NTC18" Then Label4.Text = "NTC18 (Tab. 6.6.III)"

        ' Column 2 of each Correl_Tiranti row is the option caption, and column 1 holds the
        ' coefficient it stands for.
        RB1.Text = Correl_Tiranti(1, 2)
        RB2.Text = Correl_Tiranti(2, 2)
        RB3.Text = Correl_Tiranti(3, 2)
        RB4.Text = Correl_Tiranti(4, 2)
        RB5.Text = Correl_Tiranti(5, 2)
        RB6.Text = "Altro ...."

        TB_X.Enabled = False
        ' A zero coefficient counts as unset and defaults to row 1, so the first preset is checked
        ' instead of the custom option.
        If Coeff_XT = 0 Then Coeff_XT = Correl_Tiranti(1, 1)
        ' The match uses exact equality. A value equal to no preset row checks the custom option
        ' and enables TB_X.
        If Coeff_XT = Correl_Tiranti(1, 1) Then
            RB1.Checked = True
        ElseIf Coeff_XT = Correl_Tiranti(2, 1) Then
            RB2.Checked = True
        ElseIf Coeff_XT = Correl_Tiranti(3, 1) Then
            RB3.Checked = True
        ElseIf Coeff_XT = Correl_Tiranti(4, 1) Then
            RB4.Checked = True
        ElseIf Coeff_XT = Correl_Tiranti(5, 1) Then
            RB5.Checked = True
        Else
            RB6.Checked = True : TB_X.Enabled = True
        End If
        ' Format uses the locale's decimal separator. Mid overwrites the third character from the
        ' end with a dot, so "1,80" (length 4) becomes "1.80", which Val can read back.
        TB_X.Text = Format(Coeff_XT, "0.00") : With TB_X : Mid(.Text, Len(TB_X.Text) - 2, 1) = "." : End With
        TB_Rcal_Tir.Text = Format(Rcal_Tirante, "####0.00") : With TB_Rcal_Tir : Mid(.Text, Len(TB_Rcal_Tir.Text) - 2, 1) = "." : End With

        Aggiorna_Rk()

    End Sub
    Sub Aggiorna_Rcal()

        ' A typed comma is read as the decimal point. Val stops at the first non-numeric character,
        ' and empty text gives 0.
        Rcal_Tirante = Val(Replace(TB_Rcal_Tir.Text, ",", "."))
        TB_Rcal_Tir.Text = Format(Rcal_Tirante, "####0.00") : With TB_Rcal_Tir : Mid(.Text, Len(TB_Rcal_Tir.Text) - 2, 1) = "." : End With

    End Sub
    Sub Aggiorna_Rk()

        ' The box is disabled first and re-enabled only while the custom option is checked.
        TB_X.Enabled = False
        If RB1.Checked = True Then Coeff_XT = Correl_Tiranti(1, 1)
        If RB2.Checked = True Then Coeff_XT = Correl_Tiranti(2, 1)
        If RB3.Checked = True Then Coeff_XT = Correl_Tiranti(3, 1)
        If RB4.Checked = True Then Coeff_XT = Correl_Tiranti(4, 1)
        If RB5.Checked = True Then Coeff_XT = Correl_Tiranti(5, 1)
        If RB6.Checked = True Then
            ' A zero or unreadable custom entry keeps the previous coefficient.
            If Val(Replace(TB_X.Text, ",", ".")) <> 0 Then Coeff_XT = Val(Replace(TB_X.Text, ",", "."))
            TB_X.Enabled = True
        End If
        ' Setting TB_X.Text also raises TB_X_TextChanged, which recomputes L1 as well.
        TB_X.Text = Format(Coeff_XT, "0.00") : With TB_X : Mid(.Text, Len(TB_X.Text) - 2, 1) = "." : End With

        ' For example, Rcal_Tirante 100 with coefficient 1.80 shows 55.56.
        L1.Text = Format(Rcal_Tirante / Coeff_XT, "####0.00") : With L1 : Mid(.Text, Len(L1.Text) - 2, 1) = "." : End With

    End Sub

    ''' <summary>
    ''' CheckedChanged fires both on the button being unchecked and on the one being checked. Either
    ''' way, Aggiorna_Rk reads whichever option is now checked.
    ''' </summary>
    Private Sub RB1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB1.CheckedChanged

        Aggiorna_Rk()

    End Sub

    Private Sub RB2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB2.CheckedChanged

        Aggiorna_Rk()

    End Sub

    Private Sub RB3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB3.CheckedChanged

        Aggiorna_Rk()

    End Sub

    Private Sub RB4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB4.CheckedChanged

        Aggiorna_Rk()

    End Sub

    Private Sub RB5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB5.CheckedChanged

        Aggiorna_Rk()

    End Sub

    Private Sub RB6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB6.CheckedChanged

        TB_X.Enabled = False
        If RB6.Checked = True Then TB_X.Enabled = True
        ' Shows the current coefficient as the starting value for a custom entry.
        TB_X.Text = Format(Coeff_XT, "0.00") : With TB_X : Mid(.Text, Len(TB_X.Text) - 2, 1) = "." : End With
        Aggiorna_Rk()

    End Sub

    Private Sub TB_X_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_X.KeyPress

        ' Setting Handled stops the TextBox from processing the Enter key itself.
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            If Val(Replace(TB_X.Text, ",", ".")) <> 0 Then Coeff_XT = Val(Replace(TB_X.Text, ",", "."))
            TB_X.Text = Format(Coeff_XT, "0.00") : With TB_X : Mid(.Text, Len(TB_X.Text) - 2, 1) = "." : End With
            Aggiorna_Rk()
        End If

    End Sub

    Private Sub TB_Rcal_Tir_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Rcal_Tir.KeyPress

        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            ' Aggiorna_Rcal rereads the same text and rewrites it with a dot separator.
            Rcal_Tirante = Val(Replace(TB_Rcal_Tir.Text, ",", "."))
            Aggiorna_Rcal()
            Aggiorna_Rk()
        End If

    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click

        ' Val reads L1 directly. This works because L1 is only ever set through Format plus the
        ' dot substitution.
        Rk_Tirante = Val(L1.Text)
        ' Clearing these flags marks results computed elsewhere as needing recalculation.
        Calcolato = 0
        Primo_Calcolo = 0
        Calcolato_Gstab = False
        Primo_Calcolo_Gstab = False
        MNT_Elevazione_Calcolati = False
        ActiveForm.Close()

    End Sub

    Private Sub TB_Rcal_Tir_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Rcal_Tir.TextChanged

        ' This runs on every edit, so L1 follows the typing without Enter.
        Rcal_Tirante = Val(Replace(TB_Rcal_Tir.Text, ",", "."))
        Aggiorna_Rk()

    End Sub

    Private Sub TB_X_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_X.TextChanged

        ' Zero, empty or non-numeric text is ignored, keeping the last coefficient and the shown
        ' result.
        If Val(Replace(TB_X.Text, ",", ".")) = 0 Then Exit Sub
        Coeff_XT = Val(Replace(TB_X.Text, ",", "."))
        L1.Text = Format(Rcal_Tirante / Coeff_XT, "####0.00") : With L1 : Mid(.Text, Len(L1.Text) - 2, 1) = "." : End With

    End Sub

    Private Sub Form_TIR_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        ' On each activation the box starts disabled, and Aggiorna_Rk re-enables it only if the
        ' custom option is checked.
        TB_X.Enabled = False
        Aggiorna_Rk()

    End Sub

End Class
