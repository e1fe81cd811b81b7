' Form3 edits the shared dimensions and unit weights of a section drawn in one of nine layouts,
' chosen by the Tipologia value and the Tipo_1 to Tipo_9 radio buttons. On load it shows the unit
' label, checks the radio button for the current layout, fills the text boxes through Riempie,
' enables controls, draws the section and then snapshots every value into the matching _tmp
' fields. Checking another layout runs Aggiorna_sbalzi to recompute the dependent tooth widths
' before Riempie refreshes the boxes. Ripristina_Originali copies the snapshot back into the
' shared values.
Partial Public Class Form3
	Inherits System.Windows.Forms.Form

    Public Sub Riempie()
        Dim strng1 As String
        ' To update the position of the decimal point in text boxes
        strng1 = Format(B_Fond, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_BaseFond.Text = strng1
        strng1 = Format(H_Fond, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_HFond.Text = strng1

        strng1 = Format(S_Dente, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_Dente.Text = strng1
        ' Layouts 3, 6 and 9 keep S_Dente at zero and put the width in S_DenteM, so TBox_Dente is
        ' overwritten with S_DenteM instead of showing the S_Dente written just above.
        If Tipologia = 3 Or Tipologia = 6 Or Tipologia = 9 Then
            ' To update the position of the decimal point in text boxes
            strng1 = Format(S_DenteM, "####0.00")
            Mid(strng1, Len(strng1) - 2, 1) = "."
            TBox_Dente.Text = strng1
        End If

        strng1 = Format(H_elev, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_HElev.Text = strng1

        ' The slope is stored as a ratio and shown multiplied by 100, so 0.05 is displayed as
        ' "5.00".
        strng1 = Format(i_Elev * 100, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_Inclin.Text = strng1

        strng1 = Format(S_Testa, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_STesta.Text = strng1

        ' Like i_Elev, i_Post is shown scaled by 100.
        strng1 = Format(i_Post * 100, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_Inclp.Text = strng1

        strng1 = Format(S_Gradone, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_SGrad.Text = strng1

        strng1 = Format(H_Gradone, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_HGrad.Text = strng1

        strng1 = Format(Sb_Nervatura, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_SNBase.Text = strng1

        strng1 = Format(St_Nervatura, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_SNTop.Text = strng1

        strng1 = Format(H_Nervatura, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_HNerv.Text = strng1

        strng1 = Format(Inter_Nervatura, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_intNerv.Text = strng1

        strng1 = Format(SL_Nervatura, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_SLNerv.Text = strng1

        strng1 = Format(Gamma_Nervatura, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        Tbox_Geq.Text = strng1

        strng1 = Format(Gamma_Materiale, "####0.00")
        Mid(strng1, Len(strng1) - 2, 1) = "."
        TBox_Gamma.Text = strng1

    End Sub

    ''' <summary>
    ''' Recomputes one of the two tooth widths as whatever remains of B_Fond after subtracting
    ''' S_Testa and the horizontal offsets slope × H_elev. Layouts 1, 4 and 7 keep the user's
    ''' S_Dente and derive S_DenteM. Layouts 2, 5 and 8 zero S_DenteM and derive S_Dente. Layouts 3,
    ''' 6 and 9 zero S_Dente and derive S_DenteM. Callers run Riempie next, which rewrites every box
    ''' anyway.
    ''' </summary>
    Public Sub Aggiorna_sbalzi()
        Dim strng1 As String


        Select Case Tipologia
            Case 1
                ' Example: B_Fond=3, S_Testa=0.5, i_Elev=0.1, H_elev=4, i_Post=0.05, S_Dente=1
                ' gives S_DenteM = 3−0.5−0.4−0.2−1 = 0.9.
                S_DenteM = B_Fond - S_Testa - i_Elev * H_elev - i_Post * H_elev - S_Dente
                
            Case 2
                S_DenteM = 0
                S_Dente = B_Fond - S_Testa - i_Elev * H_elev - i_Post * H_elev
                ' To update the position of the decimal point in text boxes
                strng1 = Format(S_Dente, "####0.00")
                Mid(strng1, Len(strng1) - 2, 1) = "."
                TBox_Dente.Text = strng1

            Case 3
                S_Dente = 0
                S_DenteM = B_Fond - S_Testa - i_Elev * H_elev - i_Post * H_elev
                ' To update the position of the decimal point in text boxes
                strng1 = Format(S_DenteM, "####0.00")
                Mid(strng1, Len(strng1) - 2, 1) = "."
                TBox_Dente.Text = strng1

            Case 4
                ' Layouts 4 to 9 force i_Post to zero, so its term is simply left out of their
                ' formulas. Layouts 4 to 6 also subtract S_Gradone.
                i_Post = 0
                S_DenteM = B_Fond - S_Gradone - S_Testa - i_Elev * H_elev - S_Dente


            Case 5
                i_Post = 0
                S_DenteM = 0
                S_Dente = B_Fond - S_Gradone - S_Testa - i_Elev * H_elev
                ' To update the position of the decimal point in text boxes
                strng1 = Format(S_Dente, "####0.00")
                Mid(strng1, Len(strng1) - 2, 1) = "."
                TBox_Dente.Text = strng1

            Case 6
                i_Post = 0
                S_Dente = 0
                S_DenteM = B_Fond - S_Gradone - S_Testa - i_Elev * H_elev
                ' To update the position of the decimal point in text boxes
                strng1 = Format(S_DenteM, "####0.00")
                Mid(strng1, Len(strng1) - 2, 1) = "."
                TBox_Dente.Text = strng1

            ' Same as case 4 but without S_Gradone.
            Case 7
                i_Post = 0
                S_DenteM = B_Fond - S_Testa - i_Elev * H_elev - S_Dente

            Case 8
                i_Post = 0
                S_DenteM = 0
                S_Dente = B_Fond - S_Testa - i_Elev * H_elev
                ' To update the position of the decimal point in text boxes
                strng1 = Format(S_Dente, "####0.00")
                Mid(strng1, Len(strng1) - 2, 1) = "."
                TBox_Dente.Text = strng1

            Case 9
                i_Post = 0
                S_Dente = 0
                S_DenteM = B_Fond - S_Testa - i_Elev * H_elev
                ' To update the position of the decimal point in text boxes
                strng1 = Format(S_DenteM, "####0.00")
                Mid(strng1, Len(strng1) - 2, 1) = "."
                TBox_Dente.Text = strng1

        End Select
    End Sub

	''' <summary>
	''' The Checked assignments below raise CheckedChanged when a button's state actually changes.
	''' The matching Tipo_n handler then also runs Aggiorna_sbalzi before the calls at the end of
	''' this procedure.
	''' </summary>
	Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' The purpose of the procedure is to define the image of the radio button checked
		Select Case Units
			Case 1
				Label_unita.Text = "[t/m3]"
			Case 2
				Label_unita.Text = "[kg/m3]"
			Case 3
				Label_unita.Text = "[kN/m3]"
			Case 4
				Label_unita.Text = "[MN/m3]"
		End Select

		Select Case Tipologia
			Case 1
				Tipo_1.Checked = True
			Case 2
				Tipo_2.Checked = True
			Case 3
				Tipo_3.Checked = True
			Case 4
				Tipo_4.Checked = True
			Case 5
				Tipo_5.Checked = True
			Case 6
				Tipo_6.Checked = True
			Case 7
				Tipo_7.Checked = True
			Case 8
				Tipo_8.Checked = True
			Case 9
				Tipo_9.Checked = True
			' Any Tipologia outside 1 to 9 is reset to layout 1 so that exactly one radio button
			' is checked.
			Case Else
				Tipologia = 1
				Tipo_1.Checked = True
		End Select
		Riempie()

		Attiva_controlli()

		Disegna_Muro()

		' Saved last, so the snapshot holds the values after any recomputation triggered by the
		' radio button above.
		Salva_Originali()

	End Sub

    ''' <summary>
    ''' Copies every editable value, including the layout number, into its _tmp field;
    ''' Ripristina_Originali is the exact reverse.
    ''' </summary>
    Sub Salva_Originali()
        Tipologia_tmp = Tipologia
        B_Fond_tmp = B_Fond
        H_Fond_tmp = H_Fond
        S_Dente_tmp = S_Dente
        S_DenteM_tmp = S_DenteM
        H_elev_tmp = H_elev
        i_elev_tmp = i_Elev
        S_Testa_tmp = S_Testa
        i_Post_tmp = i_Post
        S_Gradone_tmp = S_Gradone
        H_Gradone_tmp = H_Gradone
        Sb_Nervatura_tmp = Sb_Nervatura
        St_Nervatura_tmp = St_Nervatura
        H_Nervatura_tmp = H_Nervatura
        Inter_Nervatura_tmp = Inter_Nervatura
        SL_Nervatura_tmp = SL_Nervatura
        Gamma_Nervatura_tmp = Gamma_Nervatura
        Gamma_Materiale_tmp = Gamma_Materiale
    End Sub
    ''' <summary>
    ''' Only the shared values are restored; the text boxes, radio buttons and drawing are not
    ''' refreshed here.
    ''' </summary>
    Sub Ripristina_Originali()
        Tipologia = Tipologia_tmp
        B_Fond = B_Fond_tmp
        H_Fond = H_Fond_tmp
        S_Dente = S_Dente_tmp
        S_DenteM = S_DenteM_tmp
        H_elev = H_elev_tmp
        i_Elev = i_elev_tmp
        S_Testa = S_Testa_tmp
        i_Post = i_Post_tmp
        S_Gradone = S_Gradone_tmp
        H_Gradone = H_Gradone_tmp
        Sb_Nervatura = Sb_Nervatura_tmp
        St_Nervatura = St_Nervatura_tmp
        H_Nervatura = H_Nervatura_tmp
        Inter_Nervatura = Inter_Nervatura_tmp
        SL_Nervatura = SL_Nervatura_tmp
        Gamma_Nervatura = Gamma_Nervatura_tmp
        Gamma_Materiale = Gamma_Materiale_tmp
    End Sub
    ''' <summary>
    ''' CheckedChanged fires both for the button being checked and for the one being cleared, so the
    ''' If lets only the newly checked button do the work. The order matters: widths are recomputed
    ''' before Riempie displays them, and the drawing comes after both.
    ''' </summary>
    Private Sub Tipo_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tipo_1.CheckedChanged
        If Tipo_1.Checked = True Then
            Tipologia = 1
            Aggiorna_sbalzi()
            Riempie()
            Attiva_controlli()
            Disegna_Muro()
            ' Focus moves to the material weight box after each layout change.
            TBox_Gamma.Select()
        End If
    End Sub


    ''' <summary>
    ''' Same sequence as Tipo_1, for layout 2 (S_Dente derived, S_DenteM zeroed).
    ''' </summary>
    Private Sub Tipo_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tipo_2.CheckedChanged
        If Tipo_2.Checked = True Then
            Tipologia = 2
            Aggiorna_sbalzi()
            Riempie()
            Attiva_controlli()
            Disegna_Muro()
            TBox_Gamma.Select()
        End If
    End Sub

    ''' <summary>
    ''' Layout 3: S_DenteM derived and shown in TBox_Dente.
    ''' </summary>
    Private Sub Tipo_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tipo_3.CheckedChanged
        If Tipo_3.Checked = True Then
            Tipologia = 3
            Aggiorna_sbalzi()
            Riempie()
            Attiva_controlli()
            Disegna_Muro()
            TBox_Gamma.Select()
        End If
    End Sub

    ''' <summary>
    ''' Layout 4 and the ones after it reset i_Post to zero inside Aggiorna_sbalzi before anything
    ''' is displayed.
    ''' </summary>
    Private Sub Tipo_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tipo_4.CheckedChanged
        If Tipo_4.Checked = True Then
            Tipologia = 4
            Aggiorna_sbalzi()
            Riempie()
            Attiva_controlli()
            Disegna_Muro()
            TBox_Gamma.Select()
        End If
    End Sub

    Private Sub Tipo_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tipo_5.CheckedChanged
        If Tipo_5.Checked = True Then
            Tipologia = 5
            Aggiorna_sbalzi()
            Riempie()
            Attiva_controlli()
            Disegna_Muro()
            TBox_Gamma.Select()
        End If
    End Sub

    Private Sub Tipo_6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tipo_6.CheckedChanged
        If Tipo_6.Checked = True Then
            Tipologia = 6
            Aggiorna_sbalzi()
            Riempie()
            Attiva_controlli()
            Disegna_Muro()
            TBox_Gamma.Select()
        End If
    End Sub

    ''' <summary>
    ''' Layouts 7 to 9 use the same formulas as 1 to 3 but without the i_Post term.
    ''' </summary>
    Private Sub Tipo_7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tipo_7.CheckedChanged
        If Tipo_7.Checked = True Then
            Tipologia = 7
            Aggiorna_sbalzi()
            Riempie()
            Attiva_controlli()
            Disegna_Muro()
            TBox_Gamma.Select()
        End If
    End Sub

    Private Sub Tipo_8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tipo_8.CheckedChanged
        If Tipo_8.Checked = True Then
            Tipologia = 8
            Aggiorna_sbalzi()
            Riempie()
            Attiva_controlli()
            Disegna_Muro()
            TBox_Gamma.Select()
        End If
    End Sub

    ''' <summary>
    ''' Layout 9: S_Dente zeroed, S_DenteM taken from B_Fond minus S_Testa and i_Elev × H_elev.
    ''' </summary>
    Private Sub Tipo_9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tipo_9.CheckedChanged
        If Tipo_9.Checked = True Then
            Tipologia = 9
            Aggiorna_sbalzi()
            Riempie()
            Attiva_controlli()
            Disegna_Muro()
            TBox_Gamma.Select()
        End If
    End Sub

End Class
