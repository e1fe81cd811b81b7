' Keeps a set of shared numeric fields in step with the form's text boxes and moves the user
' through those boxes with the Enter key. On every edit, each TextChanged handler parses its box
' with Val into a field, and most of them then call Aggiorna_sbalzi so dependent results are
' recomputed at once. The rib spacing and rib width handlers instead derive Gamma_Nervatura from
' Gamma_Materiale and show it in Tbox_Geq. Each KeyPress handler, on Enter, rewrites its box from
' the stored field with two decimals and a dot separator, then moves focus to the next box. The
' order of boxes depends on Tipologia.
Option Strict Off
Option Explicit On

Partial Public Class Form3
    Inherits System.Windows.Forms.Form

#Region "Parametri generali"

#Region "Modifica Textbox"


    ''' <summary>
    ''' Val reads only the leading number and always expects a dot as decimal separator, whatever
    ''' the locale, so "1,5" gives 1 and empty text gives 0. The handler runs on every keystroke, so
    ''' Aggiorna_sbalzi is recomputed for each partial value typed.
    ''' </summary>
    Private Sub TBox_BaseFond_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_BaseFond.TextChanged
        B_Fond = Val(TBox_BaseFond.Text)
        Aggiorna_sbalzi()
    End Sub
    Private Sub TBox_HFond_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_HFond.TextChanged
        H_Fond = Val(TBox_HFond.Text)
        Aggiorna_sbalzi()
    End Sub
    Private Sub TBox_Dente_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_Dente.TextChanged
        S_Dente = Val(TBox_Dente.Text)
        Aggiorna_sbalzi()
    End Sub
    Private Sub TBox_HElev_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_HElev.TextChanged
        H_elev = Val(TBox_HElev.Text)
        Aggiorna_sbalzi()
    End Sub
    Private Sub TBox_Inclin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_Inclin.TextChanged
        ' The box holds a percentage and the field keeps a fraction, so typing 5 stores 0.05. The
        ' Enter handler multiplies by 100 to show it again.
        i_Elev = Val(TBox_Inclin.Text) / 100

        Aggiorna_sbalzi()
    End Sub
    Private Sub TBox_STesta_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_STesta.TextChanged
        S_Testa = Val(TBox_STesta.Text)
        Aggiorna_sbalzi()
    End Sub
    Private Sub TBox_Inclp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_Inclp.TextChanged
        ' Same percentage-to-fraction conversion as the inclination box above, e.g. 2 is stored as
        ' 0.02.
        i_Post = Val(TBox_Inclp.Text) / 100

        Aggiorna_sbalzi()
    End Sub
    Private Sub TBox_SGrad_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_SGrad.TextChanged
        S_Gradone = Val(TBox_SGrad.Text)
        Aggiorna_sbalzi()
    End Sub
    ''' <summary>
    ''' Unlike the boxes above, this one and the three after it only store the value and do not call
    ''' Aggiorna_sbalzi.
    ''' </summary>
    Private Sub TBox_HGrad_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_HGrad.TextChanged
        H_Gradone = Val(TBox_HGrad.Text)
    End Sub
    Private Sub TBox_SNBase_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_SNBase.TextChanged
        Sb_Nervatura = Val(TBox_SNBase.Text)
    End Sub
    Private Sub TBox_SNTop_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_SNTop.TextChanged
        St_Nervatura = Val(TBox_SNTop.Text)
    End Sub
    Private Sub TBox_HNerv_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_HNerv.TextChanged
        H_Nervatura = Val(TBox_HNerv.Text)
    End Sub
    ''' <summary>
    ''' The value is Gamma_Materiale times SL_Nervatura divided by the spacing, e.g. 25 * 0.3 / 2 =
    ''' 3.75. A zero spacing, including empty text, gives 0 instead of dividing by zero.
    ''' </summary>
    Private Sub TBox_intNerv_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_intNerv.TextChanged
        Inter_Nervatura = Val(TBox_intNerv.Text)
        If Inter_Nervatura <> 0 Then
            Gamma_Nervatura = ((Gamma_Materiale * SL_Nervatura) / Inter_Nervatura)
        Else
            Gamma_Nervatura = 0
        End If
        Dim aaa As String
        ' Format writes the culture's decimal separator, and with exactly two decimals that
        ' separator is always the third character from the end. Mid overwrites it with a dot, so
        ' "3,75" becomes "3.75", which Val can read back.
        aaa = Format(Gamma_Nervatura, "####0.00")
        Mid(aaa, Len(aaa) - 2, 1) = "."
        Tbox_Geq.Text = aaa
    End Sub
    ''' <summary>
    ''' Repeats the spacing handler's formula with the current spacing, so Tbox_Geq follows
    ''' whichever of the two inputs was edited last.
    ''' </summary>
    Private Sub TBox_SLNerv_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_SLNerv.TextChanged
        SL_Nervatura = Val(TBox_SLNerv.Text)
        If Inter_Nervatura <> 0 Then
            Gamma_Nervatura = ((Gamma_Materiale * SL_Nervatura) / Inter_Nervatura)
        Else
            Gamma_Nervatura = 0
        End If
        Dim aaa As String
        aaa = Format(Gamma_Nervatura, "####0.00")
        Mid(aaa, Len(aaa) - 2, 1) = "."
        Tbox_Geq.Text = aaa
    End Sub



#End Region
#Region "Gestione tasto Invio"

    ''' <summary>
    ''' Handled stops the Enter character from reaching the box. Rewriting Text from B_Fond
    ''' normalises the display, e.g. "12" becomes "12.00". That rewrite fires TextChanged again, and
    ''' Val re-reads the dotted text, so the field keeps its value.
    ''' </summary>
    Private Sub TBox_BaseFond_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_BaseFond.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            TBox_BaseFond.Text = Format(B_Fond, "#####0.00")
            Mid(TBox_BaseFond.Text, Len(TBox_BaseFond.Text) - 2, 1) = "."
            TBox_HFond.Select()
        End If
    End Sub
    Private Sub TBox_HFond_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_HFond.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            TBox_HFond.Text = Format(H_Fond, "#####0.00")
            Mid(TBox_HFond.Text, Len(TBox_HFond.Text) - 2, 1) = "."
            ' Tipologia 1, 4 and 7 go through the Dente box next. Every other value skips straight
            ' to the HElev box.
            If Tipologia = 1 Or Tipologia = 4 Or Tipologia = 7 Then
                TBox_Dente.Select()
            Else
                TBox_HElev.Select()
            End If
        End If
    End Sub
    Private Sub TBox_Dente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_Dente.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            TBox_Dente.Text = Format(S_Dente, "#####0.00")
            Mid(TBox_Dente.Text, Len(TBox_Dente.Text) - 2, 1) = "."
            TBox_HElev.Select()
        End If
    End Sub
    Private Sub TBox_HElev_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_HElev.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            TBox_HElev.Text = Format(H_elev, "#####0.00")
            Mid(TBox_HElev.Text, Len(TBox_HElev.Text) - 2, 1) = "."
            TBox_Inclin.Select()
        End If
    End Sub
    Private Sub TBox_Inclin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_Inclin.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            ' The field holds a fraction, so it is shown as a percentage again: 0.05 is displayed
            ' as "5.00".
            TBox_Inclin.Text = Format(i_Elev * 100, "#####0.00")
            Mid(TBox_Inclin.Text, Len(TBox_Inclin.Text) - 2, 1) = "."

            TBox_STesta.Select()
        End If
    End Sub
    Private Sub TBox_STesta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_STesta.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            TBox_STesta.Text = Format(S_Testa, "#####0.00")
            Mid(TBox_STesta.Text, Len(TBox_STesta.Text) - 2, 1) = "."
            ' Tipologia 1–3 continue with the Inclp box, 4–6 with the SGrad box and 7–9 with the
            ' rib boxes. Any other value matches no branch, so focus stays where it is.
            If Tipologia = 1 Or Tipologia = 2 Or Tipologia = 3 Then
                TBox_Inclp.Select()
            End If
            If Tipologia = 4 Or Tipologia = 5 Or Tipologia = 6 Then
                TBox_SGrad.Select()
            End If
            If Tipologia = 7 Or Tipologia = 8 Or Tipologia = 9 Then
                TBox_SNBase.Select()
            End If
        End If
    End Sub
    Private Sub TBox_Inclp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_Inclp.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            TBox_Inclp.Text = Format(i_Post * 100, "#####0.00")
            Mid(TBox_Inclp.Text, Len(TBox_Inclp.Text) - 2, 1) = "."

            ' The Inclp box is the last one specific to Tipologia 1–3, so focus moves on to the
            ' shared Gamma box.
            TBox_Gamma.Select()
        End If
    End Sub
    Private Sub TBox_Gamma_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_Gamma.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            ' The display is rebuilt from Gamma_Materiale, the same field used in the rib formula.
            ' Focus then wraps back to the first box, closing the Enter cycle for every Tipologia.
            TBox_Gamma.Text = Format(Gamma_Materiale, "#####0.00")
            Mid(TBox_Gamma.Text, Len(TBox_Gamma.Text) - 2, 1) = "."
            TBox_BaseFond.Select()
        End If
    End Sub
    Private Sub TBox_SGrad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_SGrad.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            TBox_SGrad.Text = Format(S_Gradone, "#####0.00")
            Mid(TBox_SGrad.Text, Len(TBox_SGrad.Text) - 2, 1) = "."
            ' Part of the Tipologia 4–6 chain: SGrad, then HGrad, then Gamma.
            TBox_HGrad.Select()
        End If
    End Sub
    Private Sub TBox_HGrad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_HGrad.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            TBox_HGrad.Text = Format(H_Gradone, "#####0.00")
            Mid(TBox_HGrad.Text, Len(TBox_HGrad.Text) - 2, 1) = "."
            ' HGrad ends the Tipologia 4–6 chain and joins the shared Gamma box.
            TBox_Gamma.Select()
        End If
    End Sub
    Private Sub TBox_SNBase_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_SNBase.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            TBox_SNBase.Text = Format(Sb_Nervatura, "#####0.00")
            Mid(TBox_SNBase.Text, Len(TBox_SNBase.Text) - 2, 1) = "."
            ' Part of the Tipologia 7–9 chain: SNBase, SNTop, HNerv, intNerv, SLNerv, then Gamma.
            TBox_SNTop.Select()
        End If
    End Sub
    Private Sub TBox_SNTop_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_SNTop.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            TBox_SNTop.Text = Format(St_Nervatura, "#####0.00")
            Mid(TBox_SNTop.Text, Len(TBox_SNTop.Text) - 2, 1) = "."
            TBox_HNerv.Select()
        End If
    End Sub
    Private Sub TBox_HNerv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_HNerv.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            TBox_HNerv.Text = Format(H_Nervatura, "#####0.00")
            Mid(TBox_HNerv.Text, Len(TBox_HNerv.Text) - 2, 1) = "."
            TBox_intNerv.Select()
        End If
    End Sub
    Private Sub TBox_intNerv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_intNerv.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            ' Formatting the spacing rewrites Text, so the spacing handler runs again and
            ' recomputes Gamma_Nervatura with an unchanged value.
            TBox_intNerv.Text = Format(Inter_Nervatura, "#####0.00")
            Mid(TBox_intNerv.Text, Len(TBox_intNerv.Text) - 2, 1) = "."
            TBox_SLNerv.Select()
        End If
    End Sub
    Private Sub TBox_SLNerv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_SLNerv.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            TBox_SLNerv.Text = Format(SL_Nervatura, "#####0.00")
            Mid(TBox_SLNerv.Text, Len(TBox_SLNerv.Text) - 2, 1) = "."
            ' SLNerv ends the rib chain and joins the shared Gamma box, like the other two
            ' Tipologia groups.
            TBox_Gamma.Select()
        End If
    End Sub

#End Region

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub
#End Region

End Class
