' Runs the global-stability ("GStab") mode of the main form: switching it on and off from a
' toolbar button or a menu item, loading the mesh and base-point values from text boxes into
' shared form fields, and handling small hover labels and view-menu toggles. Turning the mode on
' saves the nine result check boxes into Chk_Visualizzazione and then clears them. Turning it off
' restores them from there, so the two steps are meant to alternate. Input boxes parse with Val,
' cap the center counts at NMax_Centri_X and NMax_Centri_Y, and are rewritten with a dot as the
' decimal separator. Every text change clears Primo_Calcolo_Gstab and Calcolato_Gstab and calls
' Ottimizza again.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Form1
	Inherits System.Windows.Forms.Form
	
	
	Private Sub Help_00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help_00.Click
		Dim sFileName As String
		sFileName = "Manuale_Uso.pdf"
		Call Mostra_File_Help(sFileName)
	End Sub
	
	Private Sub ChB_MNT_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_MNT.MouseEnter
		Label_Chk_Info.Text = "MNT"
		' Places the label in form coordinates: the screen mouse position minus the form's outer
		' origin, moved left 3 pixels per character so the text sits roughly centered. "MNT" has 3
		' characters, so it moves 9 pixels left, and it sits 80 pixels above the pointer.
		Label_Chk_Info.Left = MousePosition.X - Me.Left - VB.Len(Label_Chk_Info.Text) * 3
		Label_Chk_Info.Top = MousePosition.Y - Me.Top - 80
		Label_Chk_Info.Visible = True
		
	End Sub
	Private Sub ChB_MNT_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_MNT.MouseLeave
		Label_Chk_Info.Visible = False
	End Sub
	
	Private Sub ToolBar3_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar3.ButtonClick
		
		' Pushed is read after the click has toggled it, so a released button here means the mode
		' is being switched off.
		If Not ToolBar3.Buttons(0).Pushed Then
			'Disattivazione "Modalita GStab " ..... salvataggio dati
			
			If Input_Gstab Then
				
				' Val reads the leading number with a dot as the decimal separator, whatever the
				' locale: "12abc" gives 12 and an empty box gives 0. Only the upper bound is
				' checked, so zero or negative counts pass through.
				Nro_Centri_X = Val(TB_Maglia_Nx.Text)
				If Nro_Centri_X > NMax_Centri_X Then
					Nro_Centri_X = NMax_Centri_X
					VB.MsgBox("Massimo numero centri in X consentito = " & CStr(NMax_Centri_X))
				End If
				
				Nro_Centri_Y = Val(TB_Maglia_Ny.Text)
				If Nro_Centri_Y > NMax_Centri_Y Then
					Nro_Centri_Y = NMax_Centri_Y
					VB.MsgBox("Massimo numero centri in Y consentito = " & CStr(NMax_Centri_Y))
				End If
				
				' Step, origin, base points and slice width get no range check.
				Passo = Val(TB_maglia_Passo.Text)
				
				Origine_Maglia.X = Val(TB_Mx.Text)
				Origine_Maglia.Y = Val(TB_My.Text)
				Punto_Base_1.X = Val(TB_PB1_x.Text)
				Punto_Base_1.Y = Val(TB_PB1_y.Text)
				Punto_Base_2.X = Val(TB_PB2_x.Text)
				Punto_Base_2.Y = Val(TB_PB2_y.Text)
				
				Larghezza_Conci = Val(TB_LConci.Text)
			End If
			LabelGStab.Visible = False
			Modalita_Gstab = False
			Panel_GStab.Visible = False
			Leggi_Origine_Maglia = False
			Leggi_Punto_Base_1 = False
			Leggi_Punto_Base_2 = False
			PictureBox1.Cursor = Cursors.Default
			Input_Gstab = False
			ToolBar2Gstab.Pushed = False
			Menu_GStab.Checked = False
			GroupBox2.Visible = False
			Modalita_Gstab = False
			
			' Called directly, not by Windows, so the form can refresh its state for the new mode.
			Form1_Activated(sender, e)
			
			' Ridisegnare
			Chk_Sp.Checked = Chk_Visualizzazione.GetValue(1)
			' Together with the line above, restores the nine check boxes from slots 1 to 9, where
			' they were saved when the mode was entered.
			Chk_Sw.Checked = Chk_Visualizzazione.GetValue(2)
			Chk_Pr.Checked = Chk_Visualizzazione.GetValue(3)
			Chk_Pw.Checked = Chk_Visualizzazione.GetValue(4)
			Chk_R.Checked = Chk_Visualizzazione.GetValue(5)
			Chk_St.Checked = Chk_Visualizzazione.GetValue(6)
			Chk_Mom.Checked = Chk_Visualizzazione.GetValue(7)
			Chk_Norm.Checked = Chk_Visualizzazione.GetValue(8)
			Chk_Tgl.Checked = Chk_Visualizzazione.GetValue(9)
			' Fills the ordinary result fields, then computes limits before Ottimizza fits the
			' drawing to the picture box's current size.
			Riempie_Campi_Verifiche()
			Riempie_Dettaglio_Verifiche()
			Call Calcola_Limiti()
			Call Ottimizza(PictureBox1.Width, PictureBox1.Height)
		Else
			'Attivazione "Modalita GStab...."
			LabelGStab.Visible = True
			' Entering through this button reads no input boxes; the values already stored stay in
			' use.
			Modalita_Gstab = True
			GroupBox2.Visible = True
			Form1_Activated(sender, e)
			
			' Ridisegnare
			
			Chk_Visualizzazione.SetValue(Chk_Sp.Checked, 1) 'Sp
			Chk_Visualizzazione.SetValue(Chk_Sw.Checked, 2) 'Sw
			Chk_Visualizzazione.SetValue(Chk_Pr.Checked, 3) 'Pr
			Chk_Visualizzazione.SetValue(Chk_Pw.Checked, 4) 'Pw
			Chk_Visualizzazione.SetValue(Chk_R.Checked, 5) 'R
			Chk_Visualizzazione.SetValue(Chk_St.Checked, 6) 'st
			Chk_Visualizzazione.SetValue(Chk_Mom.Checked, 7) 'Mom
			Chk_Visualizzazione.SetValue(Chk_Norm.Checked, 8) 'Sn
			Chk_Visualizzazione.SetValue(Chk_Tgl.Checked, 9) 'T
			
			' Once the states are saved, the boxes are cleared; the restore on exit is the only
			' path back to the user's selection.
			Chk_Sp.Checked = False
			Chk_Sw.Checked = False
			Chk_Pr.Checked = False
			Chk_Pw.Checked = False
			Chk_R.Checked = False
			Chk_St.Checked = False
			Chk_Mom.Checked = False
			Chk_Norm.Checked = False
			Chk_Tgl.Checked = False
			
			Riempie_Campi_Verifiche_GStab()
			Riempie_Dettaglio_Verifiche_Gstab()
			Call Calcola_Limiti()
			Call Ottimizza(PictureBox1.Width, PictureBox1.Height)
		End If
	End Sub
	
	Private Sub ToolBar3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBar3.MouseEnter
		' The tooltip is set on each mouse entry so it always describes what the next click will
		' do.
		If Not ToolBar3.Buttons(0).Pushed Then
			ToolBar3.Buttons(0).ToolTipText = "Attiva verifiche Stabilità Globale"
		Else
			ToolBar3.Buttons(0).ToolTipText = "Disattiva verifiche Stabilità Globale"
		End If
	End Sub
	
	Private Sub Menu_GStab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_GStab.Click
		Dim CC As String
		
		' The menu item keys off the panel's toolbar button, not Modalita_Gstab. Closing commits
		' the box values and then tears down like the toolbar path. It also releases ToolBar3's
		' button so both controls agree.
		If ToolBar2Gstab.Pushed Then
			Nro_Centri_X = Val(TB_Maglia_Nx.Text)
			If Nro_Centri_X > NMax_Centri_X Then
				Nro_Centri_X = NMax_Centri_X
				VB.MsgBox("Massimo numero centri in X consentito = " & CStr(NMax_Centri_X))
			End If
			
			Nro_Centri_Y = Val(TB_Maglia_Ny.Text)
			If Nro_Centri_Y > NMax_Centri_Y Then
				Nro_Centri_Y = NMax_Centri_Y
				VB.MsgBox("Massimo numero centri in Y consentito = " & CStr(NMax_Centri_Y))
			End If
			
			Passo = Val(TB_maglia_Passo.Text)
			
			Origine_Maglia.X = Val(TB_Mx.Text)
			Origine_Maglia.Y = Val(TB_My.Text)
			Punto_Base_1.X = Val(TB_PB1_x.Text)
			Punto_Base_1.Y = Val(TB_PB1_y.Text)
			Punto_Base_2.X = Val(TB_PB2_x.Text)
			Punto_Base_2.Y = Val(TB_PB2_y.Text)
			
			Larghezza_Conci = Val(TB_LConci.Text)
			
			Panel_GStab.Visible = False
			Leggi_Origine_Maglia = False
			Leggi_Punto_Base_1 = False
			Leggi_Punto_Base_2 = False
			PictureBox1.Cursor = Cursors.Default
			Input_Gstab = False
			ToolBar2Gstab.Pushed = False
			Menu_GStab.Checked = False
			Modalita_Gstab = False
			
			' Without this, ToolBar3 would still show the mode as on after the menu has turned it
			' off.
			ToolBar3.Buttons(0).Pushed = False
			LabelGStab.Visible = False
			Form1_Activated(sender, e)
			
			' Ridisegnare
			Chk_Sp.Checked = Chk_Visualizzazione.GetValue(1)
			Chk_Sw.Checked = Chk_Visualizzazione.GetValue(2)
			Chk_Pr.Checked = Chk_Visualizzazione.GetValue(3)
			Chk_Pw.Checked = Chk_Visualizzazione.GetValue(4)
			Chk_R.Checked = Chk_Visualizzazione.GetValue(5)
			Chk_St.Checked = Chk_Visualizzazione.GetValue(6)
			Chk_Mom.Checked = Chk_Visualizzazione.GetValue(7)
			Chk_Norm.Checked = Chk_Visualizzazione.GetValue(8)
			Chk_Tgl.Checked = Chk_Visualizzazione.GetValue(9)
			Riempie_Campi_Verifiche()
			Riempie_Dettaglio_Verifiche()
			Call Calcola_Limiti()
			Call Ottimizza(PictureBox1.Width, PictureBox1.Height)
		Else
			' Opening fills every box from the stored fields. Each assignment raises that box's
			' TextChanged, which clears the calculated flags and calls Ottimizza again.
			Panel_GStab.Visible = True
			' The "##" pattern has no mandatory digit, so a count of 0 shows as an empty box.
			TB_Maglia_Nx.Text = Format(Nro_Centri_X, "##")
			TB_Maglia_Ny.Text = Format(Nro_Centri_Y, "##")
			
			TB_maglia_Passo.Text = Format(Passo, "####0.00")
			' Format uses the culture's decimal separator, so the character three from the end is
			' overwritten with a dot for Val. For example, 2.5 under a comma locale gives "2,50",
			' length 4, position 2 becomes ".", giving "2.50". This only works because the pattern
			' always yields exactly two decimals.
			Mid(TB_maglia_Passo.Text, Len(TB_maglia_Passo.Text) - 2, 1) = "."
			
			' Building the text in CC first means the box receives one finished value and fires
			' TextChanged once.
			CC = Format(Origine_Maglia.X, "###0.00")
			Mid(CC, Len(CC) - 2, 1) = "."
			TB_Mx.Text = CC
			
			CC = Format(Origine_Maglia.Y, "###0.00")
			Mid(CC, Len(CC) - 2, 1) = "."
			TB_My.Text = CC
			
			CC = Format(Punto_Base_1.X, "###0.00")
			Mid(CC, Len(CC) - 2, 1) = "."
			TB_PB1_x.Text = CC
			
			CC = Format(Punto_Base_1.Y, "###0.00")
			Mid(CC, Len(CC) - 2, 1) = "."
			TB_PB1_y.Text = CC
			
			CC = Format(Punto_Base_2.X, "###0.00")
			Mid(CC, Len(CC) - 2, 1) = "."
			TB_PB2_x.Text = CC
			
			CC = Format(Punto_Base_2.Y, "###0.00")
			Mid(CC, Len(CC) - 2, 1) = "."
			TB_PB2_y.Text = CC
			
			TB_LConci.Text = Format(Larghezza_Conci, "####0.00")
			Mid(TB_LConci.Text, Len(TB_LConci.Text) - 2, 1) = "."
			
			' Focus starts on the first field of the Enter-key cycle.
			TB_Maglia_Nx.Select()
			Input_Gstab = True
			ToolBar2Gstab.Pushed = True
			ToolBar3.Buttons(0).Pushed = True
			LabelGStab.Visible = True
			Menu_GStab.Checked = True
			Form1_Activated(sender, e)
			
			' The states are saved only if the mode was off. If the toolbar already entered it,
			' the boxes are already cleared, and saving again would overwrite the saved selection
			' with all false.
			If Modalita_Gstab <> True Then
				' Ridisegnare
				
				Chk_Visualizzazione.SetValue(Chk_Sp.Checked, 1) 'Sp
				Chk_Visualizzazione.SetValue(Chk_Sw.Checked, 2) 'Sw
				Chk_Visualizzazione.SetValue(Chk_Pr.Checked, 3) 'Pr
				Chk_Visualizzazione.SetValue(Chk_Pw.Checked, 4) 'Pw
				Chk_Visualizzazione.SetValue(Chk_R.Checked, 5) 'R
				Chk_Visualizzazione.SetValue(Chk_St.Checked, 6) 'st
				Chk_Visualizzazione.SetValue(Chk_Mom.Checked, 7) 'Mom
				Chk_Visualizzazione.SetValue(Chk_Norm.Checked, 8) 'Sn
				Chk_Visualizzazione.SetValue(Chk_Tgl.Checked, 9) 'T
				
				Chk_Sp.Checked = False
				Chk_Sw.Checked = False
				Chk_Pr.Checked = False
				Chk_Pw.Checked = False
				Chk_R.Checked = False
				Chk_St.Checked = False
				Chk_Mom.Checked = False
				Chk_Norm.Checked = False
				Chk_Tgl.Checked = False
			End If
			
			' Set only after the test above, so that test sees the state from before this click.
			Modalita_Gstab = True
			Riempie_Campi_Verifiche_GStab()
			Riempie_Dettaglio_Verifiche_Gstab()
			Call Calcola_Limiti()
			Call Ottimizza(PictureBox1.Width, PictureBox1.Height)
		End If
	End Sub
	
	'GStabTextBox
	Private Sub TB_Maglia_Nx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Maglia_Nx.KeyPress
		' Acts only on Enter, marking the key as handled so the box does nothing else with it.
		' Enter moves focus through Nx, Ny, step, Mx, My, PB1 x, PB1 y, PB2 x, PB2 y, slice width,
		' and then back to Nx.
		If e.KeyChar = Chr(13) Then
			e.Handled = True
			Nro_Centri_X = Val(TB_Maglia_Nx.Text)
			If Nro_Centri_X > NMax_Centri_X Then
				Nro_Centri_X = NMax_Centri_X
				VB.MsgBox("Massimo numero consentito = " & CStr(NMax_Centri_X))
			End If
			' Rewriting the text with the capped count raises TextChanged, which reads the same
			' value again.
			TB_Maglia_Nx.Text = Format(Nro_Centri_X, "##")
			TB_Maglia_Ny.Select()
		End If
	End Sub
	
	Private Sub TB_Maglia_Ny_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Maglia_Ny.KeyPress
		If e.KeyChar = Chr(13) Then
			e.Handled = True
			Nro_Centri_Y = Val(TB_Maglia_Ny.Text)
			If Nro_Centri_Y > NMax_Centri_Y Then
				Nro_Centri_Y = NMax_Centri_Y
				VB.MsgBox("Massimo numero consentito = " & CStr(NMax_Centri_Y))
			End If
			TB_Maglia_Ny.Text = Format(Nro_Centri_Y, "##")
			TB_maglia_Passo.Select()
		End If
	End Sub
	
	Private Sub TB_maglia_Passo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_maglia_Passo.KeyPress
		If e.KeyChar = Chr(13) Then
			e.Handled = True
			Passo = Val(TB_maglia_Passo.Text)
			' Same dot replacement as elsewhere, so the box always shows a value Val can read
			' back.
			TB_maglia_Passo.Text = Format(Passo, "####0.00")
			Mid(TB_maglia_Passo.Text, Len(TB_maglia_Passo.Text) - 2, 1) = "."
			TB_Mx.Select()
		End If
	End Sub
	
	Private Sub TB_Mx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Mx.KeyPress
		Dim CC As String
		If e.KeyChar = Chr(13) Then
			e.Handled = True
			Origine_Maglia.X = Val(TB_Mx.Text)
			' Origin X is stored before formatting, so the field keeps full precision while the
			' box shows two decimals.
			CC = Format(Origine_Maglia.X, "###0.00")
			Mid(CC, Len(CC) - 2, 1) = "."
			TB_Mx.Text = CC
			TB_My.Select()
		End If
	End Sub
	
	Private Sub TB_My_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_My.KeyPress
		Dim CC As String
		If e.KeyChar = Chr(13) Then
			e.Handled = True
			Origine_Maglia.Y = Val(TB_My.Text)
			CC = Format(Origine_Maglia.Y, "###0.00")
			Mid(CC, Len(CC) - 2, 1) = "."
			TB_My.Text = CC
			TB_PB1_x.Select()
		End If
	End Sub
	
	Private Sub TB_PB1_x_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_PB1_x.KeyPress
		Dim CC As String
		If e.KeyChar = Chr(13) Then
			e.Handled = True
			Punto_Base_1.X = Val(TB_PB1_x.Text)
			CC = Format(Punto_Base_1.X, "###0.00")
			Mid(CC, Len(CC) - 2, 1) = "."
			TB_PB1_x.Text = CC
			TB_PB1_y.Select()
		End If
	End Sub
	
	Private Sub TB_PB1_y_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_PB1_y.KeyPress
		Dim CC As String
		If e.KeyChar = Chr(13) Then
			e.Handled = True
			Punto_Base_1.Y = Val(TB_PB1_y.Text)
			CC = Format(Punto_Base_1.Y, "###0.00")
			Mid(CC, Len(CC) - 2, 1) = "."
			TB_PB1_y.Text = CC
			TB_PB2_x.Select()
		End If
	End Sub
	Private Sub TB_PB2_x_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_PB2_x.KeyPress
		Dim CC As String
		If e.KeyChar = Chr(13) Then
			e.Handled = True
			Punto_Base_2.X = Val(TB_PB2_x.Text)
			CC = Format(Punto_Base_2.X, "###0.00")
			Mid(CC, Len(CC) - 2, 1) = "."
			TB_PB2_x.Text = CC
			TB_PB2_y.Select()
		End If
	End Sub
	
	Private Sub TB_PB2_y_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_PB2_y.KeyPress
		Dim CC As String
		If e.KeyChar = Chr(13) Then
			e.Handled = True
			Punto_Base_2.Y = Val(TB_PB2_y.Text)
			CC = Format(Punto_Base_2.Y, "###0.00")
			Mid(CC, Len(CC) - 2, 1) = "."
			TB_PB2_y.Text = CC
			TB_LConci.Select()
		End If
	End Sub
	
	Private Sub TB_LConci_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_LConci.KeyPress
		If e.KeyChar = Chr(13) Then
			e.Handled = True
			Larghezza_Conci = Val(TB_LConci.Text)
			TB_LConci.Text = Format(Larghezza_Conci, "####0.00")
			Mid(TB_LConci.Text, Len(TB_LConci.Text) - 2, 1) = "."
			TB_Maglia_Nx.Select()
		End If
	End Sub
	
	Private Sub BTN_Origine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Origine.Click
		' Unlike the other paths, this does not cap an oversized count: it warns and exits without
		' arming the pick.
		Nro_Centri_X = Val(TB_Maglia_Nx.Text)
		TB_Maglia_Nx.Text = Format(Nro_Centri_X, "##")
		If Nro_Centri_X > NMax_Centri_X Then
			VB.MsgBox("Massimo numero centri in X consentito = " & CStr(NMax_Centri_X))
			Exit Sub
		End If
		
		Nro_Centri_Y = Val(TB_Maglia_Ny.Text)
		TB_Maglia_Ny.Text = Format(Nro_Centri_Y, "##")
		If Nro_Centri_Y > NMax_Centri_Y Then
			VB.MsgBox("Massimo numero centri in Y consentito = " & CStr(NMax_Centri_Y))
			Exit Sub
		End If
		
		' The cross cursor marks that the next pick on the picture box is expected. Exactly one of
		' the three Leggi_ flags is left true.
		PictureBox1.Cursor = Cursors.Cross
		
		' lettura origine maglia
		Leggi_Origine_Maglia = True
		Leggi_Punto_Base_1 = False
		Leggi_Punto_Base_2 = False
		
		' Starts the valid-curve count at zero and shows it before the origin is picked.
		Nro_Tot_Centri = 0
		Lbl_Curve.Text = "N.ro Curve Valide = " & CStr(Nro_Tot_Centri)
		Lbl_Curve.Visible = True
	End Sub
	
	Private Sub BTN_P1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_P1.Click
		' Arms only the first base point, clearing the other two pick flags.
		PictureBox1.Cursor = Cursors.Cross
		Leggi_Origine_Maglia = False
		Leggi_Punto_Base_1 = True
		Leggi_Punto_Base_2 = False
		Lbl_Curve.Text = "Indicare la posizione del 1° punto Base"
		Lbl_Curve.Visible = True
	End Sub
	
	Private Sub BTN_P2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_P2.Click
		' Arms only the second base point, clearing the other two pick flags.
		PictureBox1.Cursor = Cursors.Cross
		Leggi_Origine_Maglia = False
		Leggi_Punto_Base_1 = False
		Leggi_Punto_Base_2 = True
		Lbl_Curve.Text = "Indicare la posizione del 2° punto Base"
		Lbl_Curve.Visible = True
	End Sub
	
	Private Sub TB_Maglia_Nx_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Maglia_Nx.TextChanged
		' Runs on every keystroke. When the count is too high, rewriting the text runs this
		' handler once more with a value within the limit, which stops the nesting.
		Nro_Centri_X = Val(TB_Maglia_Nx.Text)
		If Nro_Centri_X > NMax_Centri_X Then
			Nro_Centri_X = NMax_Centri_X
			TB_Maglia_Nx.Text = Format(Nro_Centri_X, "##")
		End If
		' Any change to the mesh invalidates the earlier GStab results before redrawing.
		Primo_Calcolo_Gstab = False
		Calcolato_Gstab = False
		Call Ottimizza(PictureBox1.Width, PictureBox1.Height)
		Form1_Activated(sender, e)
	End Sub
	
	Private Sub TB_Maglia_Ny_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Maglia_Ny.TextChanged
		Nro_Centri_Y = Val(TB_Maglia_Ny.Text)
		If Nro_Centri_Y > NMax_Centri_Y Then
			Nro_Centri_Y = NMax_Centri_Y
			TB_Maglia_Ny.Text = Format(Nro_Centri_Y, "##")
		End If
		Primo_Calcolo_Gstab = False
		Calcolato_Gstab = False
		Call Ottimizza(PictureBox1.Width, PictureBox1.Height)
		Form1_Activated(sender, e)
	End Sub
	
	Private Sub TB_maglia_Passo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_maglia_Passo.TextChanged
		' A partly typed value such as "-" or "." reads as 0 and is used at once.
		Passo = Val(TB_maglia_Passo.Text)
		Primo_Calcolo_Gstab = False
		Calcolato_Gstab = False
		Call Ottimizza(PictureBox1.Width, PictureBox1.Height)
		Form1_Activated(sender, e)
	End Sub
	
	Private Sub TB_LConci_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_LConci.TextChanged
		' Like the step box, the slice width is taken as typed, with no bounds.
		Larghezza_Conci = Val(TB_LConci.Text)
		Primo_Calcolo_Gstab = False
		Calcolato_Gstab = False
		Call Ottimizza(PictureBox1.Width, PictureBox1.Height)
		Form1_Activated(sender, e)
	End Sub
	
	Private Sub ChB_Mg_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Mg.MouseEnter
		Label_Chk_Info.Text = "Maglia Centri"
		' "Maglia Centri" has 13 characters, so the label moves 39 pixels left of the pointer.
		Label_Chk_Info.Left = MousePosition.X - Me.Left - VB.Len(Label_Chk_Info.Text) * 3
		Label_Chk_Info.Top = MousePosition.Y - Me.Top - 80
		Label_Chk_Info.Visible = True
	End Sub
	
	Private Sub ChB_Mg_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Mg.MouseLeave
		Label_Chk_Info.Visible = False
	End Sub
	
	Private Sub ChB_Con_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Con.MouseEnter
		Label_Chk_Info.Text = "Geom Conci"
		Label_Chk_Info.Left = MousePosition.X - Me.Left - VB.Len(Label_Chk_Info.Text) * 3
		Label_Chk_Info.Top = MousePosition.Y - Me.Top - 80
		Label_Chk_Info.Visible = True
	End Sub
	Private Sub ChB_Con_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Con.MouseLeave
		Label_Chk_Info.Visible = False
	End Sub
	
	Private Sub ChB_Fs_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Fs.MouseEnter
		Label_Chk_Info.Text = "Calcolo Fs"
		Label_Chk_Info.Left = MousePosition.X - Me.Left - VB.Len(Label_Chk_Info.Text) * 3
		Label_Chk_Info.Top = MousePosition.Y - Me.Top - 80
		Label_Chk_Info.Visible = True
	End Sub
	
	Private Sub ChB_Fs_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChB_Fs.MouseLeave
		Label_Chk_Info.Visible = False
	End Sub
	
	Private Sub MenuVediCurve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuVediCurve.Click
		If Not MenuVediCurve.Checked Then
			MenuVediCurve.Checked = True
		Else
			MenuVediCurve.Checked = False
		End If
		' DisegnaOK is set to 1 before Refresh, which repaints the picture box at once.
		DisegnaOK = 1
		PictureBox1.Refresh()
	End Sub
	
	Private Sub MenuVediConci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuVediConci.Click
		' Turning slices on also turns on slice numbers; turning slices off leaves the numbers
		' item as it was.
		If Not MenuVediConci.Checked Then
			MenuVediConci.Checked = True
			MenuVediNriConci.Checked = True
		Else
			MenuVediConci.Checked = False
		End If
		DisegnaOK = 1
		PictureBox1.Refresh()
	End Sub
	
	Private Sub MenuVediNriConci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuVediNriConci.Click
		If Not MenuVediNriConci.Checked Then
			MenuVediNriConci.Checked = True
		Else
			MenuVediNriConci.Checked = False
		End If
		DisegnaOK = 1
		PictureBox1.Refresh()
	End Sub
End Class
