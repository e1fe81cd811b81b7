' Edits a grid of numeric coefficients (E, A1, A2, M1, M2 and four R rows) by copying each text
' box into a shared variable of the matching name through Val. Leave handlers store one value as
' focus leaves its box and paint the text red when it differs from the t-prefixed value of the
' same name. KeyPress handlers make Enter step focus through the boxes in row order. Button4
' re-reads every box, resets the calculation flags and hides the form. Normativa chooses which of
' two box sets feeds the R3 values: TB_R31–TB_R34 for "NTC08", TB_R51–TB_R54 for "NTC18".
Imports System.Math
Partial Public Class Form9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Commits the whole grid in one pass, so values typed into a box that never lost focus are
    ''' still picked up. After the reads it clears the four calculation flags, so any later step
    ''' that checks them sees nothing as calculated with the new inputs.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' Val reads only the leading numeric part of the text, ignoring spaces and accepting only
        ' a period as the decimal sign: "1.35" gives 1.35, "1,35" gives 1, and an empty or
        ' non-numeric box gives 0 instead of raising an error.
        EQU_1 = Val(TB_E1.Text)
        EQU_2 = Val(TB_E2.Text)
        EQU_3 = Val(TB_E3.Text)
        EQU_4 = Val(TB_E4.Text)
        EQU_5 = Val(TB_E5.Text)
        EQU_6 = Val(TB_E6.Text)
        EQU_7 = Val(TB_E7.Text)
        EQU_8 = Val(TB_E8.Text)

        ' The A1 and A2 rows each have eight boxes read by column index 1 to 8; the M rows below
        ' have only four.
        A1_1 = Val(TB_A11.Text)
        A1_2 = Val(TB_A12.Text)
        A1_3 = Val(TB_A13.Text)
        A1_4 = Val(TB_A14.Text)
        A1_5 = Val(TB_A15.Text)
        A1_6 = Val(TB_A16.Text)
        A1_7 = Val(TB_A17.Text)
        A1_8 = Val(TB_A18.Text)

        A2_1 = Val(TB_A21.Text)
        A2_2 = Val(TB_A22.Text)
        A2_3 = Val(TB_A23.Text)
        A2_4 = Val(TB_A24.Text)
        A2_5 = Val(TB_A25.Text)
        A2_6 = Val(TB_A26.Text)
        A2_7 = Val(TB_A27.Text)
        A2_8 = Val(TB_A28.Text)

        M1_1 = Val(TB_M11.Text)
        M1_2 = Val(TB_M12.Text)
        M1_3 = Val(TB_M13.Text)
        M1_4 = Val(TB_M14.Text)

        M2_1 = Val(TB_M21.Text)
        M2_2 = Val(TB_M22.Text)
        M2_3 = Val(TB_M23.Text)
        M2_4 = Val(TB_M24.Text)

        ' The R columns map to CapP, Sciv, Rib and Rp, so TB_Rxy supplies row x's value for column
        ' y.
        R1_CapP = Val(TB_R11.Text)

        R2_CapP = Val(TB_R21.Text)

        ' R3 has two source boxes per column, and only the set for the current Normativa is read.
        ' If Normativa is neither "NTC08" nor "NTC18", the four R3 values keep whatever they held
        ' before this click.
        If Normativa = "NTC08" Then
            R3_CapP = Val(TB_R31.Text)
        End If

        If Normativa = "NTC18" Then
            R3_CapP = Val(TB_R51.Text)
        End If

        ' R4 comes from TB_R41–TB_R44 whatever Normativa is, unlike R3.
        R4_CapP = Val(TB_R41.Text)

        R1_Sciv = Val(TB_R12.Text)

        R2_Sciv = Val(TB_R22.Text)

        If Normativa = "NTC08" Then
            R3_Sciv = Val(TB_R32.Text)
        End If

        If Normativa = "NTC18" Then
            R3_Sciv = Val(TB_R52.Text)
        End If

        R4_Sciv = Val(TB_R42.Text)

        R1_Rib = Val(TB_R13.Text)

        R2_Rib = Val(TB_R23.Text)

        If Normativa = "NTC08" Then
            R3_Rib = Val(TB_R33.Text)
        End If

        If Normativa = "NTC18" Then
            R3_Rib = Val(TB_R53.Text)
        End If

        R4_Rib = Val(TB_R43.Text)

        R1_Rp = Val(TB_R14.Text)

        R2_Rp = Val(TB_R24.Text)

        If Normativa = "NTC08" Then
            R3_Rp = Val(TB_R34.Text)
        End If

        If Normativa = "NTC18" Then
            R3_Rp = Val(TB_R54.Text)
        End If

        R4_Rp = Val(TB_R44.Text)

        ' Fs_Gstab comes from the fifth box of row R2, which sits outside the four-column
        ' CapP/Sciv/Rib/Rp layout.
        Fs_Gstab = Val(TB_R25.Text)

        ' The two counters are reset to 0 and the two Gstab flags to False, so every result saved
        ' before this click is marked as not computed.
        Calcolato = 0
        Primo_Calcolo = 0
        Calcolato_Gstab = False
        Primo_Calcolo_Gstab = False

        ' Hides the active form, which is this one while its own button is being clicked. Hiding
        ' does not dispose the form, so its boxes keep their text and colours the next time it is
        ' shown.
        Form.ActiveForm.Visible = False

    End Sub

    ''' <summary>
    ''' Calls Imposta_Coeff_Parziali_di_Norma first and Riempie_Caselle second. Button1 and Button5
    ''' run the same two calls in the same order, so all three buttons act alike.
    ''' </summary>
    Private Sub Button0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button0.Click
        Call Imposta_Coeff_Parziali_di_Norma()
        Call Riempie_Caselle()
    End Sub

    ''' <summary>
    ''' Same two calls as Button0_Click, in the same order.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call Imposta_Coeff_Parziali_di_Norma()
        Call Riempie_Caselle()
    End Sub

    ''' <summary>
    ''' Same two calls as Button0_Click, in the same order.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Call Imposta_Coeff_Parziali_di_Norma()
        Call Riempie_Caselle()
    End Sub

    ''' <summary>
    ''' Enter (Chr(13)) moves focus to the next box in the entry order. Setting Handled to True
    ''' stops the control from processing the keystroke any further. Moving focus also fires this
    ''' box's Leave handler, so pressing Enter stores and recolours the value the same way tabbing
    ''' away would.
    ''' </summary>
    Private Sub TB_E1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_E1.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_E2.Focus()
        End If
    End Sub

    Private Sub TB_E2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_E2.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_E3.Focus()
        End If
    End Sub

    Private Sub TB_E3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_E3.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_E4.Focus()
        End If
    End Sub

    Private Sub TB_E4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_E4.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_E5.Focus()
        End If
    End Sub

    Private Sub TB_E5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_E5.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_E6.Focus()
        End If
    End Sub

    Private Sub TB_E6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_E6.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_E7.Focus()
        End If
    End Sub

    Private Sub TB_E7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_E7.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_E8.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The last E box hands focus to the first A1 box, so Enter carries on from one row into the
    ''' next.
    ''' </summary>
    Private Sub TB_E8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_E8.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A11.Focus()
        End If
    End Sub

    Private Sub TB_A11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A11.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A12.Focus()
        End If
    End Sub

    Private Sub TB_A12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A12.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A13.Focus()
        End If
    End Sub

    Private Sub TB_A13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A13.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A14.Focus()
        End If
    End Sub

    Private Sub TB_A14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A14.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A15.Focus()
        End If
    End Sub

    Private Sub TB_A15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A15.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A16.Focus()
        End If
    End Sub

    Private Sub TB_A16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A16.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A17.Focus()
        End If
    End Sub

    Private Sub TB_A17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A17.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A18.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The end of row A1 jumps to the start of row A2.
    ''' </summary>
    Private Sub TB_A18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A18.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A21.Focus()
        End If
    End Sub

    Private Sub TB_A21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A21.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A22.Focus()
        End If
    End Sub

    Private Sub TB_A22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A22.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A23.Focus()
        End If
    End Sub

    Private Sub TB_A23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A23.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A24.Focus()
        End If
    End Sub

    Private Sub TB_A24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A24.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A25.Focus()
        End If
    End Sub

    Private Sub TB_A25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A25.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A26.Focus()
        End If
    End Sub

    Private Sub TB_A26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A26.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A27.Focus()
        End If
    End Sub

    Private Sub TB_A27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A27.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_A28.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The end of row A2 jumps to the start of row M1.
    ''' </summary>
    Private Sub TB_A28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_A28.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_M11.Focus()
        End If
    End Sub

    Private Sub TB_M11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_M11.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_M12.Focus()
        End If
    End Sub

    Private Sub TB_M12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_M12.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_M13.Focus()
        End If
    End Sub

    Private Sub TB_M13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_M13.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_M14.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The end of row M1 jumps to the start of row M2.
    ''' </summary>
    Private Sub TB_M14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_M14.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_M21.Focus()
        End If
    End Sub

    Private Sub TB_M21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_M21.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_M22.Focus()
        End If
    End Sub

    Private Sub TB_M22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_M22.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_M23.Focus()
        End If
    End Sub

    Private Sub TB_M23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_M23.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            TB_M24.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The last M box moves on to the first R box of whichever set Normativa selects. If Normativa
    ''' matches neither string, the Enter keystroke is still consumed but focus stays where it is.
    ''' The chain ends at the R rows, because no R box here moves focus on Enter.
    ''' </summary>
    Private Sub TB_M24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_M24.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            ' "NTC08" starts the R rows at TB_R11, and "NTC18" starts them at TB_R51, a box from
            ' the alternative R3 set.
            If Normativa = "NTC08" Then
                TB_R11.Focus()
            End If
            If Normativa = "NTC18" Then
                TB_R51.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Stores the box value in its shared variable, then marks any difference from tEQU_1. The
    ''' colour is reset to black before the test, so a box that was red goes back to black once its
    ''' value matches again. For example, with tEQU_1 = 1.3, typing "1.30" leaves the text black,
    ''' while "1,3" is read as 1 and turns it red.
    ''' </summary>
    Private Sub TB_E1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_E1.Leave
        EQU_1 = Val(TB_E1.Text)
        ' The comparison is exact equality on the parsed number, so formatting such as trailing
        ' zeros or leading spaces never turns a box red.
        TB_E1.ForeColor = Color.Black
        If EQU_1 <> tEQU_1 Then
            TB_E1.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_E2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_E2.Leave
        EQU_2 = Val(TB_E2.Text)
        TB_E2.ForeColor = Color.Black
        If EQU_2 <> tEQU_2 Then
            TB_E2.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_E3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_E3.Leave
        EQU_3 = Val(TB_E3.Text)
        TB_E3.ForeColor = Color.Black
        If EQU_3 <> tEQU_3 Then
            TB_E3.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_E4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_E4.Leave
        EQU_4 = Val(TB_E4.Text)
        TB_E4.ForeColor = Color.Black
        If EQU_4 <> tEQU_4 Then
            TB_E4.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_E5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_E5.Leave
        EQU_5 = Val(TB_E5.Text)
        TB_E5.ForeColor = Color.Black
        If EQU_5 <> tEQU_5 Then
            TB_E5.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_E6_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_E6.Leave
        EQU_6 = Val(TB_E6.Text)
        TB_E6.ForeColor = Color.Black
        If EQU_6 <> tEQU_6 Then
            TB_E6.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' E7 and E8, like A17, A18, A27 and A28, store their value on Leave but never change the text
    ''' colour.
    ''' </summary>
    Private Sub TB_E7_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_E7.Leave
        EQU_7 = Val(TB_E7.Text)
    End Sub

    Private Sub TB_E8_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_E8.Leave
        EQU_8 = Val(TB_E8.Text)
    End Sub

    ''' <summary>
    ''' The same store-then-compare pattern as the E boxes, checked against the tA1_ value with the
    ''' same index.
    ''' </summary>
    Private Sub TB_A11_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A11.Leave
        A1_1 = Val(TB_A11.Text)
        TB_A11.ForeColor = Color.Black
        If A1_1 <> tA1_1 Then
            TB_A11.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_A12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A12.Leave
        A1_2 = Val(TB_A12.Text)
        TB_A12.ForeColor = Color.Black
        If A1_2 <> tA1_2 Then
            TB_A12.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_A13_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A13.Leave
        A1_3 = Val(TB_A13.Text)
        TB_A13.ForeColor = Color.Black
        If A1_3 <> tA1_3 Then
            TB_A13.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_A14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A14.Leave
        A1_4 = Val(TB_A14.Text)
        TB_A14.ForeColor = Color.Black
        If A1_4 <> tA1_4 Then
            TB_A14.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_A15_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A15.Leave
        A1_5 = Val(TB_A15.Text)
        TB_A15.ForeColor = Color.Black
        If A1_5 <> tA1_5 Then
            TB_A15.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_A16_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A16.Leave
        A1_6 = Val(TB_A16.Text)
        TB_A16.ForeColor = Color.Black
        If A1_6 <> tA1_6 Then
            TB_A16.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Stores the value only; no colour change.
    ''' </summary>
    Private Sub TB_A17_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A17.Leave
        A1_7 = Val(TB_A17.Text)
    End Sub

    Private Sub TB_A18_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A18.Leave
        A1_8 = Val(TB_A18.Text)
    End Sub

    ''' <summary>
    ''' Row A2 repeats the A1 pattern, compared against the tA2_ values.
    ''' </summary>
    Private Sub TB_A21_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A21.Leave
        A2_1 = Val(TB_A21.Text)
        TB_A21.ForeColor = Color.Black
        If A2_1 <> tA2_1 Then
            TB_A21.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_A22_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A22.Leave
        A2_2 = Val(TB_A22.Text)
        TB_A22.ForeColor = Color.Black
        If A2_2 <> tA2_2 Then
            TB_A22.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_A23_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A23.Leave
        A2_3 = Val(TB_A23.Text)
        TB_A23.ForeColor = Color.Black
        If A2_3 <> tA2_3 Then
            TB_A23.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_A24_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A24.Leave
        A2_4 = Val(TB_A24.Text)
        TB_A24.ForeColor = Color.Black
        If A2_4 <> tA2_4 Then
            TB_A24.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_A25_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A25.Leave
        A2_5 = Val(TB_A25.Text)
        TB_A25.ForeColor = Color.Black
        If A2_5 <> tA2_5 Then
            TB_A25.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_A26_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A26.Leave
        A2_6 = Val(TB_A26.Text)
        TB_A26.ForeColor = Color.Black
        If A2_6 <> tA2_6 Then
            TB_A26.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Stores the value only; no colour change.
    ''' </summary>
    Private Sub TB_A27_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A27.Leave
        A2_7 = Val(TB_A27.Text)
    End Sub

    Private Sub TB_A28_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_A28.Leave
        A2_8 = Val(TB_A28.Text)
    End Sub

    ''' <summary>
    ''' The M boxes follow the same pattern, compared against the tM1_ and tM2_ values with the same
    ''' indices.
    ''' </summary>
    Private Sub TB_M11_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_M11.Leave
        M1_1 = Val(TB_M11.Text)
        TB_M11.ForeColor = Color.Black
        If M1_1 <> tM1_1 Then
            TB_M11.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_M12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_M12.Leave
        M1_2 = Val(TB_M12.Text)
        TB_M12.ForeColor = Color.Black
        If M1_2 <> tM1_2 Then
            TB_M12.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_M13_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_M13.Leave
        M1_3 = Val(TB_M13.Text)
        TB_M13.ForeColor = Color.Black
        If M1_3 <> tM1_3 Then
            TB_M13.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_M14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_M14.Leave
        M1_4 = Val(TB_M14.Text)
        TB_M14.ForeColor = Color.Black
        If M1_4 <> tM1_4 Then
            TB_M14.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_M21_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_M21.Leave
        M2_1 = Val(TB_M21.Text)
        TB_M21.ForeColor = Color.Black
        If M2_1 <> tM2_1 Then
            TB_M21.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_M22_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_M22.Leave
        M2_2 = Val(TB_M22.Text)
        TB_M22.ForeColor = Color.Black
        If M2_2 <> tM2_2 Then
            TB_M22.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_M23_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_M23.Leave
        M2_3 = Val(TB_M23.Text)
        TB_M23.ForeColor = Color.Black
        If M2_3 <> tM2_3 Then
            TB_M23.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_M24_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_M24.Leave
        M2_4 = Val(TB_M24.Text)
        TB_M24.ForeColor = Color.Black
        If M2_4 <> tM2_4 Then
            TB_M24.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Each R box writes its value to the shared variable for its row and column and compares it
    ''' against the t-prefixed value of the same name, e.g. TB_R11 against tR1_CapP.
    ''' </summary>
    Private Sub TB_R11_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R11.Leave
        R1_CapP = Val(TB_R11.Text)
        TB_R11.ForeColor = Color.Black
        If R1_CapP <> tR1_CapP Then
            TB_R11.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_R12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R12.Leave
        R1_Sciv = Val(TB_R12.Text)
        TB_R12.ForeColor = Color.Black
        If R1_Sciv <> tR1_Sciv Then
            TB_R12.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_R13_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R13.Leave
        R1_Rib = Val(TB_R13.Text)
        TB_R13.ForeColor = Color.Black
        If R1_Rib <> tR1_Rib Then
            TB_R13.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_R14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R14.Leave
        R1_Rp = Val(TB_R14.Text)
        TB_R14.ForeColor = Color.Black
        If R1_Rp <> tR1_Rp Then
            TB_R14.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Row R2 repeats the R1 pattern, column for column.
    ''' </summary>
    Private Sub TB_R21_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R21.Leave
        R2_CapP = Val(TB_R21.Text)
        TB_R21.ForeColor = Color.Black
        If R2_CapP <> tR2_CapP Then
            TB_R21.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_R22_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R22.Leave
        R2_Sciv = Val(TB_R22.Text)
        TB_R22.ForeColor = Color.Black
        If R2_Sciv <> tR2_Sciv Then
            TB_R22.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_R23_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R23.Leave
        R2_Rib = Val(TB_R23.Text)
        TB_R23.ForeColor = Color.Black
        If R2_Rib <> tR2_Rib Then
            TB_R23.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_R24_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R24.Leave
        R2_Rp = Val(TB_R24.Text)
        TB_R24.ForeColor = Color.Black
        If R2_Rp <> tR2_Rp Then
            TB_R24.ForeColor = Color.Red
        End If
    End Sub


    ''' <summary>
    ''' TB_R31 and TB_R51 both write R3_CapP and are both compared against tR3_CapP. Whichever of
    ''' the two boxes was left most recently sets the value, whatever Normativa is. Button4_Click
    ''' then overwrites it from the box that matches Normativa.
    ''' </summary>
    Private Sub TB_R31_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R31.Leave
        R3_CapP = Val(TB_R31.Text)
        TB_R31.ForeColor = Color.Black
        If R3_CapP <> tR3_CapP Then
            TB_R31.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_R32_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R32.Leave
        R3_Sciv = Val(TB_R32.Text)
        TB_R32.ForeColor = Color.Black
        If R3_Sciv <> tR3_Sciv Then
            TB_R32.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_R33_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R33.Leave
        R3_Rib = Val(TB_R33.Text)
        TB_R33.ForeColor = Color.Black
        If R3_Rib <> tR3_Rib Then
            TB_R33.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TB_R34_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R34.Leave
        R3_Rp = Val(TB_R34.Text)
        TB_R34.ForeColor = Color.Black
        If R3_Rp <> tR3_Rp Then
            TB_R34.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' This is the "NTC18" counterpart of TB_R31_Leave. It writes the same variable and compares it
    ''' against the same t-prefixed value.
    ''' </summary>
    Private Sub TB_R51_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R51.Leave
        R3_CapP = Val(TB_R51.Text)
        TB_R51.ForeColor = Color.Black
        If R3_CapP <> tR3_CapP Then
            TB_R51.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Shares R3_Sciv and tR3_Sciv with TB_R32, so the last box left sets the value until
    ''' Button4_Click re-reads it.
    ''' </summary>
    Private Sub TB_R52_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R52.Leave
        R3_Sciv = Val(TB_R52.Text)
        TB_R52.ForeColor = Color.Black
        If R3_Sciv <> tR3_Sciv Then
            TB_R52.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Shares R3_Rib and tR3_Rib with TB_R33, with the same last-writer rule.
    ''' </summary>
    Private Sub TB_R53_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R53.Leave
        R3_Rib = Val(TB_R53.Text)
        TB_R53.ForeColor = Color.Black
        If R3_Rib <> tR3_Rib Then
            TB_R53.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Shares R3_Rp and tR3_Rp with TB_R34, with the same last-writer rule.
    ''' </summary>
    Private Sub TB_R54_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_R54.Leave
        R3_Rp = Val(TB_R54.Text)
        TB_R54.ForeColor = Color.Black
        If R3_Rp <> tR3_Rp Then
            TB_R54.ForeColor = Color.Red
        End If
    End Sub

End Class
