' Turns edits in a block of parameter text boxes into shared numeric values and lets the user move
' through the boxes with Enter. Each Leave handler parses its box with Val into a shared variable
' and colours the text red when that number differs from its t-prefixed counterpart, black
' otherwise. Each KeyPress handler swallows Enter and moves focus to the next box. Two chains, R11
' through R34 and R51 through R44, both end at TB_R25, which hands off to Button4.
Partial Public Class Form9
    Inherits System.Windows.Forms.Form

    Private Sub TB_R41_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_R41.Leave
        ' Val reads only the leading numeric part and always uses a period as the decimal
        ' separator, whatever the culture: "12.5" gives 12.5, "12,5" gives 12, and empty or
        ' non-numeric text gives 0, so leaving a blank box stores zero rather than raising an
        ' error.
        R4_CapP = Val(TB_R41.Text)
        TB_R41.ForeColor = Color.Black
        ' The colour is reset to black before the comparison so that a box goes back to black once
        ' its value is edited to match tR4_CapP again. The test is exact equality, so any
        ' difference, however small, turns the text red.
        If R4_CapP <> tR4_CapP Then TB_R41.ForeColor = Color.Red
    End Sub

    Private Sub TB_R42_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_R42.Leave
        R4_Sciv = Val(TB_R42.Text)
        TB_R42.ForeColor = Color.Black
        If R4_Sciv <> tR4_Sciv Then TB_R42.ForeColor = Color.Red
    End Sub

    Private Sub TB_R43_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_R43.Leave
        R4_Rib = Val(TB_R43.Text)
        TB_R43.ForeColor = Color.Black
        If R4_Rib <> tR4_Rib Then TB_R43.ForeColor = Color.Red
    End Sub

    Private Sub TB_R44_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_R44.Leave
        R4_Rp = Val(TB_R44.Text)
        TB_R44.ForeColor = Color.Black
        If R4_Rp <> tR4_Rp Then TB_R44.ForeColor = Color.Red
    End Sub

    Private Sub TB_R25_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_R25.Leave
        ' Unlike the R4 boxes, this one writes Fs_Gstab and compares it with tR2_Gstab, so its
        ' variable and reference names do not follow the box name.
        Fs_Gstab = Val(TB_R25.Text)
        TB_R25.ForeColor = Color.Black
        If Fs_Gstab <> tR2_Gstab Then TB_R25.ForeColor = Color.Red

    End Sub

    Private Sub TB_R11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R11.KeyPress
        ' Keys.Enter is 13, and ChrW(13) is the carriage return that KeyPress reports for Enter.
        ' Setting Handled stops the text box from processing that character, so Enter works like
        ' Tab and moves to the next field.
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R12.Focus()
        End If
    End Sub

    Private Sub TB_R12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R12.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R13.Focus()
        End If
    End Sub

    Private Sub TB_R13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R13.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R14.Focus()
        End If
    End Sub

    Private Sub TB_R14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R14.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            ' Enter on the last box of the R1 row jumps to the first box of the R2 row, continuing
            ' one chain through R1, R2 and R3.
            TB_R21.Focus()
        End If
    End Sub

    Private Sub TB_R21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R21.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R22.Focus()
        End If
    End Sub

    Private Sub TB_R22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R22.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R23.Focus()
        End If
    End Sub

    Private Sub TB_R23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R23.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R24.Focus()
        End If
    End Sub

    Private Sub TB_R24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R24.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R31.Focus()
        End If
    End Sub

    Private Sub TB_R31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R31.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R32.Focus()
        End If
    End Sub

    Private Sub TB_R32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R32.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R33.Focus()
        End If
    End Sub

    Private Sub TB_R33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R33.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R34.Focus()
        End If
    End Sub

    Private Sub TB_R34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R34.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            ' The R3 row ends at TB_R25 rather than at an R4 box, so this chain never passes
            ' through the R4 or R5 boxes.
            TB_R25.Focus()
        End If
    End Sub

    Private Sub TB_R51_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R51.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R52.Focus()
        End If
    End Sub

    Private Sub TB_R52_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R52.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R53.Focus()
        End If
    End Sub

    Private Sub TB_R53_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R53.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R54.Focus()
        End If
    End Sub

    Private Sub TB_R54_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R54.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            ' The R5 row leads into the R4 row, and that row also ends at TB_R25.
            TB_R41.Focus()
        End If
    End Sub

    Private Sub TB_R41_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R41.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R42.Focus()
        End If
    End Sub

    Private Sub TB_R42_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R42.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R43.Focus()
        End If
    End Sub

    Private Sub TB_R43_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R43.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R44.Focus()
        End If
    End Sub

    Private Sub TB_R44_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R44.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            TB_R25.Focus()
        End If
    End Sub

    Private Sub TB_R25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_R25.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
            e.Handled = True
            ' TB_R25 is the last stop of both chains. Here focus moves to Button4 instead of
            ' another text box, so a further Enter presses that button.
            Button4.Focus()
        End If
    End Sub
End Class
