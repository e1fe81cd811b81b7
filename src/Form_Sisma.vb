''' <summary>
''' Edits the seismic parameters held in shared global variables: ag/g, the amplification factors Ss
''' and St, the soil category and the beta coefficients. It shows the peak acceleration Amax =
''' ag/g·Ss·St and the horizontal and vertical coefficients derived from it. Estrai_Beta picks beta
''' for local and global stability, then Calcola_Ksism turns beta and Amax into kh and kv (kv is
''' half of kh) in read-only labels. The editable kh/kv boxes keep their own values, which only the
''' copy buttons overwrite with the computed ones. OK reads every box back into the globals, resets
''' the calculation flags and closes the form. Every number is shown with a forced "." decimal point
''' so that Val, which only accepts ".", reads it back.
''' </summary>
Public Class Form_Sisma

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent

    End Sub

    Private Sub Form_Sisma_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Label20 is the "ko" warning; it stays hidden unless Estrai_Beta shows it.
        Label20.Visible = False

        Panel2.Top = 272
        Panel2.Left = 18

        ' Only "NTC08" and "NTC18" are handled; any other value leaves Label17 and Panel2 as set
        ' in the designer.
        If (Normativa = "NTC08") Then Label17.Text = "( Tab.7.11.II )"
        If (Normativa = "NTC08") Then Panel2.Visible = False

        If (Normativa = "NTC18") Then Label17.Text = "( Cap.7.11.6.2.1 )"
        If (Normativa = "NTC18") Then Panel2.Visible = True

        ' Format uses the system decimal separator, and Mid overwrites the character four places
        ' from the end with "." (a comma locale gives "0,1500", so position 2 becomes ".").
        ' Setting Text also raises TB_acc_TextChanged, which recomputes Amax and beta.
        TB_acc.Text = Format(Ag_su_G, "#####0.0000")
        Mid(TB_acc.Text, Len(TB_acc.Text) - 4, 1) = "."

        ' The trailing " )" shifts the separator of the "0.000" number to five places from the
        ' end.
        Label19.Text = "( <= " + Format(Limite_BETA(Num_Casi_Beta), "0.000") + " )"
        Mid(Label19.Text, Len(Label19.Text) - 5, 1) = "."

        TB_Ss.Text = Format(Ss, "#####0.00")
        Mid(TB_Ss.Text, Len(TB_Ss.Text) - 2, 1) = "."

        TB_St.Text = Format(St, "#####0.00")
        Mid(TB_St.Text, Len(TB_St.Text) - 2, 1) = "."

        Dim k As Integer
        ' Tipo_Suolo is 1-based, and its index is the column index Estrai_Beta uses in BETA and
        ' BETA_GSTAB.
        For k = 1 To Num_Tipi_Suolo
            ComboBox1.Items.Add(Tipo_Suolo(k))
        Next
        ' Setting Text to a listed item selects it, which may raise
        ' ComboBox1_SelectedIndexChanged.
        ComboBox1.Text = Categoria_Suolo

        Amax = Ag_su_G * Ss * St
        Label8.Text = Format(Amax, "0.0000")
        Mid(Label8.Text, Len(Label8.Text) - 4, 1) = "."

        ' Beta must be extracted before the beta boxes are filled and before Calcola_Ksism reads
        ' Coeff_Beta.
        Estrai_Beta()
        TB_Beta.Text = Format(Coeff_Beta, "0.00")
        Mid(TB_Beta.Text, Len(TB_Beta.Text) - 2, 1) = "."

        TB_Beta_Gstab.Text = Format(Coeff_Beta_GSTAB, "0.00")
        Mid(TB_Beta_Gstab.Text, Len(TB_Beta_Gstab.Text) - 2, 1) = "."

        ' Only read back when the box loses focus, in TB_Incr_Beta_Leave.
        TB_Incr_Beta.Text = Format(Incr_Coeff_Betam, "0")

        ' These boxes hold the coefficients actually stored, independent of the labels
        ' Calcola_Ksism fills.
        TB_kh.Text = Format(k_sism_H, "0.0000")
        Mid(TB_kh.Text, Len(TB_kh.Text) - 4, 1) = "."
        TB_kv.Text = Format(k_sism_V, "0.0000")
        Mid(TB_kv.Text, Len(TB_kv.Text) - 4, 1) = "."

        TB_kh_Gstab.Text = Format(kH_GSTAB, "0.0000")
        Mid(TB_kh_Gstab.Text, Len(TB_kh_Gstab.Text) - 4, 1) = "."
        TB_kv_Gstab.Text = Format(kV_GSTAB, "0.0000")
        Mid(TB_kv_Gstab.Text, Len(TB_kv_Gstab.Text) - 4, 1) = "."

        Calcola_Ksism()
    End Sub

    ''' <summary>
    ''' Example: Coeff_Beta 0.24 and Amax 0.18 give kh = 0.0432 and kv = 0.0216; the same is then
    ''' done with Coeff_Beta_GSTAB.
    ''' </summary>
    Sub Calcola_Ksism()
        Dim kh, kv As Single

        kh = Coeff_Beta * Amax
        ' kh is rounded to four decimals before halving, so kv derives from the kh that is
        ' displayed.
        kh = CSng(Math.Round(kh, 4))
        kv = kh * 0.5
        kv = CSng(Math.Round(kv, 4))
        Label11.Text = Format(kh, "0.0000")
        Mid(Label11.Text, Len(Label11.Text) - 4, 1) = "."
        Label13.Text = Format(kv, "0.0000")
        Mid(Label13.Text, Len(Label13.Text) - 4, 1) = "."

        ' The global-stability pair goes to Label30/Label31, which BT_Copy2 copies into the
        ' editable boxes.
        kh = Coeff_Beta_GSTAB * Amax
        kh = CSng(Math.Round(kh, 4))
        kv = kh * 0.5
        kv = CSng(Math.Round(kv, 4))
        Label30.Text = Format(kh, "0.0000")
        Mid(Label30.Text, Len(Label30.Text) - 4, 1) = "."
        Label31.Text = Format(kv, "0.0000")
        Mid(Label31.Text, Len(Label31.Text) - 4, 1) = "."

    End Sub

    Sub Estrai_Beta()
        Dim i, j As Integer

        'Stabilità Globale
        For i = 1 To Num_Casi_Beta_GSTAB
            ' Takes the first interval whose upper limit is at or above Ag_su_G, so the limits
            ' must ascend. If no limit is reached, j is left unchanged.
            If Ag_su_G <= Limite_BETA_GSTAB(i) Then
                j = i
                Exit For
            End If
        Next
        For i = 1 To Num_Tipi_Suolo
            ' If the category matches no Tipo_Suolo, Coeff_Beta_GSTAB keeps its previous value.
            If Categoria_Suolo = Tipo_Suolo(i) Then
                Coeff_Beta_GSTAB = BETA_GSTAB(j, i)
                Exit For
            End If
        Next

        'Stabilità locale
        'NTC08
        If (Normativa = "NTC08") Then
            'particolare caso spinte ko: beta=1
            If Spinte_ko = 1 Then
                ' In the "ko" case beta is forced to 1 and Return skips the table lookup; the
                ' global-stability beta above is already set.
                Coeff_Beta = 1.0
                Label20.Text = "Attenzione! Analisi in condizioni ""ko"" - Beta=1.00"
                Label20.Visible = True
                Return
            Else
                Label20.Visible = False
            End If
            ' j is shared with the loop above. TB_acc_TextChanged caps Ag_su_G at the last
            ' Limite_BETA, so a value typed there always falls in some interval.
            For i = 1 To Num_Casi_Beta
                If Ag_su_G <= Limite_BETA(i) Then
                    j = i
                    Exit For
                End If
            Next
            For i = 1 To Num_Tipi_Suolo
                If Categoria_Suolo = Tipo_Suolo(i) Then
                    Coeff_Beta = BETA(j, i)
                    ' BETA_NTC08 keeps the table value separately from Coeff_Beta.
                    BETA_NTC08 = Coeff_Beta
                    Exit For
                End If
            Next
        End If
        'NTC18
        If (Normativa = "NTC18") Then
            'particolare caso spinte ko: beta=1
            If Spinte_ko = 1 Then
                Coeff_Beta = 1.0
                Label20.Text = "Attenzione! Analisi in condizioni ""ko"" - Beta=1.00"
                Label20.Visible = True
                ' Panel2 holds the NTC18 inputs and is hidden while beta is forced to 1.
                Panel2.Visible = False
                Return
            Else
                Label20.Visible = False
            End If
            ' Under NTC18, local beta comes from BETA_NTC18 and not from a table.
            Coeff_Beta = BETA_NTC18
            Panel2.Visible = True
        End If


    End Sub

    Private Sub TB_acc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_acc.TextChanged
        ' Val returns 0 for empty text or text that does not start with a number.
        Ag_su_G = Val(TB_acc.Text)
        ' Rewriting TB_acc.Text inside this handler raises it again with the capped value, which
        ' no longer exceeds the limit, so it nests only one level.
        If Ag_su_G > Limite_BETA(Num_Casi_Beta) Then
            Ag_su_G = Limite_BETA(Num_Casi_Beta)
            MsgBox("ag/g > " & Limite_BETA(Num_Casi_Beta) & " Non Contemplato!")
            Ag_su_G = Limite_BETA(Num_Casi_Beta)
            TB_acc.Text = Format(Ag_su_G, "#####0.0000")
            Mid(TB_acc.Text, Len(TB_acc.Text) - 4, 1) = "."
            TB_Ss.Focus()
        End If
        Amax = Ag_su_G * Ss * St
        Label8.Text = Format(Amax, "0.0000")
        Mid(Label8.Text, Len(Label8.Text) - 4, 1) = "."
        ' Beta depends on ag/g, so it is re-extracted here, unlike in the Ss and St handlers.
        Estrai_Beta()
        TB_Beta.Text = Format(Coeff_Beta, "0.00")
        Mid(TB_Beta.Text, Len(TB_Beta.Text) - 2, 1) = "."
        Calcola_Ksism()

        TB_Beta_Gstab.Text = Format(Coeff_Beta_GSTAB, "0.00")
        Mid(TB_Beta_Gstab.Text, Len(TB_Beta_Gstab.Text) - 2, 1) = "."
        Calcola_Ksism()
    End Sub

    Private Sub TB_Ss_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Ss.TextChanged
        ' Ss does not affect beta, so only Amax and the coefficients are recomputed.
        Ss = Val(TB_Ss.Text)
        Amax = Ag_su_G * Ss * St
        Label8.Text = Format(Amax, "0.0000")
        Mid(Label8.Text, Len(Label8.Text) - 4, 1) = "."
        Calcola_Ksism()
    End Sub

    Private Sub TB_St_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_St.TextChanged
        St = Val(TB_St.Text)
        Amax = Ag_su_G * Ss * St
        Label8.Text = Format(Amax, "0.0000")
        Mid(Label8.Text, Len(Label8.Text) - 4, 1) = "."
        Calcola_Ksism()
    End Sub

    Private Sub TB_acc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_acc.KeyPress
        ' Handled suppresses the default Enter handling. The box is rewritten from the stored
        ' value in "." form, showing any capped value, and focus moves along the chain acc, Ss,
        ' St, soil category.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            TB_acc.Text = Format(Ag_su_G, "#####0.0000")
            Mid(TB_acc.Text, Len(TB_acc.Text) - 4, 1) = "."
            Calcola_Ksism()
            TB_Ss.Focus()
        End If
    End Sub
    Private Sub TB_Ss_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Ss.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            TB_Ss.Text = Format(Ss, "#####0.00")
            Mid(TB_Ss.Text, Len(TB_Ss.Text) - 2, 1) = "."
            Calcola_Ksism()
            TB_St.Focus()
        End If
    End Sub

    Private Sub TB_St_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_St.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            TB_St.Text = Format(St, "#####0.00")
            Mid(TB_St.Text, Len(TB_St.Text) - 2, 1) = "."
            Calcola_Ksism()
            ComboBox1.Focus()
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Categoria_Suolo = ComboBox1.Text
        Estrai_Beta()
        TB_Beta.Text = Format(Coeff_Beta, "0.00")
        Mid(TB_Beta.Text, Len(TB_Beta.Text) - 2, 1) = "."
        TB_Beta_Gstab.Text = Format(Coeff_Beta_GSTAB, "0.00")
        Mid(TB_Beta_Gstab.Text, Len(TB_Beta_Gstab.Text) - 2, 1) = "."

        Calcola_Ksism()
    End Sub

    Private Sub TB_kh_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_kh.TextChanged
        ' Stores the value directly, with no recalculation; these four boxes override the computed
        ' coefficients.
        k_sism_H = Val(TB_kh.Text)
    End Sub

    Private Sub TB_kv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_kv.TextChanged
        k_sism_V = Val(TB_kv.Text)
    End Sub

    Private Sub TB_kh_Gstab_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_kh_Gstab.TextChanged
        kH_GSTAB = Val(TB_kh_Gstab.Text)
    End Sub

    Private Sub TB_kv_Gstab_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_kv_Gstab.TextChanged
        kV_GSTAB = Val(TB_kv_Gstab.Text)
    End Sub

    Private Sub TB_kh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_kh.KeyPress
        ' Enter moves focus along kh, kv, kh_Gstab, kv_Gstab, then OK.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            TB_kh.Text = Format(k_sism_H, "#####0.0000")
            Mid(TB_kh.Text, Len(TB_kh.Text) - 4, 1) = "."
            TB_kv.Focus()
        End If
    End Sub

    Private Sub TB_kv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_kv.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            TB_kv.Text = Format(k_sism_V, "#####0.0000")
            Mid(TB_kv.Text, Len(TB_kv.Text) - 4, 1) = "."
            TB_kh_Gstab.Focus()
        End If
    End Sub

    Private Sub TB_kh_Gstab_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_kh_Gstab.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            TB_kh_Gstab.Text = Format(kH_GSTAB, "#####0.0000")
            Mid(TB_kh_Gstab.Text, Len(TB_kh_Gstab.Text) - 4, 1) = "."
            TB_kv_Gstab.Focus()
        End If
    End Sub

    Private Sub TB_kv_Gstab_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_kv_Gstab.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            TB_kv_Gstab.Text = Format(kV_GSTAB, "#####0.0000")
            Mid(TB_kv_Gstab.Text, Len(TB_kv_Gstab.Text) - 4, 1) = "."
            ButtonOK.Focus()
        End If
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' Every global is re-read from the displayed text, so what is shown is what is kept.
        Ag_su_G = Val(TB_acc.Text)
        Ss = Val(TB_Ss.Text)
        St = Val(TB_St.Text)
        Amax = Ag_su_G * Ss * St
        Categoria_Suolo = ComboBox1.Text
        ' TB_Beta has no change handler, so a user edit is only taken here, and only the two shown
        ' decimals survive.
        Coeff_Beta = Val(TB_Beta.Text)
        k_sism_H = Val(TB_kh.Text)
        k_sism_V = Val(TB_kv.Text)
        Coeff_Beta_GSTAB = Val(TB_Beta_Gstab.Text)
        kH_GSTAB = Val(TB_kh_Gstab.Text)
        kV_GSTAB = Val(TB_kv_Gstab.Text)
        ' After the inputs change, the calculation flags are cleared, including those for global
        ' stability and the elevation.
        Calcolato = 0
        Primo_Calcolo = 0
        Calcolato_Gstab = False
        Primo_Calcolo_Gstab = False
        MNT_Elevazione_Calcolati = False
        ' ActiveForm is this form when its own button is clicked.
        ActiveForm.Close()
    End Sub

    Private Sub BT_Copy1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Copy1.Click
        'copio veloce i valori NTC per elevazione muro
        TB_kh.Text = Label11.Text
        TB_kv.Text = Label13.Text
    End Sub

    Private Sub BT_Copy2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Copy2.Click
        'copio veloce i valori NTC per GSTAB
        TB_kh_Gstab.Text = Label30.Text
        ' The labels already use ".", and the TextChanged handlers of the target boxes store the
        ' values into kH_GSTAB and kV_GSTAB.
        TB_kv_Gstab.Text = Label31.Text
    End Sub

    Private Sub TB_Incr_Beta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Incr_Beta.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            TB_kh.Focus()
        End If
    End Sub

    Private Sub TB_Incr_Beta_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Incr_Beta.Leave
        ' Unlike the other inputs, this value is stored only when focus leaves the box, not on
        ' each keystroke.
        Incr_Coeff_Betam = Val(TB_Incr_Beta.Text)
    End Sub

End Class
