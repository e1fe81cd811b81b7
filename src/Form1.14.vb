' Fills the main form's stability-check result fields for three methods, labelled Fell, Bish and
' Janb, over combinations 1 to 7, and wires several menus and labels to their windows.
' Riempie_Campi_Verifiche_GStab first resets and hides fields, then calls the three per-method
' fillers only when Calcolato_Gstab is true. Each filler reads entries 1 to 7 of its FsMin array
' and marks in red any value below Fs_Gstab. Riempie_Dettaglio_Verifiche_Gstab shows the values
' for the combination chosen with the Comb radio buttons. Both paths show "Demo" instead of
' numbers when Versione_DEMO is 1, and both force a dot as decimal separator after Format.
Option Strict Off
Option Explicit On
Partial Public Class Form1
	Inherits System.Windows.Forms.Form

		''' <summary>
		''' Clears the summary grid before anything else. The Cap_m and TIR rows are hidden here and
		''' nothing in this method makes them visible again. All seven rows of the three method
		''' columns are emptied, so a state without a calculation shows blank cells and no figures
		''' from a previous run.
		''' </summary>
		Public Sub Riempie_Campi_Verifiche_GStab()
            Label18.Text = "Fell"
            Label19.Text = "Bish"
            Label_Cap1.Text = "Janb"
            Label_Cap2.Visible = False
            Cap_m1.Text = ""
            Cap_m1.Visible = False
            Cap_m2.Text = ""
            Cap_m2.Visible = False
            Cap_m3.Text = ""
            Cap_m3.Visible = False
            Cap_m4.Text = ""
            Cap_m4.Visible = False
            Cap_m5.Text = ""
            Cap_m5.Visible = False
            Cap_m6.Text = ""
            Cap_m6.Visible = False
            Cap_m7.Text = ""
            Cap_m7.Visible = False
            Cap_m8.Text = ""
            Cap_m8.Visible = False
            Cap_m9.Text = ""
            Cap_m9.Visible = False

            ' Label_TIR0 and TIR1 to TIR9 are hidden unconditionally, so the grid shows only the
            ' three method columns.
            Label_TIR0.Visible = False
            TIR1.Visible = False
            TIR2.Visible = False
            TIR3.Visible = False
            TIR4.Visible = False
            TIR5.Visible = False
            TIR6.Visible = False
            TIR7.Visible = False
            TIR8.Visible = False
            TIR9.Visible = False

            SCIV_1.Text = ""
            RIB_1.Text = ""
            CAP_1.Text = ""
            SCIV_2.Text = ""
            RIB_2.Text = ""
            CAP_2.Text = ""
            SCIV_3.Text = ""
            RIB_3.Text = ""
            CAP_3.Text = ""
            SCIV_4.Text = ""
            RIB_4.Text = ""
            CAP_4.Text = ""
            SCIV_5.Text = ""
            RIB_5.Text = ""
            CAP_5.Text = ""
            SCIV_6.Text = ""
            RIB_6.Text = ""
            CAP_6.Text = ""
            SCIV_7.Text = ""
            RIB_7.Text = ""
            CAP_7.Text = ""

            Label25.Text = "Fell"
            Label26.Text = "Bish"
            Label_Cap4.Text = "Janb"
            Label_Cap5.Visible = False
            ' The Cap_m and Tir detail fields get "-" and are hidden, matching the hidden rows of
            ' the summary grid above.
            Ed_Cap_m.Text = "-"
            Ed_Cap_m.Visible = False
            Rd_Cap_m.Text = "-"
            Rd_Cap_m.Visible = False
            FS_Cap_m.Text = "-"
            FS_Cap_m.Visible = False

            Label_TIR.Visible = False
            Ed_Tir.Text = "-"
            Ed_Tir.Visible = False
            Rd_Tir.Text = "-"
            Rd_Tir.Visible = False
            FS_Tir.Text = "-"
            FS_Tir.Visible = False

            ' The guard sits after the reset on purpose: without a calculation the grid stays
            ' cleared, and the fillers never read FsMin arrays that may not hold results.
            If Calcolato_Gstab = False Then Exit Sub

            ' The three fillers are independent and each writes only its own column, so their
            ' order does not change the result.
            Riempie_Campi_Fellenius()

            Riempie_Campi_Bishop()

            Riempie_Campi_Janbu()

        End Sub

        ''' <summary>
        ''' Fills the Fell column, one row per combination 1 to 7. In demo mode only the text
        ''' changes, so ForeColor keeps whatever a previous call set.
        ''' </summary>
        Public Sub Riempie_Campi_Fellenius()

            If Versione_DEMO = 1 Then

                SCIV_1.Text = "Demo"
                SCIV_2.Text = "Demo"
                SCIV_3.Text = "Demo"
                SCIV_4.Text = "Demo"
                SCIV_5.Text = "Demo"
                SCIV_6.Text = "Demo"
                SCIV_7.Text = "Demo"

            Else

                ' Format follows the current culture, so the decimal separator may be a comma. Mid
                ' then overwrites the character four places from the end with a dot. Example:
                ' 1.2345 gives "1,235" in a comma locale, Len is 5, position 2 is the comma, and
                ' the text becomes "1.235".
                SCIV_1.Text = Format(FsMin_Fellenius(1), "###0.000")
                Mid(SCIV_1.Text, Len(SCIV_1.Text) - 3, 1) = "."
                ' Black is set first so a row that was red on an earlier call turns black again
                ' once its value reaches the threshold.
                SCIV_1.ForeColor = System.Drawing.Color.Black
                ' The test is strictly less-than, so a value equal to Fs_Gstab stays black, and
                ' only values below it are flagged red.
                If FsMin_Fellenius(1) < Fs_Gstab Then SCIV_1.ForeColor = System.Drawing.Color.Red



                SCIV_2.Text = Format(FsMin_Fellenius(2), "###0.000")
                Mid(SCIV_2.Text, Len(SCIV_2.Text) - 3, 1) = "."
                SCIV_2.ForeColor = System.Drawing.Color.Black
                If FsMin_Fellenius(2) < Fs_Gstab Then SCIV_2.ForeColor = System.Drawing.Color.Red


                SCIV_3.Text = Format(FsMin_Fellenius(3), "###0.000")
                Mid(SCIV_3.Text, Len(SCIV_3.Text) - 3, 1) = "."
                SCIV_3.ForeColor = System.Drawing.Color.Black
                If FsMin_Fellenius(3) < Fs_Gstab Then SCIV_3.ForeColor = System.Drawing.Color.Red


                SCIV_4.Text = Format(FsMin_Fellenius(4), "###0.000")
                Mid(SCIV_4.Text, Len(SCIV_4.Text) - 3, 1) = "."
                SCIV_4.ForeColor = System.Drawing.Color.Black
                If FsMin_Fellenius(4) < Fs_Gstab Then SCIV_4.ForeColor = System.Drawing.Color.Red


                SCIV_5.Text = Format(FsMin_Fellenius(5), "###0.000")
                Mid(SCIV_5.Text, Len(SCIV_5.Text) - 3, 1) = "."
                SCIV_5.ForeColor = System.Drawing.Color.Black
                If FsMin_Fellenius(5) < Fs_Gstab Then SCIV_5.ForeColor = System.Drawing.Color.Red


                SCIV_6.Text = Format(FsMin_Fellenius(6), "###0.000")
                Mid(SCIV_6.Text, Len(SCIV_6.Text) - 3, 1) = "."
                SCIV_6.ForeColor = System.Drawing.Color.Black
                If FsMin_Fellenius(6) < Fs_Gstab Then SCIV_6.ForeColor = System.Drawing.Color.Red


                SCIV_7.Text = Format(FsMin_Fellenius(7), "###0.000")
                Mid(SCIV_7.Text, Len(SCIV_7.Text) - 3, 1) = "."
                SCIV_7.ForeColor = System.Drawing.Color.Black
                If FsMin_Fellenius(7) < Fs_Gstab Then SCIV_7.ForeColor = System.Drawing.Color.Red


            End If
        End Sub
        ''' <summary>
        ''' Fills the Bish column the same way as the Fell column, reading FsMin_Bishop(1) to
        ''' FsMin_Bishop(7) against the same Fs_Gstab threshold.
        ''' </summary>
        Public Sub Riempie_Campi_Bishop()


            If Versione_DEMO = 1 Then

                RIB_1.Text = "Demo"
                RIB_2.Text = "Demo"
                RIB_3.Text = "Demo"
                RIB_4.Text = "Demo"
                RIB_5.Text = "Demo"
                RIB_6.Text = "Demo"
                RIB_7.Text = "Demo"

            Else


                ' Same dot-forcing step as in the Fell column: three decimals, so the separator
                ' sits four characters from the end.
                RIB_1.Text = Format(FsMin_Bishop(1), "###0.000")
                Mid(RIB_1.Text, Len(RIB_1.Text) - 3, 1) = "."
                RIB_1.ForeColor = System.Drawing.Color.Black
                If FsMin_Bishop(1) < Fs_Gstab Then RIB_1.ForeColor = System.Drawing.Color.Red


                RIB_2.Text = Format(FsMin_Bishop(2), "###0.000")
                Mid(RIB_2.Text, Len(RIB_2.Text) - 3, 1) = "."
                RIB_2.ForeColor = System.Drawing.Color.Black
                If FsMin_Bishop(2) < Fs_Gstab Then RIB_2.ForeColor = System.Drawing.Color.Red


                RIB_3.Text = Format(FsMin_Bishop(3), "###0.000")
                Mid(RIB_3.Text, Len(RIB_3.Text) - 3, 1) = "."
                RIB_3.ForeColor = System.Drawing.Color.Black
                If FsMin_Bishop(3) < Fs_Gstab Then RIB_3.ForeColor = System.Drawing.Color.Red


                RIB_4.Text = Format(FsMin_Bishop(4), "###0.000")
                Mid(RIB_4.Text, Len(RIB_4.Text) - 3, 1) = "."
                RIB_4.ForeColor = System.Drawing.Color.Black
                If FsMin_Bishop(4) < Fs_Gstab Then RIB_4.ForeColor = System.Drawing.Color.Red


                RIB_5.Text = Format(FsMin_Bishop(5), "###0.000")
                Mid(RIB_5.Text, Len(RIB_5.Text) - 3, 1) = "."
                RIB_5.ForeColor = System.Drawing.Color.Black
                If FsMin_Bishop(5) < Fs_Gstab Then RIB_5.ForeColor = System.Drawing.Color.Red


                RIB_6.Text = Format(FsMin_Bishop(6), "###0.000")
                Mid(RIB_6.Text, Len(RIB_6.Text) - 3, 1) = "."
                RIB_6.ForeColor = System.Drawing.Color.Black
                If FsMin_Bishop(6) < Fs_Gstab Then RIB_6.ForeColor = System.Drawing.Color.Red


                RIB_7.Text = Format(FsMin_Bishop(7), "###0.000")
                Mid(RIB_7.Text, Len(RIB_7.Text) - 3, 1) = "."
                RIB_7.ForeColor = System.Drawing.Color.Black
                If FsMin_Bishop(7) < Fs_Gstab Then RIB_7.ForeColor = System.Drawing.Color.Red

            End If

        End Sub

        ''' <summary>
        ''' Fills the Janb column from FsMin_Janbu(1) to FsMin_Janbu(7), with the same formatting
        ''' and red marking as the other two columns.
        ''' </summary>
        Public Sub Riempie_Campi_Janbu()


            If Versione_DEMO = 1 Then
                CAP_1.Text = "Demo"
                CAP_2.Text = "Demo"
                CAP_3.Text = "Demo"
                CAP_4.Text = "Demo"
                CAP_5.Text = "Demo"
                CAP_6.Text = "Demo"
                CAP_7.Text = "Demo"

            Else


                CAP_1.Text = Format(FsMin_Janbu(1), "###0.000")
                Mid(CAP_1.Text, Len(CAP_1.Text) - 3, 1) = "."
                CAP_1.ForeColor = System.Drawing.Color.Black
                If FsMin_Janbu(1) < Fs_Gstab Then CAP_1.ForeColor = System.Drawing.Color.Red


                CAP_2.Text = Format(FsMin_Janbu(2), "###0.000")
                Mid(CAP_2.Text, Len(CAP_2.Text) - 3, 1) = "."
                CAP_2.ForeColor = System.Drawing.Color.Black
                If FsMin_Janbu(2) < Fs_Gstab Then CAP_2.ForeColor = System.Drawing.Color.Red


                CAP_3.Text = Format(FsMin_Janbu(3), "###0.000")
                Mid(CAP_3.Text, Len(CAP_3.Text) - 3, 1) = "."
                CAP_3.ForeColor = System.Drawing.Color.Black
                If FsMin_Janbu(3) < Fs_Gstab Then CAP_3.ForeColor = System.Drawing.Color.Red


                CAP_4.Text = Format(FsMin_Janbu(4), "###0.000")
                Mid(CAP_4.Text, Len(CAP_4.Text) - 3, 1) = "."
                CAP_4.ForeColor = System.Drawing.Color.Black
                If FsMin_Janbu(4) < Fs_Gstab Then CAP_4.ForeColor = System.Drawing.Color.Red


                CAP_5.Text = Format(FsMin_Janbu(5), "###0.000")
                Mid(CAP_5.Text, Len(CAP_5.Text) - 3, 1) = "."
                CAP_5.ForeColor = System.Drawing.Color.Black
                If FsMin_Janbu(5) < Fs_Gstab Then CAP_5.ForeColor = System.Drawing.Color.Red


                CAP_6.Text = Format(FsMin_Janbu(6), "###0.000")
                Mid(CAP_6.Text, Len(CAP_6.Text) - 3, 1) = "."
                CAP_6.ForeColor = System.Drawing.Color.Black
                If FsMin_Janbu(6) < Fs_Gstab Then CAP_6.ForeColor = System.Drawing.Color.Red


                CAP_7.Text = Format(FsMin_Janbu(7), "###0.000")
                Mid(CAP_7.Text, Len(CAP_7.Text) - 3, 1) = "."
                CAP_7.ForeColor = System.Drawing.Color.Black
                If FsMin_Janbu(7) < Fs_Gstab Then CAP_7.ForeColor = System.Drawing.Color.Red

            End If

        End Sub
    
		''' <summary>
		''' Shows, for one combination, the Ed, Rd and FS values of each method. The nine fields are
		''' reset to "-" before the Calcolato_Gstab check, so they show dashes when nothing has been
		''' calculated.
		''' </summary>
		Public Sub Riempie_Dettaglio_Verifiche_Gstab()
        Dim i As Integer
        Dim ua, ub, uc As Single

        Ed_Sciv.Text = "-"
        Rd_Sciv.Text = "-"
        FS_Sciv.Text = "-"
        Ed_Rib.Text = "-"
        Rd_Rib.Text = "-"
        FS_Rib.Text = "-"
        Ed_Cap.Text = "-"
        Rd_Cap.Text = "-"
        FS_Cap.Text = "-"

        If Calcolato_Gstab = False Then Exit Sub


        ' Each checked radio button sets i to its own number, 1 to 7. The method then uses i as
        ' the combination index in every array below.
        If Comb1.Checked = True Then i = 1
        If Comb2.Checked = True Then i = 2
        If Comb3.Checked = True Then i = 3
        If Comb4.Checked = True Then i = 4
        If Comb5.Checked = True Then i = 5
        If Comb6.Checked = True Then i = 6
        If Comb7.Checked = True Then i = 7


        If Versione_DEMO = 1 Then

            Ed_Sciv.Text = "Demo"
            Rd_Sciv.Text = "Demo"
            FS_Sciv.Text = "Demo"
            Ed_Rib.Text = "Demo"
            Rd_Rib.Text = "Demo"
            FS_Rib.Text = "Demo"
            Ed_Cap.Text = "Demo"
            Rd_Cap.Text = "Demo"
            FS_Cap.Text = "Demo"

        Else

            ' ua and ub are Single, but they are used as array indices. Option Strict Off lets
            ' them convert implicitly to integers, and Single holds whole numbers exactly up to
            ' 16777216. They take the pair stored for combination i, which then selects one entry
            ' of the three-index arrays.
            ua = i_c_min_fellenius(i)
            ub = j_c_min_fellenius(i)

            ' Ed shows MRIB and Rd shows MSTAB at that index pair. FS shows FsMin for the same
            ' combination, so the three fields describe one result.
            Ed_Sciv.Text = Format(MRIB_Fellenius(ua, ub, i), "###0.00")
            ' Two-decimal format, so the separator is three characters from the end. Example:
            ' "245,10" has Len 6, so position 4 is replaced, which gives "245.10".
            Mid(Ed_Sciv.Text, Len(Ed_Sciv.Text) - 2, 1) = "."
            Rd_Sciv.Text = Format(MSTAB_Fellenius(ua, ub, i), "###0.00")
            Mid(Rd_Sciv.Text, Len(Rd_Sciv.Text) - 2, 1) = "."
            FS_Sciv.Text = Format(FsMin_Fellenius(i), "###0.000")
            Mid(FS_Sciv.Text, Len(FS_Sciv.Text) - 3, 1) = "."

            ' The index pair is reloaded for each method because each method stores its own pair
            ' for combination i.
            ua = i_c_min_bishop(i)
            ub = j_c_min_bishop(i)

            Ed_Rib.Text = Format(MRIB_Bishop(ua, ub, i), "###0.00")
            Mid(Ed_Rib.Text, Len(Ed_Rib.Text) - 2, 1) = "."
            Rd_Rib.Text = Format(MSTAB_Bishop(ua, ub, i), "###0.00")
            Mid(Rd_Rib.Text, Len(Rd_Rib.Text) - 2, 1) = "."
            FS_Rib.Text = Format(FsMin_Bishop(i), "###0.000")
            Mid(FS_Rib.Text, Len(FS_Rib.Text) - 3, 1) = "."

            ua = i_c_min_janbu(i)
            ub = j_c_min_janbu(i)

            ' For Janb, Ed and Rd come from FSCIV_Janbu and FSTAB_Janbu rather than MRIB and MSTAB
            ' arrays. They use the same index scheme and the same two-decimal dot forcing.
            Ed_Cap.Text = Format(FSCIV_Janbu(ua, ub, i), "###0.00")
            Mid(Ed_Cap.Text, Len(Ed_Cap.Text) - 2, 1) = "."
            Rd_Cap.Text = Format(FSTAB_Janbu(ua, ub, i), "###0.00")
            Mid(Rd_Cap.Text, Len(Rd_Cap.Text) - 2, 1) = "."
            FS_Cap.Text = Format(FsMin_Janbu(i), "###0.000")
            Mid(FS_Cap.Text, Len(FS_Cap.Text) - 3, 1) = "."

        End If


    End Sub
    
		''' <summary>
		''' Each click creates a new FormPWD and shows it modeless, so repeated clicks open extra
		''' copies. The same pattern holds for the Info, Sisma and Coeff menus below.
		''' </summary>
		Private Sub MnuPWD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuPWD.Click
			Dim NewFormPWD As New FormPWD
            NewFormPWD.Show()
		End Sub
    Private Sub MnuInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuInfo.Click
			Dim NewFormAbout As New FormAbout
			NewFormAbout.Show()
	End Sub
	
	''' <summary>
	''' DisegnaOK is set to 1 before Refresh, so the flag is already in place when PictureBox1
	''' repaints synchronously during that call.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
			DisegnaOK = 1
			PictureBox1.Refresh()
	End Sub
	
	Private Sub Menu_Sisma_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Menu_Sisma.Click
			Dim NewForm_Sisma As New Form_Sisma
			NewForm_Sisma.Show()
	End Sub

    ''' <summary>
    ''' The Coeff menu opens Form9, again as a new modeless instance on every click.
    ''' </summary>
    Private Sub Menu_Coeff_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Menu_Coeff.Click
        Dim NewForm_Coeffic_Sic As New Form9
        NewForm_Coeffic_Sic.Show()
    End Sub

    ''' <summary>
    ''' Clicking these labels calls the matching menu handler directly, passing the label as sender.
    ''' Each label therefore works as a shortcut to the same window that the menu item opens.
    ''' </summary>
    Private Sub Label1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label1.Click
        MenuTipologico_Click(eventSender, eventArgs)
    End Sub

    Private Sub Label2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label2.Click
        MenuCoordinate_Click(eventSender, eventArgs)
    End Sub

    Private Sub Label3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label3.Click
        MnuTerreno_Click(eventSender, eventArgs)
    End Sub

    Private Sub Label4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label4.Click
        MnuPali_Click(eventSender, eventArgs)
    End Sub

    Private Sub Label5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label5.Click
        MnuCarichi_Click(eventSender, eventArgs)
    End Sub

    Private Sub Label9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label9.Click
        Menu_Sisma_Click(eventSender, eventArgs)
    End Sub
End Class
