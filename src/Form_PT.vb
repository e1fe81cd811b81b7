''' <summary>
''' Edits six Rcal values (Later, Base and Taglio, each for Valle and Monte) and a divisor Coeff_X,
''' and shows each Rcal divided by Coeff_X in labels L1 to L6. All values live in shared globals.
''' Every text box writes its global on TextChanged. Aggiorna_Rk takes Coeff_X from the checked
''' radio button or from the free box TB_X, then refreshes the labels. ButtonOk copies the boxes and
''' labels into the Rcal and Rk globals and closes the form. Numbers are shown with two decimals and
''' a dot, and are read back by turning commas into dots so that Val can parse them.
''' </summary>
Public Class Form_PT

    Private Sub Form_PT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Units values outside 1 to 4 match no Case, so the unit labels are left empty.
        Dim units_attuale As String = ""

        Select Case Units
            Case 1
                units_attuale = "t "
            Case 2
                units_attuale = "kg"
            Case 3
                units_attuale = "kN"
            Case 4
                units_attuale = "MN"
        End Select

        Label10.Text = units_attuale
        Label51.Text = units_attuale
        Label11.Text = units_attuale
        Label52.Text = units_attuale
        Label19.Text = units_attuale
        Label53.Text = units_attuale

        Lb01.Text = units_attuale
        LB04.Text = units_attuale

        Lb02.Text = units_attuale
        LB05.Text = units_attuale

        Lb03.Text = units_attuale
        LB06.Text = units_attuale

        If Normativa = "NTC08" Then Label4.Text = "NTC08 (Tab. 6.4.IV)"
        If Normativa = "NTC18" Then Label4.Text = "NTC18 (Tab. 6.4.IV)"

        ' Column 2 of Correl_Pali gives the caption of each of the seven preset buttons, and
        ' column 1 gives the matching Coeff_X value.
        RB1.Text = Correl_Pali(1, 2)
        RB2.Text = Correl_Pali(2, 2)
        RB3.Text = Correl_Pali(3, 2)
        RB4.Text = Correl_Pali(4, 2)
        RB5.Text = Correl_Pali(5, 2)
        RB6.Text = Correl_Pali(6, 2)
        RB7.Text = Correl_Pali(7, 2)
        RB8.Text = "Altro ...."

        TB_X.Enabled = False

        ' A Coeff_X still at its default value is set to the first table entry, so the form never
        ' opens without a divisor.
        If Coeff_X = Nothing Then
            Coeff_X = Correl_Pali(1, 1)
        End If

        ' The current Coeff_X is matched exactly against the seven table values. Any other value
        ' selects RB8 and unlocks TB_X for free entry. Setting Checked raises CheckedChanged,
        ' which already runs Aggiorna_Rk.
        If Coeff_X = Correl_Pali(1, 1) Then
            RB1.Checked = True
        ElseIf Coeff_X = Correl_Pali(2, 1) Then
            RB2.Checked = True
        ElseIf Coeff_X = Correl_Pali(3, 1) Then
            RB3.Checked = True
        ElseIf Coeff_X = Correl_Pali(4, 1) Then
            RB4.Checked = True
        ElseIf Coeff_X = Correl_Pali(5, 1) Then
            RB5.Checked = True
        ElseIf Coeff_X = Correl_Pali(6, 1) Then
            RB6.Checked = True
        ElseIf Coeff_X = Correl_Pali(7, 1) Then
            RB7.Checked = True
        Else
            RB8.Checked = True
            TB_X.Enabled = True
        End If

        ' Format uses the system decimal separator, which sits third from the end in a two-decimal
        ' string. Mid overwrites it with a dot. For example, 250.5 under a comma culture formats
        ' as "250,50" (length 6), and position 4 becomes ".", giving "250.50". Each assignment
        ' raises TextChanged, whose handler updates the matching global and the labels.
        TB_X.Text = Format(Coeff_X, "0.00") : Mid(TB_X.Text, Len(TB_X.Text) - 2, 1) = "."
        TB_Rcal_LV.Text = Format(Rcal_Later_Palo_Valle, "####0.00") : Mid(TB_Rcal_LV.Text, Len(TB_Rcal_LV.Text) - 2, 1) = "."
        TB_Rcal_BV.Text = Format(Rcal_Base_Palo_Valle, "####0.00") : Mid(TB_Rcal_BV.Text, Len(TB_Rcal_BV.Text) - 2, 1) = "."
        TB_Rcal_TV.Text = Format(Rcal_Taglio_Palo_Valle, "####0.00") : Mid(TB_Rcal_TV.Text, Len(TB_Rcal_TV.Text) - 2, 1) = "."

        TB_Rcal_LM.Text = Format(Rcal_Later_Palo_Monte, "####0.00") : Mid(TB_Rcal_LM.Text, Len(TB_Rcal_LM.Text) - 2, 1) = "."
        TB_Rcal_BM.Text = Format(Rcal_Base_Palo_Monte, "####0.00") : Mid(TB_Rcal_BM.Text, Len(TB_Rcal_BM.Text) - 2, 1) = "."
        TB_Rcal_TM.Text = Format(Rcal_Taglio_Palo_Monte, "####0.00") : Mid(TB_Rcal_TM.Text, Len(TB_Rcal_TM.Text) - 2, 1) = "."

        ' Recomputes the labels once every box holds its final text.
        Aggiorna_Rk()

    End Sub

    ''' <summary>
    ''' Reads all six Rcal boxes into the globals and rewrites them with two decimals and a dot. For
    ''' example, typing 250.5 or 250,5 leaves "250.50": every box here reads a typed comma as the
    ''' decimal point. The rewrite raises TextChanged, so the globals end up holding the value shown.
    ''' </summary>
    Sub Aggiorna_Rcal()
        ' Each box below is rewritten after it is read. Each rewrite fires that box's TextChanged
        ' handler, which calls Aggiorna_Rk, so the labels are refreshed several times in one call.
        Rcal_Later_Palo_Valle = Val(Replace(TB_Rcal_LV.Text, ",", "."))
        Rcal_Base_Palo_Valle = Val(Replace(TB_Rcal_BV.Text, ",", "."))
        Rcal_Taglio_Palo_Valle = Val(Replace(TB_Rcal_TV.Text, ",", "."))

        TB_Rcal_LV.Text = Format(Rcal_Later_Palo_Valle, "####0.00") : Mid(TB_Rcal_LV.Text, Len(TB_Rcal_LV.Text) - 2, 1) = "."
        TB_Rcal_BV.Text = Format(Rcal_Base_Palo_Valle, "####0.00") : Mid(TB_Rcal_BV.Text, Len(TB_Rcal_BV.Text) - 2, 1) = "."
        TB_Rcal_TV.Text = Format(Rcal_Taglio_Palo_Valle, "####0.00") : Mid(TB_Rcal_TV.Text, Len(TB_Rcal_TV.Text) - 2, 1) = "."

        Rcal_Later_Palo_Monte = Val(Replace(TB_Rcal_LM.Text, ",", "."))
        Rcal_Base_Palo_Monte = Val(Replace(TB_Rcal_BM.Text, ",", "."))
        Rcal_Taglio_Palo_Monte = Val(Replace(TB_Rcal_TM.Text, ",", "."))

        TB_Rcal_LM.Text = Format(Rcal_Later_Palo_Monte, "####0.00") : Mid(TB_Rcal_LM.Text, Len(TB_Rcal_LM.Text) - 2, 1) = "."
        TB_Rcal_BM.Text = Format(Rcal_Base_Palo_Monte, "####0.00") : Mid(TB_Rcal_BM.Text, Len(TB_Rcal_BM.Text) - 2, 1) = "."
        TB_Rcal_TM.Text = Format(Rcal_Taglio_Palo_Monte, "####0.00") : Mid(TB_Rcal_TM.Text, Len(TB_Rcal_TM.Text) - 2, 1) = "."
    End Sub

    ''' <summary>
    ''' Works from the radio buttons rather than the event sender, so the result depends only on
    ''' which button is checked now. It can therefore be called from any handler.
    ''' </summary>
    Sub Aggiorna_Rk()
        TB_X.Enabled = False

        'Calcola Coeff_X dalle Radio Buttons 
        If RB1.Checked = True Then Coeff_X = Correl_Pali(1, 1)
        ' The buttons act as one exclusive group, so at most one of these assignments takes
        ' effect.
        If RB2.Checked = True Then Coeff_X = Correl_Pali(2, 1)
        If RB3.Checked = True Then Coeff_X = Correl_Pali(3, 1)
        If RB4.Checked = True Then Coeff_X = Correl_Pali(4, 1)
        If RB5.Checked = True Then Coeff_X = Correl_Pali(5, 1)
        If RB6.Checked = True Then Coeff_X = Correl_Pali(6, 1)
        If RB7.Checked = True Then Coeff_X = Correl_Pali(7, 1)
        If RB8.Checked = True Then
            ' With RB8 checked, a box that reads as zero or cannot be parsed keeps the previous
            ' Coeff_X. This avoids a zero divisor from an empty or half-typed entry.
            If Val(Replace(TB_X.Text, ",", ".")) <> 0 Then Coeff_X = Val(Replace(TB_X.Text, ",", "."))
            TB_X.Enabled = True
        End If

        ' Writing TB_X fires TB_X_TextChanged, which repeats the label update with the same
        ' Coeff_X.
        TB_X.Text = Format(Coeff_X, "0.00") : Mid(TB_X.Text, Len(TB_X.Text) - 2, 1) = "."
        'Aggiorna Labels 
        L1.Text = Format(Rcal_Later_Palo_Valle / Coeff_X, "####0.00") : Mid(L1.Text, Len(L1.Text) - 2, 1) = "."
        ' Each label holds Rcal divided by Coeff_X with a dot separator. For example, 300 with
        ' Coeff_X 1.5 gives "200.00". ButtonOk later reads these strings back with Val.
        L2.Text = Format(Rcal_Base_Palo_Valle / Coeff_X, "####0.00") : Mid(L2.Text, Len(L2.Text) - 2, 1) = "."
        L3.Text = Format(Rcal_Taglio_Palo_Valle / Coeff_X, "####0.00") : Mid(L3.Text, Len(L3.Text) - 2, 1) = "."

        L4.Text = Format(Rcal_Later_Palo_Monte / Coeff_X, "####0.00") : Mid(L4.Text, Len(L4.Text) - 2, 1) = "."
        L5.Text = Format(Rcal_Base_Palo_Monte / Coeff_X, "####0.00") : Mid(L5.Text, Len(L5.Text) - 2, 1) = "."
        L6.Text = Format(Rcal_Taglio_Palo_Monte / Coeff_X, "####0.00") : Mid(L6.Text, Len(L6.Text) - 2, 1) = "."

    End Sub


    ''' <summary>
    ''' CheckedChanged fires both on the button being cleared and on the one being checked, so
    ''' Aggiorna_Rk runs twice per switch. It gives the same result each time because it reads the
    ''' whole group.
    ''' </summary>
    Private Sub RB1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB1.CheckedChanged
        Aggiorna_Rk()
    End Sub

    Private Sub RB2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB2.CheckedChanged
        Aggiorna_Rk()
    End Sub

    Private Sub RB3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB3.CheckedChanged
        Aggiorna_Rk()
    End Sub

    Private Sub RB4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB4.CheckedChanged
        Aggiorna_Rk()
    End Sub

    Private Sub RB5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB5.CheckedChanged
        Aggiorna_Rk()
    End Sub

    Private Sub RB6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB6.CheckedChanged
        Aggiorna_Rk()
    End Sub

    Private Sub RB7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB7.CheckedChanged
        Aggiorna_Rk()
    End Sub

    Private Sub RB8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB8.CheckedChanged
        ' TB_X is editable only while RB8 is checked.
        TB_X.Enabled = False

        If RB8.Checked = True Then TB_X.Enabled = True

        ' The box is filled with the coefficient in force, so switching to RB8 starts from the
        ' last preset value.
        TB_X.Text = Format(Coeff_X, "0.00") : Mid(TB_X.Text, Len(TB_X.Text) - 2, 1) = "."

        Aggiorna_Rk()
    End Sub

    Private Sub TB_X_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_X.KeyPress

        'Se viene digitato il tasto di INVIO 

        If e.KeyChar = ChrW(13) Then

            'Cancella il beep si Windows  
            e.Handled = True

            ' Enter commits a non-zero typed value. Otherwise the box is reset to the current
            ' Coeff_X.
            If Val(Replace(TB_X.Text, ",", ".")) <> 0 Then Coeff_X = Val(Replace(TB_X.Text, ",", "."))

            TB_X.Text = Format(Coeff_X, "0.00") : Mid(TB_X.Text, Len(TB_X.Text) - 2, 1) = "."

            Aggiorna_Rk()
        End If


    End Sub


    Private Sub TB_Rcal_LV_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Rcal_LV.KeyPress
        'Se viene digitato il tasto di INVIO 
        If e.KeyChar = ChrW(13) Then

            'Cancella il beep si Windows  
            e.Handled = True

            ' Enter stores the value, normalises all six boxes and moves the focus on. The focus
            ' cycles LV, BV, TV, LM, BM, TM and back to LV.
            Rcal_Later_Palo_Valle = Val(Replace(TB_Rcal_LV.Text, ",", "."))
            Aggiorna_Rcal()
            Aggiorna_Rk()
            TB_Rcal_BV.Select()

        End If


    End Sub

    Private Sub TB_Rcal_BV_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Rcal_BV.KeyPress
        'Se viene digitato il tasto di INVIO 
        If e.KeyChar = ChrW(13) Then

            'Cancella il beep si Windows  
            e.Handled = True

            Rcal_Base_Palo_Valle = Val(Replace(TB_Rcal_BV.Text, ",", "."))
            Aggiorna_Rcal()
            Aggiorna_Rk()
            TB_Rcal_TV.Select()

        End If
    End Sub

    Private Sub TB_Rcal_TV_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Rcal_TV.KeyPress
        'Se viene digitato il tasto di INVIO 
        If e.KeyChar = ChrW(13) Then

            'Cancella il beep si Windows  
            e.Handled = True

            Rcal_Taglio_Palo_Valle = Val(Replace(TB_Rcal_TV.Text, ",", "."))
            Aggiorna_Rcal()
            Aggiorna_Rk()
            TB_Rcal_LM.Select()
        End If
    End Sub


    Private Sub TB_Rcal_LM_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Rcal_LM.KeyPress
        'Se viene digitato il tasto di INVIO 
        If e.KeyChar = ChrW(13) Then

            'Cancella il beep si Windows  
            e.Handled = True

            Rcal_Later_Palo_Monte = Val(Replace(TB_Rcal_LM.Text, ",", "."))
            Aggiorna_Rcal()
            Aggiorna_Rk()
            TB_Rcal_BM.Select()

        End If
    End Sub

    Private Sub TB_Rcal_BM_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Rcal_BM.KeyPress
        'Se viene digitato il tasto di INVIO 
        If e.KeyChar = ChrW(13) Then

            'Cancella il beep si Windows  
            e.Handled = True

            Rcal_Base_Palo_Monte = Val(Replace(TB_Rcal_BM.Text, ",", "."))
            Aggiorna_Rcal()
            Aggiorna_Rk()
            TB_Rcal_TM.Select()

        End If
    End Sub

    Private Sub TB_Rcal_TM_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Rcal_TM.KeyPress
        'Se viene digitato il tasto di INVIO 
        If e.KeyChar = ChrW(13) Then

            'Cancella il beep si Windows  
            e.Handled = True

            Rcal_Taglio_Palo_Monte = Val(Replace(TB_Rcal_TM.Text, ",", "."))
            Aggiorna_Rcal()
            Aggiorna_Rk()
            TB_Rcal_LV.Select()
        End If
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        ' The boxes are read again so that the globals match what is shown, even if the last edit
        ' was not confirmed with Enter.
        Rcal_Later_Palo_Valle = Val(Replace(TB_Rcal_LV.Text, ",", "."))
        Rcal_Base_Palo_Valle = Val(Replace(TB_Rcal_BV.Text, ",", "."))
        Rcal_Taglio_Palo_Valle = Val(Replace(TB_Rcal_TV.Text, ",", "."))
        Rcal_Later_Palo_Monte = Val(Replace(TB_Rcal_LM.Text, ",", "."))
        Rcal_Base_Palo_Monte = Val(Replace(TB_Rcal_BM.Text, ",", "."))
        Rcal_Taglio_Palo_Monte = Val(Replace(TB_Rcal_TM.Text, ",", "."))
        ' Val reads the label text directly. It parses only because the labels always use a dot as
        ' separator.
        Rk_Later_Palo_Valle = Val(L1.Text)
        Rk_Base_Palo_Valle = Val(L2.Text)
        Rk_Taglio_Palo_Valle = Val(L3.Text)
        Rk_Later_Palo_Monte = Val(L4.Text)
        Rk_Base_Palo_Monte = Val(L5.Text)
        Rk_Taglio_Palo_Monte = Val(L6.Text)

        ' After the values change, these shared flags are set back to their cleared state before
        ' the form closes.
        Calcolato = 0
        Primo_Calcolo = 0
        Calcolato_Gstab = False
        Primo_Calcolo_Gstab = False
        MNT_Elevazione_Calcolati = False

        ' Closes whichever form is active at the time of the click.
        Form.ActiveForm.Close()

    End Sub

    Private Sub TB_Rcal_LV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Rcal_LV.TextChanged
        ' Every keystroke updates the global and the labels, so L1 to L6 follow the typing live.
        ' Text that cannot be parsed counts as 0.
        Rcal_Later_Palo_Valle = Val(Replace(TB_Rcal_LV.Text, ",", "."))

        Aggiorna_Rk()
    End Sub

    Private Sub TB_Rcal_BV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Rcal_BV.TextChanged
        Rcal_Base_Palo_Valle = Val(Replace(TB_Rcal_BV.Text, ",", "."))

        Aggiorna_Rk()
    End Sub

    Private Sub TB_Rcal_TV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Rcal_TV.TextChanged
        Rcal_Taglio_Palo_Valle = Val(Replace(TB_Rcal_TV.Text, ",", "."))

        Aggiorna_Rk()
    End Sub

    Private Sub TB_Rcal_LM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Rcal_LM.TextChanged
        Rcal_Later_Palo_Monte = Val(Replace(TB_Rcal_LM.Text, ",", "."))

        Aggiorna_Rk()
    End Sub

    Private Sub TB_Rcal_BM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Rcal_BM.TextChanged
        Rcal_Base_Palo_Monte = Val(Replace(TB_Rcal_BM.Text, ",", "."))

        Aggiorna_Rk()
    End Sub

    Private Sub TB_Rcal_TM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Rcal_TM.TextChanged
        Rcal_Taglio_Palo_Monte = Val(Replace(TB_Rcal_TM.Text, ",", "."))

        Aggiorna_Rk()
    End Sub

    Private Sub Form_PT_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Disabling first is undone by Aggiorna_Rk when RB8 is checked. The recompute also picks
        ' up globals that may have changed while the form was inactive.
        TB_X.Enabled = False

        Aggiorna_Rk()
    End Sub

    Private Sub TB_X_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_X.TextChanged

        ' A zero or unparsable entry is ignored, so Coeff_X and the labels keep their last values.
        ' No division by zero happens here.
        If Val(Replace(TB_X.Text, ",", ".")) = 0 Then Exit Sub
        ' This handler also runs on programmatic writes to TB_X. Those writes always hold the
        ' current Coeff_X, so they change nothing.
        Coeff_X = Val(Replace(TB_X.Text, ",", "."))

        'Aggiorna Labels 
        L1.Text = Format(Rcal_Later_Palo_Valle / Coeff_X, "####0.00") : Mid(L1.Text, Len(L1.Text) - 2, 1) = "."
        L2.Text = Format(Rcal_Base_Palo_Valle / Coeff_X, "####0.00") : Mid(L2.Text, Len(L2.Text) - 2, 1) = "."
        L3.Text = Format(Rcal_Taglio_Palo_Valle / Coeff_X, "####0.00") : Mid(L3.Text, Len(L3.Text) - 2, 1) = "."

        L4.Text = Format(Rcal_Later_Palo_Monte / Coeff_X, "####0.00") : Mid(L4.Text, Len(L4.Text) - 2, 1) = "."
        L5.Text = Format(Rcal_Base_Palo_Monte / Coeff_X, "####0.00") : Mid(L5.Text, Len(L5.Text) - 2, 1) = "."
        L6.Text = Format(Rcal_Taglio_Palo_Monte / Coeff_X, "####0.00") : Mid(L6.Text, Len(L6.Text) - 2, 1) = "."

    End Sub

End Class
