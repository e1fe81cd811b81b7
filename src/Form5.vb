''' <summary>
''' Dialog that shows and edits two groups of settings, switched by the flags i_micro and i_tiranti,
''' and draws a not-to-scale sketch of them. All values live in shared module-level variables; the
''' form only copies them into controls and back. Carica_Dati pushes the variables into the controls
''' and enables or disables each group, and it runs on load, on every activation and whenever a
''' radio button changes a flag. TextChanged handlers write each edited box straight back with Val,
''' and Enter reformats the box and moves focus along a fixed chain. ButtonOk runs Calcola_Limiti,
''' clears the "already computed" flags and hides the form.
''' </summary>
Public Class Form5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the whole visible state from the shared variables, so it is safe to call repeatedly
    ''' (Load, Activated, radio handlers). It fills text boxes only for a group whose flag is on;
    ''' when a flag is off the boxes are just disabled and keep their last text.
    ''' </summary>
    Public Sub Carica_Dati()
        If Normativa = "NTC08" Then
            Label23.Text = "NTC08 (Tab. 6.6.I)"
        End If
        ' Under NTC08 the R1 and R2 coefficient labels and their captions are shown; under NTC18
        ' they are hidden and only the R3 column stays visible. Any other Normativa value leaves
        ' labels and visibility as they were.
        If Normativa = "NTC08" Then
            Label26.Text = "NTC08 (Tab. 6.4.II)"
            Label20.Visible = True
            Label19.Visible = True
            LB_R1_base.Visible = True
            LB_R2_base.Visible = True
            LB_R1_Lc.Visible = True
            LB_R2_Lc.Visible = True
            LB_R1_Lt.Visible = True
            LB_R2_Lt.Visible = True
        End If
        If Normativa = "NTC18" Then
            Label23.Text = "NTC18 (Tab. 6.6.I)"
        End If
        If Normativa = "NTC18" Then
            Label26.Text = "NTC18 (Tab. 6.4.II)"
            Label20.Visible = False
            Label19.Visible = False
            LB_R1_base.Visible = False
            LB_R2_base.Visible = False
            LB_R1_Lc.Visible = False
            LB_R2_Lc.Visible = False
            LB_R1_Lt.Visible = False
            LB_R2_Lt.Visible = False
        End If
        ' i_micro is numeric (the radio handlers store 1 or 0), so any nonzero value counts as on.
        ' Setting RadioButton1.Checked here can raise its CheckedChanged handler, which calls this
        ' routine again; the second pass sets the same values and changes nothing, so the
        ' recursion stops.
        If i_micro Then
            RadioButton1.Checked = True
            TB_Xv.Enabled = True
            TB_Xm.Enabled = True
            TB_iv.Enabled = True
            TB_im.Enabled = True
            BT_Genera_Pali.Enabled = True
            ComboBox1.Enabled = True
            LB_R1_base.Enabled = True
            LB_R2_base.Enabled = True
            LB_R3_base.Enabled = True
            LB_R1_Lc.Enabled = True
            LB_R2_Lc.Enabled = True
            LB_R3_Lc.Enabled = True
            LB_R1_Lt.Enabled = True
            LB_R2_Lt.Enabled = True
            LB_R3_Lt.Enabled = True

            ' Every numeric box uses the same two steps: Format with two fixed decimals, then
            ' overwrite the character three from the end with a dot. With a comma-decimal culture,
            ' 12.5 formats as "12,50" (length 5), and position 3 is the comma, giving "12.50". The
            ' step is needed because Val only understands a dot. Assigning Text fires TextChanged,
            ' which first stores Val("12,50") = 12 and then, after the Mid rewrite, stores 12.5.
            ' With a dot culture the overwrite changes nothing.
            TB_Xv.Text = Format(xv_Micro, "#####0.00")
            With TB_Xv
                Mid(.Text, Len(TB_Xv.Text) - 2, 1) = "."
            End With

            TB_iv.Text = Format(iv_Micro, "#####0.00")
            With TB_iv
                Mid(.Text, Len(TB_iv.Text) - 2, 1) = "."
            End With

            TB_Xm.Text = Format(xm_Micro, "#####0.00")
            With TB_Xm
                Mid(.Text, Len(TB_Xm.Text) - 2, 1) = "."
            End With

            TB_im.Text = Format(im_Micro, "#####0.00")
            With TB_im
                Mid(.Text, Len(TB_im.Text) - 2, 1) = "."
            End With

            '------------------------------------
            TB_RkL_PaliV.Text = Format(Rk_Later_Palo_Valle, "#####0.00")
            With TB_RkL_PaliV
                Mid(.Text, Len(TB_RkL_PaliV.Text) - 2, 1) = "."
            End With
            TB_RkB_PaliV.Text = Format(Rk_Base_Palo_Valle, "#####0.00")
            With TB_RkB_PaliV
                Mid(.Text, Len(TB_RkB_PaliV.Text) - 2, 1) = "."
            End With
            TB_RkT_PaliV.Text = Format(Rk_Taglio_Palo_Valle, "#####0.00")
            With TB_RkT_PaliV
                Mid(.Text, Len(TB_RkT_PaliV.Text) - 2, 1) = "."
            End With

            TB_RkL_PaliM.Text = Format(Rk_Later_Palo_Monte, "#####0.00")
            With TB_RkL_PaliM
                Mid(.Text, Len(TB_RkL_PaliM.Text) - 2, 1) = "."
            End With
            TB_RkB_PaliM.Text = Format(Rk_Base_Palo_Monte, "#####0.00")
            With TB_RkB_PaliM
                Mid(.Text, Len(TB_RkB_PaliM.Text) - 2, 1) = "."
            End With
            TB_RkT_PaliM.Text = Format(Rk_Taglio_Palo_Monte, "#####0.00")
            With TB_RkT_PaliM
                Mid(.Text, Len(TB_RkT_PaliM.Text) - 2, 1) = "."
            End With
        Else
            RadioButton2.Checked = True
            TB_Xv.Enabled = False
            TB_Xm.Enabled = False
            TB_iv.Enabled = False
            TB_im.Enabled = False
            BT_Genera_Pali.Enabled = False
            ComboBox1.Enabled = False
            LB_R1_base.Enabled = False
            LB_R2_base.Enabled = False
            LB_R3_base.Enabled = False
            LB_R1_Lc.Enabled = False
            LB_R2_Lc.Enabled = False
            LB_R3_Lc.Enabled = False
            LB_R1_Lt.Enabled = False
            LB_R2_Lt.Enabled = False
            LB_R3_Lt.Enabled = False
        End If

        ' Same pattern as the first group, for the controls tied to i_tiranti.
        If i_tiranti Then
            RadioButton3.Checked = True
            TB_Xtir.Enabled = True
            TB_Ytir.Enabled = True
            TB_alphatir.Enabled = True
            TB_inttir.Enabled = True
            TB_TiroIni.Enabled = True
            ComboBox2.Enabled = True
            LB_R3_Tir.Enabled = True
            BT_Genera_Tiranti.Enabled = True

            TB_Xtir.Text = Format(xo_Tir, "#####0.00")
            With TB_Xtir
                Mid(.Text, Len(TB_Xtir.Text) - 2, 1) = "."
            End With

            TB_Ytir.Text = Format(yo_Tir, "#####0.00")
            With TB_Ytir
                Mid(.Text, Len(TB_Ytir.Text) - 2, 1) = "."
            End With

            TB_alphatir.Text = Format(alpha_Tir, "#####0.00")
            With TB_alphatir
                Mid(.Text, Len(TB_alphatir.Text) - 2, 1) = "."
            End With

            TB_inttir.Text = Format(int_Tir, "#####0.00")
            With TB_inttir
                Mid(.Text, Len(TB_inttir.Text) - 2, 1) = "."
            End With

            TB_TiroIni.Text = Format(To_Tir, "#####0.00")
            With TB_TiroIni
                Mid(.Text, Len(TB_TiroIni.Text) - 2, 1) = "."
            End With

            ' The caption unit follows Units: 1 gives t, 2 gives kg, 3 gives kN. Any other value
            ' keeps the previous caption.
            If Units = 1 Then
                LBL_Tini.Text = "Tiro Iniziale [t]"
            End If
            If Units = 2 Then
                LBL_Tini.Text = "Tiro Iniziale [kg]"
            End If
            If Units = 3 Then
                LBL_Tini.Text = "Tiro Iniziale [kN]"
            End If

            TB_Rk_Tirante.Text = Format(Rk_Tirante, "#####0.00")
            With TB_Rk_Tirante
                Mid(.Text, Len(TB_Rk_Tirante.Text) - 2, 1) = "."
            End With
        Else
            RadioButton4.Checked = True
            TB_Xtir.Enabled = False
            TB_Ytir.Enabled = False
            TB_alphatir.Enabled = False
            TB_inttir.Enabled = False
            TB_TiroIni.Enabled = False
            ComboBox2.Enabled = False
            LB_R3_Tir.Enabled = False
            BT_Genera_Tiranti.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Carica_Dati runs before the combo boxes have items. Riempie_coeff_R therefore has to be
    ''' called again once ComboBox1 holds its text, so that the coefficient labels are filled.
    ''' </summary>
    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Carica_Dati()

        ComboBox1.Items.Add(Tipologie_Pali(1))
        ComboBox1.Items.Add(Tipologie_Pali(2))
        ComboBox1.Items.Add(Tipologie_Pali(3))
        ' An empty shared type defaults to the second entry of Tipologie_Pali, so the combo box
        ' never starts blank.
        If Len(TIPOLOGIA_PALI) = 0 Then
            TIPOLOGIA_PALI = Tipologie_Pali(2)
        End If
        ComboBox1.Text = TIPOLOGIA_PALI
        ' Called explicitly because assigning ComboBox1.Text does not necessarily raise
        ' SelectedIndexChanged, for example when the text is already selected.
        Riempie_coeff_R()

        ' The list items come from column 2 of R_Tiranti, while the label below compares the text
        ' with Tipologie_Tiranti and reads the coefficient from column 1 of R_Tiranti.
        ComboBox2.Items.Add(R_Tiranti(1, 2))
        ComboBox2.Items.Add(R_Tiranti(2, 2))
        ' An empty shared type falls back to the second entry of Tipologie_Tiranti.
        If Len(TIPOLOGIA_TIRANTE) = 0 Then
            TIPOLOGIA_TIRANTE = Tipologie_Tiranti(2)
        End If
        ComboBox2.Text = TIPOLOGIA_TIRANTE

        If ComboBox2.Text = Tipologie_Tiranti(1) Then
            LB_R3_Tir.Text = Format(R_Tiranti(1, 1), "0.00")
        End If
        If ComboBox2.Text = Tipologie_Tiranti(2) Then
            LB_R3_Tir.Text = Format(R_Tiranti(2, 1), "0.00")
        End If

    End Sub

    ''' <summary>
    ''' Copies one 3×3 block of R_Pali into the nine labels. The first index is the position of the
    ''' selected type in Tipologie_Pali, the second picks the row (1 base, 2 Lc, 3 Lt) and the third
    ''' the column (R1, R2, R3); for example, type 2 sets LB_R3_Lc from R_Pali(2, 2, 3). If the
    ''' combo text matches none of the three types, the labels keep their old values.
    ''' </summary>
    Sub Riempie_coeff_R()
        If ComboBox1.Text = Tipologie_Pali(1) Then
            LB_R1_base.Text = Format(R_Pali(1, 1, 1), "0.00")
            LB_R2_base.Text = Format(R_Pali(1, 1, 2), "0.00")
            LB_R3_base.Text = Format(R_Pali(1, 1, 3), "0.00")
            LB_R1_Lc.Text = Format(R_Pali(1, 2, 1), "0.00")
            LB_R2_Lc.Text = Format(R_Pali(1, 2, 2), "0.00")
            LB_R3_Lc.Text = Format(R_Pali(1, 2, 3), "0.00")
            LB_R1_Lt.Text = Format(R_Pali(1, 3, 1), "0.00")
            LB_R2_Lt.Text = Format(R_Pali(1, 3, 2), "0.00")
            LB_R3_Lt.Text = Format(R_Pali(1, 3, 3), "0.00")
        End If
        If ComboBox1.Text = Tipologie_Pali(2) Then
            LB_R1_base.Text = Format(R_Pali(2, 1, 1), "0.00")
            LB_R2_base.Text = Format(R_Pali(2, 1, 2), "0.00")
            LB_R3_base.Text = Format(R_Pali(2, 1, 3), "0.00")
            LB_R1_Lc.Text = Format(R_Pali(2, 2, 1), "0.00")
            LB_R2_Lc.Text = Format(R_Pali(2, 2, 2), "0.00")
            LB_R3_Lc.Text = Format(R_Pali(2, 2, 3), "0.00")
            LB_R1_Lt.Text = Format(R_Pali(2, 3, 1), "0.00")
            LB_R2_Lt.Text = Format(R_Pali(2, 3, 2), "0.00")
            LB_R3_Lt.Text = Format(R_Pali(2, 3, 3), "0.00")
        End If
        If ComboBox1.Text = Tipologie_Pali(3) Then
            LB_R1_base.Text = Format(R_Pali(3, 1, 1), "0.00")
            LB_R2_base.Text = Format(R_Pali(3, 1, 2), "0.00")
            LB_R3_base.Text = Format(R_Pali(3, 1, 3), "0.00")
            LB_R1_Lc.Text = Format(R_Pali(3, 2, 1), "0.00")
            LB_R2_Lc.Text = Format(R_Pali(3, 2, 2), "0.00")
            LB_R3_Lc.Text = Format(R_Pali(3, 2, 3), "0.00")
            LB_R1_Lt.Text = Format(R_Pali(3, 3, 1), "0.00")
            LB_R2_Lt.Text = Format(R_Pali(3, 3, 2), "0.00")
            LB_R3_Lt.Text = Format(R_Pali(3, 3, 3), "0.00")
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen type in the shared variable before refreshing, so later Carica_Dati or
    ''' Load calls keep the selection.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        TIPOLOGIA_PALI = ComboBox1.Text
        Riempie_coeff_R()
    End Sub

    ''' <summary>
    ''' Paired with RadioButton2: both handlers read only RadioButton1, so either event gives the
    ''' same result. The picture is redrawn because PictureBox1_Paint draws the pile lines only when
    ''' i_micro is nonzero.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            i_micro = 1
        Else
            i_micro = 0
        End If
        Carica_Dati()
        TB_Xv.Focus()
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Mirrors RadioButton1_CheckedChanged on purpose; both buttons of the pair fire when the
    ''' selection moves, and both work out the flag from RadioButton1.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton1.Checked Then
            i_micro = 1
        Else
            i_micro = 0
        End If
        Carica_Dati()
        TB_Xv.Focus()
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Updates the shared value on every keystroke. Val reads up to the first character it cannot
    ''' parse, so "1.5x" gives 1.5 and an empty box gives 0.
    ''' </summary>
    Private Sub TB_Xv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Xv.TextChanged
        xv_Micro = Val(TB_Xv.Text)
    End Sub

    Private Sub TB_Xm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Xm.TextChanged
        xm_Micro = Val(TB_Xm.Text)
    End Sub

    Private Sub TB_iv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_iv.TextChanged
        iv_Micro = Val(TB_iv.Text)
    End Sub

    Private Sub TB_im_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_im.TextChanged
        im_Micro = Val(TB_im.Text)
    End Sub

    ''' <summary>
    ''' On Enter the key is swallowed (e.Handled), the box is rewritten from the value already
    ''' parsed by TextChanged, and focus moves on. The chain runs Xv → Xm → iv → im → ComboBox1.
    ''' </summary>
    Private Sub TB_Xv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Xv.KeyPress

        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_Xv.Text = Format(xv_Micro, "#####0.00")
            With TB_Xv
                Mid(.Text, Len(TB_Xv.Text) - 2, 1) = "."
            End With
            TB_Xm.Select()
        End If
    End Sub

    Private Sub TB_Xm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Xm.KeyPress

        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_Xm.Text = Format(xm_Micro, "#####0.00")
            With TB_Xm
                Mid(.Text, Len(TB_Xm.Text) - 2, 1) = "."
            End With
            TB_iv.Select()
        End If

    End Sub

    Private Sub TB_iv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_iv.KeyPress

        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_iv.Text = Format(iv_Micro, "#####0.00")
            With TB_iv
                Mid(.Text, Len(TB_iv.Text) - 2, 1) = "."
            End With
            TB_im.Select()
        End If

    End Sub

    Private Sub TB_im_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_im.KeyPress

        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_im.Text = Format(im_Micro, "#####0.00")
            With TB_im
                Mid(.Text, Len(TB_im.Text) - 2, 1) = "."
            End With
            ComboBox1.Select()
        End If


    End Sub

    ''' <summary>
    ''' Same pairing as RadioButton1 and RadioButton2: both tie handlers read RadioButton3 only, and
    ''' the redraw shows or hides the tie sketch.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked Then
            i_tiranti = 1
        Else
            i_tiranti = 0
        End If
        Carica_Dati()
        TB_Xtir.Focus()
        PictureBox1.Refresh()
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton3.Checked Then
            i_tiranti = 1
        Else
            i_tiranti = 0
        End If
        Carica_Dati()
        TB_Xtir.Focus()
        PictureBox1.Refresh()
    End Sub

    Private Sub TB_Xtir_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Xtir.TextChanged
        xo_Tir = Val(TB_Xtir.Text)
    End Sub

    Private Sub TB_Ytir_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Ytir.TextChanged
        yo_Tir = Val(TB_Ytir.Text)
    End Sub

    Private Sub TB_alphatir_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_alphatir.TextChanged
        alpha_Tir = Val(TB_alphatir.Text)
    End Sub

    Private Sub TB_inttir_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_inttir.TextChanged
        int_Tir = Val(TB_inttir.Text)
    End Sub

    ''' <summary>
    ''' The tie Enter chain runs Xtir → Ytir → alphatir → inttir → TiroIni and back to Xtir, so
    ''' Enter cycles through the group.
    ''' </summary>
    Private Sub TB_Xtir_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Xtir.KeyPress

        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_Xtir.Text = Format(xo_Tir, "#####0.00")
            With TB_Xtir
                Mid(.Text, Len(TB_Xtir.Text) - 2, 1) = "."
            End With
            TB_Ytir.Select()
        End If
    End Sub

    Private Sub TB_Ytir_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Ytir.KeyPress

        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_Ytir.Text = Format(yo_Tir, "#####0.00")
            With TB_Ytir
                Mid(.Text, Len(TB_Ytir.Text) - 2, 1) = "."
            End With
            TB_alphatir.Select()
        End If

    End Sub

    Private Sub TB_alphatir_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_alphatir.KeyPress

        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_alphatir.Text = Format(alpha_Tir, "#####0.00")
            With TB_alphatir
                Mid(.Text, Len(TB_alphatir.Text) - 2, 1) = "."
            End With
            TB_inttir.Select()
        End If

    End Sub

    Private Sub TB_inttir_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_inttir.KeyPress

        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_inttir.Text = Format(int_Tir, "#####0.00")
            With TB_inttir
                Mid(.Text, Len(TB_inttir.Text) - 2, 1) = "."
            End With
            TB_TiroIni.Select()
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other Enter handlers, this one reads the box with Val again before reformatting,
    ''' rather than relying only on TextChanged.
    ''' </summary>
    Private Sub TB_TiroIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_TiroIni.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            To_Tir = Val(TB_TiroIni.Text)
            TB_TiroIni.Text = Format(To_Tir, "#####0.00")
            With TB_TiroIni
                Mid(.Text, Len(TB_TiroIni.Text) - 2, 1) = "."
            End With
            TB_Xtir.Select()
        End If

    End Sub

    ''' <summary>
    ''' Calcola_Limiti runs first, then every computed flag is cleared, so the next calculation
    ''' starts from the edited settings. Form.ActiveForm is hidden rather than closed, which leaves
    ''' the form instance in place for reuse.
    ''' </summary>
    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click

        Calcola_Limiti()

        Calcolato = 0
        Primo_Calcolo = 0

        Calcolato_Gstab = False
        Primo_Calcolo_Gstab = False
        MNT_Elevazione_Calcolati = False

        Form.ActiveForm.Visible = False

    End Sub

    '***********************************************************************************************
    'Routine che disegna il profilo topografico
    '***********************************************************************************************
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint

        ' Every coordinate is a fraction of the PictureBox size, so the sketch scales with the
        ' control and does not reflect the entered numbers, except for the tie angle and the angle
        ' of the last layer. Doubles assigned to Point fields are rounded to integers.
        Dim P0, P1 As Point
        Dim PenHoriz As New Pen(Color.Black, 2)

        Dim P3, P4 As Point
        Dim PenTer As New Pen(Color.Gray, 1)
        Dim PenRipa As New Pen(Color.Chocolate, 2)

        Dim PenPali As New Pen(Color.Blue, 3)
        Dim PenTir As New Pen(Color.Red, 2)
        Dim FontQuote As New Font("Arial", 8, FontStyle.Regular)

        'Punto
        P0.X = (PictureBox1.Width / 2) - (PictureBox1.Width / 4)
        ' Baseline from W/4 to 3W/4 at 4H/5. With W=400 and H=300 it runs from (100,240) to
        ' (300,240).
        P1.X = (PictureBox1.Width / 2) + (PictureBox1.Width / 4)
        P0.Y = PictureBox1.Height - (PictureBox1.Height / 5)
        P1.Y = P0.Y
        e.Graphics.DrawLine(PenHoriz, P0, P1)

        ' Two vertical pile lines, inset W/10 from each end of the baseline and running to the
        ' bottom edge, with dimension arrows labelled Xv and Xm measured from the left end. With
        ' W=400 and H=300 the piles are at x=140 and x=260, and the arrows sit at y=264 and y=288.
        If i_micro Then
            P3.X = P0.X + PictureBox1.Width / 10
            P3.Y = P0.Y
            P4.X = P3.X
            P4.Y = PictureBox1.Height
            e.Graphics.DrawLine(PenPali, P3, P4)
            Dim PenQuote As New Pen(Color.Black, 1)
            PenQuote.EndCap = Drawing2D.LineCap.ArrowAnchor
            PenQuote.StartCap = Drawing2D.LineCap.ArrowAnchor
            P3.X = P0.X
            P3.Y = P0.Y + ((PictureBox1.Height - P0.Y) * 2 / 5)
            P4.X = P0.X + PictureBox1.Width / 10
            P4.Y = P3.Y
            e.Graphics.DrawLine(PenQuote, P3, P4)
            e.Graphics.DrawString("Xv", FontQuote, Brushes.Black, (P3.X + P4.X) / 2 - 6, P3.Y - 14)

            P3.X = P1.X - PictureBox1.Width / 10
            P3.Y = P1.Y
            P4.X = P3.X
            P4.Y = PictureBox1.Height
            e.Graphics.DrawLine(PenPali, P3, P4)

            P3.X = P0.X
            P3.Y = P0.Y + ((PictureBox1.Height - P0.Y) * 4 / 5)
            P4.X = P1.X - PictureBox1.Width / 10
            P4.Y = P3.Y
            e.Graphics.DrawLine(PenQuote, P3, P4)
            e.Graphics.DrawString("Xm", FontQuote, Brushes.Black, (P3.X + P4.X) / 2 - 6, P3.Y - 14)

            ' Clearing the caps turns the same pen into a plain reference line at the left end of
            ' the baseline, from 1/5 of the way below it down to the bottom edge.
            PenQuote.EndCap = Drawing2D.LineCap.NoAnchor
            PenQuote.StartCap = Drawing2D.LineCap.NoAnchor
            P3.X = P0.X
            P3.Y = P0.Y + ((PictureBox1.Height - P0.Y) * 1 / 5)
            P4.X = P0.X
            P4.Y = PictureBox1.Height
            e.Graphics.DrawLine(PenQuote, P3, P4)
            PenQuote.Dispose()
        End If

        'Terreno
        P3.X = 0
        ' P1.Y still equals the baseline, so this ground line runs from the left edge to the
        ' baseline start. Then the outline is traced segment by segment, each new P0 being the
        ' previous P1. With W=400 and H=300: up to (100,202), right to (140,202), then up the
        ' slope to (165,52).
        P3.Y = P1.Y
        P4.X = P0.X
        P4.Y = P3.Y
        e.Graphics.DrawLine(PenRipa, P3, P4)

        P1.X = P0.X
        P1.Y = P0.Y - (PictureBox1.Height / 8)
        e.Graphics.DrawLine(PenHoriz, P0, P1)

        P0.X = P1.X
        P0.Y = P1.Y
        P1.X = P0.X + (PictureBox1.Width / 10)
        e.Graphics.DrawLine(PenHoriz, P0, P1)

        P0.X = P1.X
        P0.Y = P1.Y
        P1.X = P0.X + (PictureBox1.Width / 16)
        P1.Y = P0.Y - (PictureBox1.Height / 2)
        e.Graphics.DrawLine(PenHoriz, P0, P1)

        ' The tie is drawn only for angles strictly between −90 and 90 degrees, where Tan is
        ' finite. It starts just right of the slope foot P0, at (148,157) with W=400 and H=300,
        ' and runs to the right edge. Screen y grows downward, so a positive angle slopes the line
        ' down.
        If i_tiranti Then
            If alpha_Tir < 90 And alpha_Tir > -90 Then
                P3.X = P0.X + ((PictureBox1.Width / 160) * 3)
                P3.Y = P0.Y - ((PictureBox1.Height / 20) * 3)
                P4.X = PictureBox1.Width
                P4.Y = P3.Y + ((P4.X - P3.X) * Math.Tan(alpha_Tir * Math.PI / 180))
                e.Graphics.DrawLine(PenTir, P3, P4)

                Dim PenQuoteTir As New Pen(Color.Black, 1)
                ' P0 is reset to the baseline start for the Xt and Yt dimension lines only. The
                ' outline continues from P1, which this block does not touch.
                P0.X = (PictureBox1.Width / 2) - (PictureBox1.Width / 4)
                P0.Y = PictureBox1.Height - (PictureBox1.Height / 5)
                PenQuoteTir.EndCap = Drawing2D.LineCap.ArrowAnchor
                PenQuoteTir.StartCap = Drawing2D.LineCap.ArrowAnchor

                P3.X = P0.X
                P3.Y = PictureBox1.Height / 2 - (PictureBox1.Height / 10)
                P4.X = P0.X + ((PictureBox1.Width / 10) + ((PictureBox1.Width / 160) * 3))
                P4.Y = P3.Y
                e.Graphics.DrawLine(PenQuoteTir, P3, P4)
                e.Graphics.DrawString("Xt", FontQuote, Brushes.Black, (P3.X + P4.X) / 2 - 6, P3.Y - 14)

                PenQuoteTir.EndCap = Drawing2D.LineCap.NoAnchor
                PenQuoteTir.StartCap = Drawing2D.LineCap.NoAnchor
                P3.X = P0.X
                P3.Y = PictureBox1.Height - 4 * (PictureBox1.Height / 10)
                P4.X = P3.X
                P4.Y = PictureBox1.Height / 2 - (PictureBox1.Height / 10) - 10
                e.Graphics.DrawLine(PenQuoteTir, P3, P4)
                P3.X = P0.X + ((PictureBox1.Width / 10) + ((PictureBox1.Width / 160) * 3))
                P3.Y = PictureBox1.Height - 5 * (PictureBox1.Height / 10)
                P4.X = P3.X
                P4.Y = PictureBox1.Height / 2 - (PictureBox1.Height / 10) - 10
                e.Graphics.DrawLine(PenQuoteTir, P3, P4)


                PenQuoteTir.EndCap = Drawing2D.LineCap.ArrowAnchor
                PenQuoteTir.StartCap = Drawing2D.LineCap.ArrowAnchor
                P3.X = PictureBox1.Width / 6
                P3.Y = P0.Y
                P4.X = P3.X
                P4.Y = PictureBox1.Height / 2 + 5
                e.Graphics.DrawLine(PenQuoteTir, P3, P4)
                e.Graphics.DrawString("Yt", FontQuote, Brushes.Black, P3.X - 18, (P3.Y + P4.Y) / 2 - 10)

                PenQuoteTir.EndCap = Drawing2D.LineCap.NoAnchor
                PenQuoteTir.StartCap = Drawing2D.LineCap.NoAnchor
                P3.X = PictureBox1.Width / 6 - 10
                P3.Y = PictureBox1.Height / 2 + 5
                P4.X = P0.X + ((PictureBox1.Width / 10) + ((PictureBox1.Width / 160) * 3) - 10)
                P4.Y = P3.Y
                e.Graphics.DrawLine(PenQuoteTir, P3, P4)
                PenQuoteTir.Dispose()
            End If
        End If


        ' From the slope top, a short horizontal W/16 long. Then a line to the right edge tilted
        ' by the angle of the last layer: y = top − (W − x)·tan(angle), so a positive angle rises
        ' to the right.
        P0.X = P1.X
        P0.Y = P1.Y
        P1.X = P0.X + (PictureBox1.Width / 16)
        P1.Y = P0.Y
        e.Graphics.DrawLine(PenHoriz, P0, P1)

        P3.X = P1.X
        P3.Y = P1.Y
        P4.X = PictureBox1.Width
        P4.Y = P3.Y
        P4.Y = P4.Y - ((PictureBox1.Width - P3.X) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180))
        e.Graphics.DrawLine(PenRipa, P3, P4)

        P0.X = P1.X
        P0.Y = P1.Y
        P1.X = P0.X
        P1.Y = P0.Y + PictureBox1.Height / 2
        e.Graphics.DrawLine(PenHoriz, P0, P1)


        ' Numstrati−1 grey lines split the height between the top (P0.Y) and the lower point
        ' (P1.Y) into equal bands. With a height of 150 and Numstrati=3 the spacing is 50, and
        ' lines are drawn 50 and 100 above the lower point. With one layer or none, no line is
        ' drawn.
        If Numstrati > 1 Then
            For I As Integer = 1 To Numstrati - 1
                P3.X = P1.X
                P3.Y = P1.Y - ((P1.Y - P0.Y) / Numstrati) * I
                P4.X = PictureBox1.Width
                P4.Y = P3.Y
                e.Graphics.DrawLine(PenTer, P3, P4)
            Next
        End If

        ' Closes the outline with a horizontal to 3W/4 and a vertical back down to the baseline
        ' height.
        P0.X = P1.X
        P0.Y = P1.Y
        P1.X = PictureBox1.Width / 2 + PictureBox1.Width / 4
        P1.Y = P0.Y
        e.Graphics.DrawLine(PenHoriz, P0, P1)

        P0.X = P1.X
        P0.Y = P1.Y
        P1.X = P0.X
        P1.Y = PictureBox1.Height - PictureBox1.Height / 5
        e.Graphics.DrawLine(PenHoriz, P0, P1)

        PenHoriz.Dispose()
        PenTer.Dispose()
        PenRipa.Dispose()
        PenPali.Dispose()
        PenTir.Dispose()
        FontQuote.Dispose()

    End Sub

    ''' <summary>
    ''' Opens the generator window without waiting for it. Values it changes reach this form through
    ''' Form5_Activated.
    ''' </summary>
    Private Sub BT_Genera_Pali_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Genera_Pali.Click

        Dim Form = New Form_PT
        Form.Show()

    End Sub

    ''' <summary>
    ''' Reloads the controls each time the form regains focus, so shared values changed by other
    ''' windows are shown again.
    ''' </summary>
    Private Sub Form5_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Carica_Dati()
    End Sub

    ''' <summary>
    ''' Refreshes the pile coefficient labels as well as the tie coefficient label; a type that
    ''' matches neither entry of Tipologie_Tiranti leaves LB_R3_Tir unchanged.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        TIPOLOGIA_TIRANTE = ComboBox2.Text
        Riempie_coeff_R()

        If ComboBox2.Text = Tipologie_Tiranti(1) Then
            LB_R3_Tir.Text = Format(R_Tiranti(1, 1), "0.00")
        End If
        If ComboBox2.Text = Tipologie_Tiranti(2) Then
            LB_R3_Tir.Text = Format(R_Tiranti(2, 1), "0.00")
        End If
    End Sub

    Private Sub BT_Genera_Tiranti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Genera_Tiranti.Click

        Dim Form = New Form_TIR
        Form.Show()

    End Sub

    Private Sub TB_TiroIni_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_TiroIni.TextChanged
        To_Tir = Val(TB_TiroIni.Text)
    End Sub
End Class
