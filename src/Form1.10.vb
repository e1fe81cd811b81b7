' Drives the main window's calculation and display commands for a retaining wall section. The
' Solve handler checks the wall contour and soil layers, then either runs the earth-pressure
' pipeline (areas, thrust profile, stresses, thrusts, checks, result fields) or jumps to the
' slope-stability branch that builds slip surfaces and slices and computes safety factors. Both
' paths compare the set seismic coefficients with thresholds derived from Ag_su_G, Ss, St and a
' reduction factor before computing. Shared flags such as Calcolato and the Calcola_Comunque_*
' answers carry state between runs. The view menus flip drawing flags and repaint PictureBox1, and
' double-clicking some status-bar labels clears the calculated flags.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each double-click creates and shows a new, non-modal FormTitoli, so repeated double-clicks
    ''' can leave several title windows open at once.
    ''' </summary>
    Private Sub TB_Titolo2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Titolo2.DoubleClick
        Dim Frm As New FormTitoli
        Frm.Show()
    End Sub

    Private Sub TB_Titolo3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Titolo3.DoubleClick
        Dim Frm As New FormTitoli
        Frm.Show()
    End Sub

    Private Sub TB_Titolo4_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Titolo4.DoubleClick
        Dim Frm As New FormTitoli
        Frm.Show()
    End Sub

    ''' <summary>
    ''' Any validation failure or No/Cancel answer leaves through Exit Sub before the pressure or
    ''' stability pipeline runs, so Calcolato and the other result flags keep their previous values.
    ''' </summary>
    Private Sub MenuSolve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSolve.Click

        ' With exactly two points, the first contour holds only the points that the geometry
        ' message below describes as the foundation plane, and the handler returns without any
        ' message.
        If (Numnp(1) = 2) Then
            Exit Sub
        End If

        Dim ALT_TERRENO As Single
        ALT_TERRENO = 0.0
        Dim i As Integer
        ' Total soil height is the sum of all layer thicknesses; with Numstrati = 0 it stays 0 and
        ' the next check rejects the run.
        For i = 1 To Numstrati
            ALT_TERRENO = ALT_TERRENO + H_Strato(i)
        Next i

        Dim Alt_Muro As Single
        Alt_Muro = 0
        ' Wall height is the largest y of the first contour, starting from 0, in line with the
        ' rule that the wall lies entirely at or above y = 0.
        For i = 1 To Numnp(1)
            If Y(1, i) > Alt_Muro Then
                Alt_Muro = Y(1, i)
            End If
        Next i


        If ALT_TERRENO <= Tolleranza Then
            Dim retval As MsgBoxResult
            Dim Style As Microsoft.VisualBasic.MsgBoxStyle
            Style = MsgBoxStyle.Critical
            retval = MsgBox("ATTENZIONE!" + vbCrLf + "Terreno spingente a tergo del muro non definito" + vbCrLf + "(altezza totale del terreno non definita)" + vbCrLf + vbCrLf + "Impossibile calcolare!", Style, "Errore")
            Exit Sub
        End If


        ' Soil may reach the crest within Tolleranza but not beyond it: layers of 2.0 and 1.5 (3.5
        ' total) against a 3.4 wall fail whenever Tolleranza is below 0.1.
        If (ALT_TERRENO - Alt_Muro) > Tolleranza Then
            Dim retval As MsgBoxResult
            Dim Style As Microsoft.VisualBasic.MsgBoxStyle
            Style = MsgBoxStyle.Critical
            retval = MsgBox("ATTENZIONE!" + vbCrLf + "L'altezza totale del terreno contro il muro" + vbCrLf + "é superiore all'altezza del Muro!" + vbCrLf + vbCrLf + "Impossibile calcolare!", Style, "Errore")
            Exit Sub
        End If


        Calcola_Aree_Materiali_Muro()


        ' Controllo del contorno .............
        If Contorno_Orario = True Then
            Dim retval As MsgBoxResult
            Dim Style As Microsoft.VisualBasic.MsgBoxStyle
            Style = MsgBoxStyle.Critical
            retval = MsgBox("ERRORE GEOMETRIA MURO!" + vbCrLf + "I punti che descrivono il contorno della sezione del muro" + vbCrLf + _
            "DEVONO susseguirsi in senso ANTIORARIO." + vbCrLf + "Il primo punto deve sempre essere posto nell'origine (0,0)" + vbCrLf + _
            "il secondo punto deve essere a destra del primo punto ed avere y=0" + vbCrLf + _
            "i primi due punti (1)-(2) definiscono il piano di fondazione del muro." + vbCrLf + _
            "Il muro si deve sviluppare interamente al di sopra dei predetti due punti.", Style, "Errore")

            Exit Sub
        End If


        ' Soil over the heel, calculation parameters and the thrust profile are built in this
        ' order before the mode split; the passive profile needs front soil, and soil over the
        ' foundation also needs its own flag.
        Calcola_Aree_Terreno_su_Ciabatta()
        Calcola_ParamGEO_di_Calcolo()
        Calcola_Profilo_di_Spinta_di_Calcolo()

        If (Considera_Terreno_Anteriore) Then
            Calcola_Profilo_di_Spinta_Passiva()
            If (Considera_Terreno_Su_Fondazione) Then
                Calcola_Aree_Terreno_su_Fondazione()
            End If
        End If

        ' In slope-stability mode control jumps straight to Verifiche_GStab; the other branch
        ' always ends with Exit Sub, so the code after it runs only in that mode.
        If Modalita_Gstab Then
            GoTo Verifiche_GStab



        ElseIf Not Modalita_Gstab Then


            ' A Yes answer is stored in Calcola_Comunque_No_Sisma and suppresses this prompt on
            ' later runs, but only while Calcolato is non-zero; resetting Calcolato to 0 brings
            ' every confirmation back.
            If Calcola_Comunque_No_Sisma = False Or Calcolato = 0 Then
                If Ag_su_G = 0.0 Then
                    Dim retval As MsgBoxResult
                    Dim Style As Microsoft.VisualBasic.MsgBoxStyle
                    Style = MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo +
                            MsgBoxStyle.Critical + MsgBoxStyle.Question
                    retval = MsgBox("ATTENZIONE!" + vbCrLf + "Non é impostata alcuna accelerazione sismica!" + vbCrLf +
                                    "Continuare comunque?", Style, "Conferma Calcolo")
                    If retval = MsgBoxResult.No Then
                        Exit Sub
                    ElseIf retval = MsgBoxResult.Yes Then
                        Calcola_Comunque_No_Sisma = True
                    End If
                End If
            End If


            If (Calcola_Comunque_ka = False Or Calcolato = 0) Then
                ' The warning applies when anchors or micro piles are flagged while thrusts use
                ' ka; OK stores the choice in Calcola_Comunque_ka under the same Calcolato rule.
                If ((i_tiranti = 1 Or i_Micro = 1) And Spinte_ko = 0) Then
                    Dim Result As MsgBoxResult
                    Result = MsgBox("ATTENZIONE!" + vbCrLf + "In Presenza di Pali di Fondazione e/o Tiranti" + vbCrLf + _
                                    "è necessario effettuare il calcolo delle spinte con 'ko' " + vbCrLf + _
                                    "Continuare comunque con 'ka'?", MsgBoxStyle.OkCancel, "Conferma")

                    If Result = MsgBoxResult.Cancel Then
                        Exit Sub

                    ElseIf Result = MsgBoxResult.Ok Then
                        Calcola_Comunque_ka = True
                    End If
                End If
            End If


            ' Any other Normativa string leaves Coeff_Beta at whatever value it already held.
            If Normativa = "NTC08" Then
                Coeff_Beta = BETA_NTC08
            End If
            If Normativa = "NTC18" Then
                Coeff_Beta = BETA_NTC18
            End If

            If Spinte_ko = 1 Then
                ' Per il calcolo di ko non si considera il Beta di riduzione fornito dalla Norma
                Coeff_Beta = 1.0
            End If

            ' Amax is Ag_su_G times Ss times St, and the thresholds below scale from it.
            Amax = Ag_su_G * Ss * St

            ' Calcolo delle accelerazioni di soglia
            Dim Sisma_Soglia_H As Single
            Dim Sisma_Soglia_V As Single
            ' Worked example: Ag_su_G = 0.2, Ss = 1.2 and St = 1.0 give Amax = 0.24. With
            ' Coeff_Beta = 0.38 the horizontal threshold is 0.0912 and the vertical one is half of
            ' it, 0.0456, both rounded to four decimals.
            Sisma_Soglia_H = CSng(Math.Round(Coeff_Beta * Amax, 4))
            Sisma_Soglia_V = CSng(Math.Round(Sisma_Soglia_H * 0.5, 4))


            If (Calcola_Comunque_Sisma_Basso = False Or Calcolato = 0) Then
                ' Either coefficient below its threshold triggers the low warning; with the
                ' numbers above, k_sism_H = 0.08 asks for confirmation.
                If (k_sism_H < Sisma_Soglia_H Or k_sism_V < Sisma_Soglia_V) Then
                    Dim retval As MsgBoxResult
                    Dim Style As Microsoft.VisualBasic.MsgBoxStyle
                    Style = MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo +
                            MsgBoxStyle.Critical + MsgBoxStyle.Question
                    retval = MsgBox("ATTENZIONE!" + vbCrLf + "Le Accelerazioni sismiche di calcolo attualmente impostate" + vbCrLf + _
                               "sono INFERIORI ai valori imposti dalla Norma!" + vbCrLf + _
                                "Continuare?", Style, "Conferma")
                    If retval = MsgBoxResult.No Then
                        Exit Sub
                    ElseIf retval = MsgBoxResult.Yes Then
                        Calcola_Comunque_Sisma_Basso = True
                    End If
                End If
            End If

            If (Calcola_Comunque_Sisma_Alto = False Or Calcolato = 0) Then
                ' The high warning covers the band above 1.2 times and up to 10 times a threshold:
                ' for a horizontal threshold of 0.0912 that is 0.10944 < k_sism_H <= 0.912.
                If ((k_sism_H > Sisma_Soglia_H * 1.2 And k_sism_H <= Sisma_Soglia_H * 10) _
                   Or (k_sism_V > Sisma_Soglia_V * 1.2 And k_sism_V <= Sisma_Soglia_V * 10)) Then
                    Dim retval As MsgBoxResult
                    Dim Style As Microsoft.VisualBasic.MsgBoxStyle
                    Style = MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo +
                            MsgBoxStyle.Critical + MsgBoxStyle.Question
                    retval = MsgBox("ATTENZIONE!" + vbCrLf + "Le Accelerazioni sismiche di calcolo attualmente impostate" + vbCrLf + _
                                   "sembrano ECCESSIVE (>1.2 volte) rispetto ai valori imposti dalla Norma!" + vbCrLf + _
                                    "Continuare?", Style, "Conferma")
                    If retval = MsgBoxResult.No Then
                        Exit Sub
                    ElseIf retval = MsgBoxResult.Yes Then
                        Calcola_Comunque_Sisma_Alto = True
                    End If
                End If
            End If

            ' Beyond 10 times a threshold there is no override and the run stops, whatever
            ' Calcolato or the stored answers say.
            If (k_sism_H > Sisma_Soglia_H * 10 Or k_sism_V > Sisma_Soglia_V * 10) Then
                Dim Style As Microsoft.VisualBasic.MsgBoxStyle
                Style = MsgBoxStyle.Critical
                MsgBox("ATTENZIONE!" + vbCrLf + "Le Accelerazioni sismiche di calcolo attualmente impostate" + vbCrLf + _
                               "sono ECCESSIVE rispetto ai valori di Norma!", Style, "Errore")
                Exit Sub
            End If

            ' Geometry and thrust-profile steps run again here, after every prompt was accepted,
            ' under the same front-soil conditions as before the mode split.
            Calcola_Aree_Materiali_Muro()
            Calcola_Aree_Terreno_su_Ciabatta()
            Calcola_ParamGEO_di_Calcolo()
            Calcola_Profilo_di_Spinta_di_Calcolo()


            If (Considera_Terreno_Anteriore) Then
                Calcola_Profilo_di_Spinta_Passiva()
                If (Considera_Terreno_Su_Fondazione) Then
                    Calcola_Aree_Terreno_su_Fondazione()
                End If
            End If


            ' Only Metodo_Calcolo = 1 computes; 2 shows a notice and any other value does nothing,
            ' and in neither case is Calcolato set.
            Select Case Metodo_Calcolo
                Case 1
                    ' With Spinte_ko = 0 the active chain runs vertical stresses, coefficients,
                    ' effective stresses, then thrusts and their _RIB counterparts in that order;
                    ' the front passive kp chain needs both front soil and passive resistance
                    ' enabled.
                    Select Case Spinte_ko
                        Case 0

                            Calcola_Tensioni_VERTICALI()
                            Calcola_Coefficienti_Spinta_ka()
                            Calcola_Tensioni_Efficaci_ka()
                            Calcola_Spinte_ka()
                            Calcola_Spinte_ka_RIB()

                            If (Considera_Terreno_Anteriore) Then
                                Calcola_Tensioni_VERTICALI_VALLE()

                                If (Considera_Resistenza_Passiva) Then
                                    Calcola_Coefficienti_Spinta_kp()
                                    Calcola_Tensioni_Efficaci_kp()
                                    Calcola_SpinteValle_kp()
                                    Calcola_SpinteValle_kp_RIB()
                                End If
                            End If

                        ' The at-rest branch computes front vertical stresses whenever front soil
                        ' is considered, but front thrusts only when passive resistance is also
                        ' enabled.
                        Case 1
                            Calcola_Tensioni_VERTICALI()
                            If (Considera_Terreno_Anteriore) Then
                                Calcola_Tensioni_VERTICALI_VALLE()
                            End If
                            Calcola_Coefficienti_Spinta_ko()
                            Calcola_Tensioni_Efficaci_ko()
                            Calcola_Spinte_ko()
                            If Considera_Terreno_Anteriore And Considera_Resistenza_Passiva Then
                                Calcola_SpinteValle_ko()
                            End If
                    End Select


                    ' Water pressures on both sides, resultants, checks and foundation stresses
                    ' run after either thrust branch, so they work on the thrusts just computed.
                    Calcola_Spinte_Idrostatiche()
                    Calcola_Spinte_Idrostatiche_RIB()
                    Calcola_Spinte_Idrostatiche_VALLE()
                    Calcola_Spinte_Idrostatiche_VALLE_RIB()
                    Calcola_Risultanti()
                    Calcola_Verifiche()
                    Calcola_Tensioni_in_Fondazione()


                    ' Once the run is marked as calculated, later runs skip the prompts already
                    ' answered Yes or OK.
                    Calcolato = 1
                    Primo_Calcolo = 1

                    Riempie_Campi_Verifiche()
                    Riempie_Dettaglio_Verifiche()


                Case 2
                    MsgBox("Metodo di Calcolo 'TWM' attualmente NON disponibile")
            End Select

            ' The form's Activated handler is called directly to refresh the view, even when
            ' method 2 computed nothing.
            Form1_Activated(sender, e)
            Exit Sub
        End If

        Dim retval1 As MsgBoxResult
        Dim Style1 As Microsoft.VisualBasic.MsgBoxStyle



