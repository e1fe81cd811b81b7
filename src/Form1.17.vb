' Four arrow buttons resize the wall's base by the fixed step Incremento, and the remaining
' handlers open the data and results forms, print, and close the active form. The left-side
' buttons move the profile abscissae X(i, j), the foundation measures and the load positions
' together, while the right-side buttons move only points 2 and 3 of material 1 and recompute
' S_DenteM for the current Tipologia. Every resize handler then runs the same closing steps. It
' refreshes Punto_Base_1/2, clears the MNT flags, calls Calcola_XMassimo_Muro and re-solves or
' reactivates the form, clears the Gstab state and calls Ottimizza with the picture box size.
Imports System.Drawing.Printing
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

#End Region

    ''' <summary>
    ''' Adds Incremento to every profile abscissa, to B_Fond, S_Dente, the anchor and micropile
    ''' abscissae, the load positions and Xt_tot. It has no bounds check, so repeated clicks keep
    ''' widening the base.
    ''' </summary>
    Private Sub BT_SxM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_SxM.Click

        Vedi_Quote = 1 : MenuVediQuote.Checked = True
        Dim i, j, NumNP_i As Integer
        For i = 1 To NumMat
            NumNP_i = NumNP(i)
            For j = 1 To NumNP_i
                ' The first and last points of material 1 keep their X, so the ground ends stay
                ' fixed while all other points shift.
                If i = 1 And (j = 1 Or j = NumNP(i)) Then GoTo Salta_punti_terreno
                X(i, j) = X(i, j) + Incremento
Salta_punti_terreno:
            Next
        Next
        B_Fond = B_Fond + Incremento
        S_Dente = S_Dente + Incremento
        If i_tiranti = 1 Then
            xo_Tir = xo_Tir + Incremento
        End If
        If i_micro = 1 Then
            xm_Micro = xm_Micro + Incremento
        End If
        Dim i_finale As Integer = Num_FX
        For j = 1 To i_finale
            ' Only loads whose abscissa exceeds Tolleranza are shifted; a load at x = 0 stays,
            ' while one at x = 1.5 with Incremento 0.1 moves to 1.6.
            If x_FX(j) > Tolleranza Then x_FX(j) = x_FX(j) + Incremento
        Next
        i_finale = Num_FY
        For j = 1 To i_finale
            If x_FY(j) > Tolleranza Then x_FY(j) = x_FY(j) + Incremento
        Next
        i_finale = Num_Ce
        For j = 1 To i_finale
            If x_Ce(j) > Tolleranza Then x_Ce(j) = x_Ce(j) + Incremento
        Next

        ' An x2_Sovra of 999 is treated as a marker and left as it is.
        If x2_Sovra <> 999 Then x2_Sovra = x2_Sovra + Incremento

        Xt_tot = Xt_tot + Incremento

        ' The base points are read again from the shifted first two points of material 1.
        Punto_Base_1.X = X(1, 1) : Punto_Base_1.Y = Y(1, 1)
        Punto_Base_2.X = X(1, 2) : Punto_Base_2.Y = Y(1, 2)

        ' Any earlier MNT result no longer matches the new geometry, so the request and its check
        ' box are cleared.
        Calcola_MNT = 0
        CB_MNT.Checked = 0
        MNT_Elevazione_Calcolati = 0

        ' Calcola_XMassimo_Muro runs before any solve or redraw, so both see the new geometry.
        Call Calcola_XMassimo_Muro()

        ' A model that was already solved is solved again; otherwise Primo_Calcolo is reset and
        ' the activation handler rebuilds the view.
        If Calcolato = 1 Then
            MenuSolve_Click(sender, e)
        Else
            Primo_Calcolo = 0
            Call Form1_Activated(sender, e)
        End If

        ' The Gstab state is cleared after every resize, whether or not a solve was run.
        Primo_Calcolo_Gstab = 0
        Calcolato_Gstab = False


        ' Ottimizza is called last, once the geometry and results have been updated.
        Call Ottimizza(PictureBox1.Width, PictureBox1.Height)
    End Sub

    ''' <summary>
    ''' Mirrors BT_SxM with the step subtracted, but first refuses a step that would cross the
    ''' micropiles or move X(1,1) beyond S_Dente.
    ''' </summary>
    Private Sub BT_SxP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_SxP.Click

        If i_micro = 1 Then
            ' Example: xv_Micro 0.5, Incremento 0.1 and xm_Micro 0.65 with Tolleranza 0.01 give
            ' 0.6 ≥ 0.64 false, so the step goes ahead; with xm_Micro 0.6 it would exit.
            If xv_Micro + Incremento >= xm_Micro - Tolleranza Then Exit Sub
        End If
        If X(1, 1) + Incremento > S_Dente + Tolleranza Then Exit Sub

        Vedi_Quote = 1 : MenuVediQuote.Checked = True

        Dim i, j, NumNP_i As Integer
        For i = 1 To NumMat
            NumNP_i = NumNP(i)
            For j = 1 To NumNP_i
                If i = 1 And (j = 1 Or j = NumNP(i)) Then GoTo Salta_punti_terreno
                X(i, j) = X(i, j) - Incremento
Salta_punti_terreno:
            Next
        Next
        B_Fond = B_Fond - Incremento
        S_Dente = S_Dente - Incremento
        If i_tiranti = 1 Then
            xo_Tir = xo_Tir - Incremento
        End If
        If i_micro = 1 Then
            xm_Micro = xm_Micro - Incremento
        End If


        Dim i_finale As Integer = Num_FX
        For j = 1 To i_finale
            If x_FX(j) > Tolleranza Then x_FX(j) = x_FX(j) - Incremento
        Next
        i_finale = Num_FY
        For j = 1 To i_finale
            If x_FY(j) > Tolleranza Then x_FY(j) = x_FY(j) - Incremento
        Next
        i_finale = Num_Ce
        For j = 1 To i_finale
            If x_Ce(j) > Tolleranza Then x_Ce(j) = x_Ce(j) - Incremento
        Next

        If x2_Sovra <> 999 Then x2_Sovra = x2_Sovra - Incremento

        Xt_tot = Xt_tot - Incremento

        Punto_Base_1.X = X(1, 1) : Punto_Base_1.Y = Y(1, 1)
        Punto_Base_2.X = X(1, 2) : Punto_Base_2.Y = Y(1, 2)

        Calcola_MNT = 0
        CB_MNT.Checked = 0
        MNT_Elevazione_Calcolati = 0

        Call Calcola_XMassimo_Muro()

        If Calcolato = 1 Then
            MenuSolve_Click(sender, e)
        Else
            Primo_Calcolo = 0
            Call Form1_Activated(sender, e)
        End If

        Primo_Calcolo_Gstab = 0
        Calcolato_Gstab = False

        Call Ottimizza(PictureBox1.Width, PictureBox1.Height)
    End Sub

    ''' <summary>
    ''' Narrows the base from the right by moving only points 2 and 3 of material 1, after checking
    ''' that X(1,2) stays at or beyond the minimum width xtest.
    ''' </summary>
    Private Sub BT_DxM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_DxM.Click

        If i_micro = 1 Then
            If xm_Micro - Incremento <= xv_Micro + Tolleranza Then Exit Sub
        End If

        Dim xtest As Single
        ' xtest is the sum of the base components for the Tipologia. A value outside 1, 3, 4, 6, 7
        ' and 9 leaves it at 0, so only the micropile check limits the step.
        If Tipologia = 1 Then xtest = S_Dente + i_Elev * H_elev + S_Testa + i_Post * H_elev
        If Tipologia = 3 Then xtest = S_Testa + i_Elev * H_elev + i_Post * H_elev
        If Tipologia = 4 Then xtest = (S_Gradone + S_Testa + i_Elev * H_elev + S_Dente)
        If Tipologia = 6 Then xtest = (S_Gradone + S_Testa + i_Elev * H_elev)
        If Tipologia = 7 Then xtest = S_Testa + i_Elev * H_elev + S_Dente
        If Tipologia = 9 Then xtest = (S_Testa + i_Elev * H_elev)

        ' Example: Tipologia 9, S_Testa 0.4, i_Elev 0.1, H_elev 4 gives xtest 0.8; X(1,2) 1.0
        ' minus 0.1 is 0.9, so the step is allowed.
        If X(1, 2) - Incremento < xtest - Tolleranza Then Exit Sub


        B_Fond = B_Fond - Incremento


        ' S_DenteM is what remains of B_Fond after the other components. Example: Tipologia 1,
        ' B_Fond 3, S_Testa 0.4, i_Elev·H_elev 0.4, i_Post 0, S_Dente 0.8 gives 1.4.
        If Tipologia = 1 Then S_DenteM = B_Fond - (S_Testa + i_Elev * H_elev + i_Post * H_elev + S_Dente)
        If Tipologia = 3 Then S_DenteM = B_Fond - (S_Testa + i_Elev * H_elev + i_Post * H_elev)
        If Tipologia = 4 Then S_DenteM = B_Fond - (S_Gradone + S_Testa + i_Elev * H_elev + S_Dente)
        If Tipologia = 6 Then S_DenteM = B_Fond - (S_Gradone + S_Testa + i_Elev * H_elev)
        If Tipologia = 7 Then S_DenteM = B_Fond - (S_Testa + i_Elev * H_elev + S_Dente)
        If Tipologia = 9 Then S_DenteM = B_Fond - (S_Testa + i_Elev * H_elev)

        Vedi_Quote = 1 : MenuVediQuote.Checked = True

        Dim i, j, NumNP_i As Integer

        ' Points 1 and from 4 onward of material 1, and all other materials, keep their abscissae.
        For j = 2 To 3
            X(1, j) = X(1, j) - Incremento
        Next

        If i_micro = 1 Then
            xm_Micro = xm_Micro - Incremento
        End If

        Punto_Base_1.X = X(1, 1) : Punto_Base_1.Y = Y(1, 1)
        Punto_Base_2.X = X(1, 2) : Punto_Base_2.Y = Y(1, 2)

        Calcola_MNT = 0
        CB_MNT.Checked = 0
        MNT_Elevazione_Calcolati = 0

        Call Calcola_XMassimo_Muro()

        If Calcolato = 1 Then
            MenuSolve_Click(sender, e)
        Else
            Primo_Calcolo = 0
            Call Form1_Activated(sender, e)
        End If

        Primo_Calcolo_Gstab = 0
        Calcolato_Gstab = False

        Call Ottimizza(PictureBox1.Width, PictureBox1.Height)
    End Sub

    ''' <summary>
    ''' Widens the base from the right by the same steps as BT_DxM with the sign reversed, and has
    ''' no upper limit.
    ''' </summary>
    Private Sub BT_DxP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_DxP.Click

        Vedi_Quote = 1 : MenuVediQuote.Checked = True

        Dim i, j, NumNP_i As Integer

        For j = 2 To 3
            X(1, j) = X(1, j) + Incremento
        Next

        B_Fond = B_Fond + Incremento

        If Tipologia = 1 Then S_DenteM = B_Fond - (S_Testa + i_Elev * H_elev + i_Post * H_elev + S_Dente)
        If Tipologia = 3 Then S_DenteM = B_Fond - (S_Testa + i_Elev * H_elev + i_Post * H_elev)
        If Tipologia = 4 Then S_DenteM = B_Fond - (S_Gradone + S_Testa + i_Elev * H_elev + S_Dente)
        If Tipologia = 6 Then S_DenteM = B_Fond - (S_Gradone + S_Testa + i_Elev * H_elev)
        If Tipologia = 7 Then S_DenteM = B_Fond - (S_Testa + i_Elev * H_elev + S_Dente)
        If Tipologia = 9 Then S_DenteM = B_Fond - (S_Testa + i_Elev * H_elev)

        If i_micro = 1 Then
            xm_Micro = xm_Micro + Incremento
        End If

        Punto_Base_1.X = X(1, 1) : Punto_Base_1.Y = Y(1, 1)
        Punto_Base_2.X = X(1, 2) : Punto_Base_2.Y = Y(1, 2)
        Calcola_MNT = 0
        CB_MNT.Checked = 0
        MNT_Elevazione_Calcolati = 0

        Call Calcola_XMassimo_Muro()

        If Calcolato = 1 Then
            MenuSolve_Click(sender, e)
        Else
            Primo_Calcolo = 0
            Call Form1_Activated(sender, e)
        End If

        Primo_Calcolo_Gstab = 0
        Calcolato_Gstab = False

        Call Ottimizza(PictureBox1.Width, PictureBox1.Height)
    End Sub

    Private Sub MenuVediDati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVediDati.Click
        Dim Form_Dati As New Form_Dati()
        Form_Dati.Show()
    End Sub

    Private Sub MenuVediRISULTATI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVediRISULTATI.Click

        ' Outside Gstab mode the results form opens only for Metodo_Calcolo 1; value 2 shows a
        ' message and any other value does nothing.
        If Modalita_Gstab = False Then
            Select Case Metodo_Calcolo
                Case 1
                    Dim Form_Output As New Form_Output()
                    Form_Output.Show()
                Case 2 'TWM
                    MsgBox("Metodo di Calcolo 'TWM' attualmente NON disponibile")
            End Select
        End If

        If Modalita_Gstab = True Then
            Dim Form_Output As New Form_Output()
            Form_Output.Show()
        End If

    End Sub

    Private Sub MenuPlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPlot.Click
        Dim msgbox1 As MsgBoxResult
        ' Mono leaves the controller of a preview or print on the document, so each starts plain.
        PD_Risultati.PrintController = New Printing.StandardPrintController : PD_Schede_GSTAB.PrintController = New Printing.StandardPrintController

        ' The printed document depends on the mode: PD_Risultati outside Gstab mode,
        ' PD_Schede_GSTAB inside it.
        If Modalita_Gstab = False Then

            PrintDialog1.Document = PD_Risultati
            PrintDialog1.AllowPrintToFile = False
            PrintDialog1.AllowSomePages = False
            msgbox1 = PrintDialog1.ShowDialog()
            ' Cancelling the dialog returns without printing; any other result prints the chosen
            ' document.
            If msgbox1 = MsgBoxResult.Cancel Then
                Exit Sub
            Else
                Me.PD_Risultati.Print()
            End If

        End If

        If Modalita_Gstab = True Then

            PrintDialog1.Document = PD_Schede_GSTAB
            PrintDialog1.AllowPrintToFile = False
            PrintDialog1.AllowSomePages = False
            msgbox1 = PrintDialog1.ShowDialog()
            If msgbox1 = MsgBoxResult.Cancel Then
                Exit Sub
            Else
                Me.PD_Schede_GSTAB.Print()

            End If

        End If


    End Sub

    Private Sub MenuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPrint.Click
        ' Printing and plotting share one path, so the dialog and document choice stay the same.
        Call MenuPlot_Click(sender, e)
    End Sub

    Private Sub MenuChiudiAnteprima_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuChiudiAnteprima.Click
        ' Closes whichever form is active when the menu item is clicked, which need not be Form1.
        System.Windows.Forms.Form.ActiveForm.Close()
    End Sub
End Class