' Unlike the earth-pressure branch, answers to the prompts here are not stored, so they reappear
' on every slope-stability run.
Verifiche_GStab:
        ' Calcolo del coefficiente BETA di riduzione dei valori di picco dell'acc sismica (Condizione di Sisma Basso)
        ' Calcolo delle Acc Sismiche di Calcolo


        If (Ag_su_G = 0.0) Then
            Style1 = MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo +
                            MsgBoxStyle.Critical + MsgBoxStyle.Question
            retval1 = MsgBox("ATTENZIONE!" + vbCrLf + "Non é impostata alcuna accelerazione sismica!" + vbCrLf +
                            "Continuare comunque?", Style1, "Conferma Calcolo")
            If retval1 = MsgBoxResult.No Then
                Exit Sub
            End If

        End If


        Dim riga_Beta_GSTAB As Integer
        ' Picks the first row whose upper limit is at least Ag_su_G: with limits 0.1, 0.2 and 0.4
        ' and Ag_su_G = 0.15 the row is 2. If Ag_su_G exceeds every limit the row stays 0.
        For i = 1 To Num_Casi_Beta_GSTAB
            If Ag_su_G <= Limite_BETA_GSTAB(i) Then
                riga_Beta_GSTAB = i
                GoTo 7
            End If
        Next i
7:

        ' The column is the soil type equal to Categoria_Suolo; with no match Coeff_Beta_GSTAB
        ' keeps its previous value.
        For i = 1 To Num_Tipi_Suolo
            If Categoria_Suolo = Tipo_Suolo(i) Then
                Coeff_Beta_GSTAB = BETA_GSTAB(riga_Beta_GSTAB, i)
                GoTo 8
            End If

        Next i
8:


        Amax = Ag_su_G * Ss * St
        Dim Sisma_Soglia_H1 As Single, Sisma_Soglia_V1 As Single

        Sisma_Soglia_H1 = CSng(Math.Round(Coeff_Beta_GSTAB * Amax, 4))
        Sisma_Soglia_V1 = CSng(Math.Round(Sisma_Soglia_H1 * 0.5, 4))

        ' Same threshold rules as the earth-pressure branch, but based on Coeff_Beta_GSTAB,
        ' kH_GSTAB and kV_GSTAB, with no stored answers.
        If (kH_GSTAB < Sisma_Soglia_H1 Or kV_GSTAB < Sisma_Soglia_V1) Then
            Dim retval As MsgBoxResult
            Dim Style As Microsoft.VisualBasic.MsgBoxStyle
            Style = MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo +
                    MsgBoxStyle.Critical + MsgBoxStyle.Question
            retval = MsgBox("ATTENZIONE!" + vbCrLf + "Le Accelerazioni sismiche di calcolo attualmente impostate" + vbCrLf + _
                        "sono INFERIORI ai valori imposti dala Norma!" + vbCrLf + _
                    "Continuare?", Style, "Conferma")
            If retval = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        If (kH_GSTAB > Sisma_Soglia_H1 * 1.2 And kH_GSTAB <= Sisma_Soglia_H1 * 10) Or (kV_GSTAB > Sisma_Soglia_V1 * 1.2 And kV_GSTAB <= Sisma_Soglia_V1 * 10) Then
            Dim retval As MsgBoxResult
            Dim Style As Microsoft.VisualBasic.MsgBoxStyle
            Style = MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo +
                    MsgBoxStyle.Critical + MsgBoxStyle.Question
            retval = MsgBox("ATTENZIONE!" + vbCrLf + "Le Accelerazioni sismiche di calcolo attualmente impostate" + vbCrLf + _
                               "sembrano ECCESSIVE (>1.2 volte) rispetto ai valori imposti dalla Norma!" + vbCrLf + _
                                "Continuare?", Style, "Conferma")
            If retval = MsgBoxResult.No Then
                Exit Sub
            End If

        End If

        If (kH_GSTAB > Sisma_Soglia_H1 * 10 Or kV_GSTAB > Sisma_Soglia_V1 * 10) Then
            Dim Style As Microsoft.VisualBasic.MsgBoxStyle
            Style = MsgBoxStyle.Critical
            MsgBox("ATTENZIONE!" + vbCrLf + "Le Accelerazioni sismiche di calcolo attualmente impostate" + vbCrLf + _
                   "sono ECCESSIVE rispetto ai valori di Norma!", Style, "Errore")
            Exit Sub
        End If

        ' The wait cursor covers slip-surface generation, slice generation and the three
        ' safety-factor methods; slip surfaces are generated before the slices.
        Me.Cursor = Cursors.WaitCursor
        CALCOLA_SUPERFICI_SCIVOLAMENTO()
        CALCOLA_CONCI()

        ' The all-checks flag is set to True before Fellenius, Bishop and Janbu run, so each run
        ' starts it afresh.
        Tutte_Verifiche_GStab_OK = True
        Calcola_FS_FELLENIUS()
        Calcola_FS_BISHOP()
        Calcola_FS_JANBU()

        Primo_Calcolo_Gstab = True
        Calcolato_Gstab = True

        ' Limits and the view refresh come before the result fields are filled, and the arrow
        ' cursor is restored in between.
        Calcola_Limiti()
        Form1_Activated(sender, e)
        Me.Cursor = Cursors.Arrow

        Riempie_Campi_Verifiche_GStab()
        Riempie_Dettaglio_Verifiche_Gstab()

    End Sub

    ''' <summary>
    ''' Each view menu follows one toggle pattern: the 0/1 flag and the check mark flip together,
    ''' then DisegnaOK = 1 and Refresh repaint PictureBox1 with the new setting.
    ''' </summary>
    Private Sub MenuVediAree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVediAree.Click
        If Vedi_Aree_Terreno = 0 Then
            MenuVediAree.Checked = True
            Vedi_Aree_Terreno = 1
        Else
            MenuVediAree.Checked = False
            Vedi_Aree_Terreno = 0
        End If
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub

    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Sizes are read from this form, which is activated first.
        Activate()
        ' Layout changes only when ridimensiona = 1. The drawing area keeps fixed margins, so a
        ' 1200 x 800 form gives a 775 x 500 picture box, with buttons 5 pixels and labels 30
        ' pixels below it.
        If ridimensiona = 1 Then
            PictureBox1.Width = Me.Width - 425
            PictureBox1.Height = Me.Height - 300
            Lbl_Curve.Left = PictureBox1.Left + 5
            Lbl_Curve.Top = PictureBox1.Top + PictureBox1.Height - 22

            BT_SxM.Top = PictureBox1.Top + PictureBox1.Height + 5
            BT_SxP.Top = PictureBox1.Top + PictureBox1.Height + 5
            Label39.Top = PictureBox1.Top + PictureBox1.Height + 30
            BT_DxM.Top = PictureBox1.Top + PictureBox1.Height + 5
            BT_DxP.Top = PictureBox1.Top + PictureBox1.Height + 5
            Label40.Top = PictureBox1.Top + PictureBox1.Height + 30
            GB_vedi_tutte_COMB.Top = PictureBox1.Top + PictureBox1.Height + 5

            Panel2.Width = Me.Width - 425
            Panel3.Left = 10
            ' Panel3 sits 100 pixels above the form's bottom edge and spans the form's width minus
            ' 40.
            Panel3.Top = Me.Height - 100
            Panel3.Width = Me.Width - 40
            DisegnaOK = 1
            ' Ottimizza receives the new picture size before the repaint.
            Ottimizza(PictureBox1.Width, PictureBox1.Height)
            PictureBox1.Refresh()
        End If
    End Sub

    Private Sub MenuVediProfilo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVediProfilo.Click

        ' Only turning the profile on is validated; turning it off always succeeds.
        If Vedi_Profilo_Spinta = 0 Then

            ' Prima di concedere la visualizzazione del profilo di spinta si controlla che l'altezza del muro sia maggiore di quella del terreno
            ' interessato dalla spinta sul muro (anche se definito a monte e a valle del muro; infatti nel caso in cui sia definito terreno a 
            ' valle del muro quest'ultimo corrisponderà al primo strato definito. L'altezza totale del terreno corrisponderà alla somma delle altezze
            ' degli strati definiti.

            ' Calcola l'altezza totale del terreno ossia la somma delle altezze definite per ogni strato

            Dim ALT_TERRENO As Single
            ALT_TERRENO = 0.0
            Dim i As Integer
            For i = 1 To Numstrati
                ALT_TERRENO = ALT_TERRENO + H_Strato(i)
            Next i


            ' Calcola l'altezza totale del muro
            Dim Alt_Muro As Single
            Alt_Muro = 0
            For i = 1 To Numnp(1)
                If Y(1, i) > Alt_Muro Then
                    Alt_Muro = Y(1, i)
                End If
            Next i


            ' Controlla che altezza muro sia maggiore di altezza terreno

            If (ALT_TERRENO - Alt_Muro) > Tolleranza Then
                MsgBox("ATTENZIONE!" + vbCrLf + "L'altezza totale del terreno contro il muro" + vbCrLf + _
                        "é superiore all'altezza del Muro!" + vbCrLf + vbCrLf + "Impossibile Visualizzare il Profilo di Spinta!")
                Exit Sub
            End If


            ' When soil and wall heights match within Tolleranza, the top layer is shortened by
            ' Tolleranza/100 (0.0001 for a tolerance of 0.01). This changes H_Strato itself, and
            ' the reduction repeats each time the view is enabled.
            If Math.Abs(ALT_TERRENO - Alt_Muro) <= Tolleranza Then
                H_Strato(Numstrati) = H_Strato(Numstrati) - Tolleranza / 100
            End If


            MenuVediProfilo.Checked = True
            Vedi_Profilo_Spinta = 1
        Else
            MenuVediProfilo.Checked = False
            Vedi_Profilo_Spinta = 0
        End If
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub

    Private Sub MenuVediMuro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVediMuro.Click
        If Vedi_Aree_Muro = 0 Then
            MenuVediMuro.Checked = True
            Vedi_Aree_Muro = 1
        Else
            MenuVediMuro.Checked = False
            Vedi_Aree_Muro = 0
        End If
        DisegnaOK = 1
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Shows Frm7 without touching the calculation flags.
    ''' </summary>
    Private Sub Panel3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.DoubleClick
        Frm7.Visible = True
    End Sub

    ''' <summary>
    ''' Clearing both flags before showing Frm7 makes the next Solve ask every confirmation again
    ''' and marks the slope-stability results as not computed.
    ''' </summary>
    Private Sub Label6_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.DoubleClick
        Calcolato = 0
        Calcolato_Gstab = False
        Frm7.Visible = True
    End Sub

    Private Sub Label7_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.DoubleClick
        Calcolato = 0
        Calcolato_Gstab = False
        Frm7.Visible = True
    End Sub

    ''' <summary>
    ''' Also wired to Label_NTC, which has its own handler too, so double-clicking that label both
    ''' clears the flags and shows Frm7.
    ''' </summary>
    Private Sub Label8_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label8.DoubleClick, Label_NTC.DoubleClick
        Calcolato = 0
        Calcolato_Gstab = False
        Frm7.Visible = True
    End Sub

    Private Sub Label_NTC_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label_NTC.DoubleClick
        Frm7.Visible = True

    End Sub

    Private Sub Label_Rev_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label_Rev.DoubleClick
        Frm7.Visible = True
    End Sub

    ''' <summary>
    ''' Copies the four titles and the units, thrust type, norm and approach settings into the
    ''' status-bar controls. Units values outside 1 to 3 and Spinte_ko values other than 0 or 1
    ''' leave the previous label text unchanged.
    ''' </summary>
    Public Sub Scrive_Barra_Stato()
        TB_Titolo1.Text = Titolo1
        TB_Titolo2.Text = Titolo2
        TB_Titolo3.Text = Titolo3
        TB_Titolo4.Text = Titolo4

        Select Case Units
            Case 1
                Label6.Text = "[t] - [m]"
            Case 2
                Label6.Text = "[kg] - [m]"
            Case 3
                Label6.Text = "[kN] - [m]"
        End Select

        ' Ko is shown in red so that at-rest thrusts stand out from the default black Ka.
        If (Spinte_ko = 0) Then
            Label7.Text = "Ka"
            Label7.ForeColor = Color.Black
        End If
        If (Spinte_ko = 1) Then
            Label7.Text = "Ko"
            Label7.ForeColor = Color.Red
        End If
        Label_NTC.Text = Normativa

        ' Approach 1 is the default text; only Approccio_Calcolo = 2 replaces it.
        Label8.Text = "Approccio1: (A1+M1+R1)+(A2+M2+R2)"

        If Approccio_Calcolo = 2 Then
            Label8.Text = "Approccio2: (A1+M1+R3)"
        End If
    End Sub

End Class
