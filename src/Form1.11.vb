' Shows the verification results panel of this form, a grid of rows numbered 1 to 9 with columns
' of safety factors. Riempie_Campi_Verifiche is the entry point. It picks one of four layouts from
' the flags i_micro and i_tiranti, clears every result box, and shows or hides the extra columns
' and rows according to Approccio_Calcolo, Normativa and Spinte_ko. Only when Calcolato is nonzero
' does it call the fill routines. Those routines read the form-level arrays Fatt_sic_Sciv,
' Fatt_sic_Rib and Fatt_sic_Cap, write each factor with two decimals and a forced dot separator,
' and colour values below 1 red.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

#End Region

    ''' <summary>
    ''' Rebuilds the whole results grid on every call, so it can be run again after any change of
    ''' options or after a new calculation without leaving stale values or columns behind.
    ''' </summary>
    Public Sub Riempie_Campi_Verifiche()
        Dim npass As Integer

        ' Maps the two flags to a layout number: (0,0)=1, (1,0)=2, (0,1)=3 and (1,1)=4. If either
        ' flag holds any other value, none of these lines match and npass stays 0.
        If i_micro = 0 And i_tiranti = 0 Then npass = 1
        If i_micro = 1 And i_tiranti = 0 Then npass = 2
        If i_micro = 0 And i_tiranti = 1 Then npass = 3
        If i_micro = 1 And i_tiranti = 1 Then npass = 4

        ' These header captions are set the same way in every layout.
        Label18.Text = "Sciv"
        Label19.Text = "Rib"


        Label25.Text = "Sciv"
        Label26.Text = "Rib"

        ' All 27 main result boxes are blanked first. This matters when Calcolato is 0, because no
        ' fill routine runs then, and for rows a fill routine does not write.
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

        SCIV_8.Text = ""
        RIB_8.Text = ""
        CAP_8.Text = ""

        SCIV_9.Text = ""
        RIB_9.Text = ""
        CAP_9.Text = ""

        ' Case 1 has an empty body, so npass = 1, and also npass = 0, falls through to the
        ' single-column layout right after End Select. The other cases jump to their labels.
        Select Case npass
            Case 1
            Case 2
                GoTo Caso_2
            Case 3
                GoTo Caso_3
            Case 4
                GoTo Caso_4
        End Select

        'Case 1

        Label_Cap1.Text = "Cap"
        ' In the single-column layout the second column header and all nine Cap_m boxes are
        ' cleared and hidden.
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

        ' The TIR column, including its header, is hidden in layouts 1 and 2.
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


        ' The summary block below the grid is reduced to its single caption "Cap". Its Cap_m and
        ' TIR values are reset to "-" and hidden.
        Label_Cap4.Text = "Cap"
        Label_Cap5.Visible = False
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

        ' The layout has already been applied at this point, so before any calculation the user
        ' still sees the right columns, only empty.
        If Calcolato = 0 Then Exit Sub

        ' For layout 1 only the three base columns are filled.
        Riempie_Campi_SCIV()
        Riempie_Campi_RIB()
        Riempie_Campi_CAP()

        Exit Sub


' Layout 2: the first column is relabelled "P_v" and a second "P_m" column of Cap_m boxes is
' shown.
Caso_2:

        Label_Cap1.Text = "P_v"
        Label_Cap2.Text = "P_m"
        Label_Cap2.Visible = True
        Cap_m1.Text = ""
        Cap_m1.Visible = True

        Cap_m2.Text = ""
        Cap_m2.Visible = True
        ' The row rules for this column are shared with the TIR column in layouts 3 and 4. Rows 2,
        ' 6 and 7 are hidden when Approccio_Calcolo = 2, and row 3 is hidden when Normativa is
        ' "NTC18". Each box is shown by default and then hidden if its condition holds.
        If Approccio_Calcolo = 2 Then
            Cap_m2.Visible = False
        End If

        Cap_m3.Text = ""
        Cap_m3.Visible = True
        If Normativa = "NTC18" Then
            Cap_m3.Visible = False
        End If


        Cap_m4.Text = ""
        Cap_m4.Visible = True
        Cap_m5.Text = ""
        Cap_m5.Visible = True
        Cap_m6.Text = ""
        Cap_m6.Visible = True
        If Approccio_Calcolo = 2 Then
            Cap_m6.Visible = False
        End If

        Cap_m7.Text = ""
        Cap_m7.Visible = True
        If Approccio_Calcolo = 2 Then
            Cap_m7.Visible = False
        End If


        Cap_m8.Text = ""
        Cap_m8.Visible = True
        ' Rows 8 and 9 are hidden when Normativa is "NTC08" or Spinte_ko = 1. For example, "NTC18"
        ' with Spinte_ko = 0 keeps both rows visible.
        If Normativa = "NTC08" Or Spinte_ko = 1 Then
            Cap_m8.Visible = False
        End If


        Cap_m9.Text = ""
        Cap_m9.Visible = True
        If Normativa = "NTC08" Or Spinte_ko = 1 Then
            Cap_m9.Visible = False
        End If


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

        ' The summary block gets both "P_v" and "P_m" captions and its Cap_m values are shown as
        ' "-" until filled. The TIR summary stays hidden.
        Label_Cap4.Text = "P_v"
        Label_Cap5.Text = "P_m"
        Label_Cap5.Visible = True
        Ed_Cap_m.Text = "-"
        Ed_Cap_m.Visible = True
        Rd_Cap_m.Text = "-"
        Rd_Cap_m.Visible = True
        FS_Cap_m.Text = "-"
        FS_Cap_m.Visible = True

        Label_TIR.Visible = False

        Ed_Tir.Text = "-"
        Ed_Tir.Visible = False
        Rd_Tir.Text = "-"
        Rd_Tir.Visible = False
        FS_Tir.Text = "-"
        FS_Tir.Visible = False

        If Calcolato = 0 Then Exit Sub

        Riempie_Campi_SCIV()
        Riempie_Campi_RIB()
        ' In layout 2, CAPV and CAPM are called in place of Riempie_Campi_CAP.
        Riempie_Campi_CAPV()
        Riempie_Campi_CAPM()

        Exit Sub


' Layout 3 keeps a single "Cap" column and adds the TIR column.
Caso_3:

        Label_Cap1.Text = "Cap"
        Label_Cap2.Visible = False
        ' Here the Cap_m boxes are only hidden and their text is not cleared, unlike in layout 1.
        Cap_m1.Visible = False

        Cap_m2.Visible = False

        Cap_m3.Visible = False

        Cap_m4.Visible = False
        Cap_m5.Visible = False
        Cap_m6.Visible = False
        Cap_m7.Visible = False
        Cap_m8.Visible = False
        Cap_m9.Visible = False

        ' The TIR boxes are cleared, shown and then hidden per row by the same rules as the Cap_m
        ' boxes: rows 2, 6 and 7 for Approccio_Calcolo = 2, row 3 for "NTC18", and rows 8 and 9
        ' for "NTC08" or Spinte_ko = 1.
        Label_TIR0.Visible = True

        TIR1.Text = ""
        TIR1.Visible = True
        TIR2.Text = ""
        TIR2.Visible = True
        If Approccio_Calcolo = 2 Then
            TIR2.Visible = False
        End If

        TIR3.Text = ""
        TIR3.Visible = True
        If Normativa = "NTC18" Then
            TIR3.Visible = False
        End If

        TIR4.Text = ""
        TIR4.Visible = True
        TIR5.Text = ""
        TIR5.Visible = True
        TIR6.Text = ""
        TIR6.Visible = True
        If Approccio_Calcolo = 2 Then
            TIR6.Visible = False
        End If
        TIR7.Text = ""
        TIR7.Visible = True
        If Approccio_Calcolo = 2 Then
            TIR7.Visible = False
        End If
        TIR8.Text = ""
        TIR8.Visible = True
        If Normativa = "NTC08" Or Spinte_ko = 1 Then
            TIR8.Visible = False
        End If
        TIR9.Text = ""
        TIR9.Visible = True
        If Normativa = "NTC08" Or Spinte_ko = 1 Then
            TIR9.Visible = False
        End If

        Label_Cap4.Text = "Cap"
        Label_Cap5.Visible = False
        Ed_Cap_m.Text = "-"
        Ed_Cap_m.Visible = False
        Rd_Cap_m.Text = "-"
        Rd_Cap_m.Visible = False
        FS_Cap_m.Text = "-"
        FS_Cap_m.Visible = False

        ' Unlike layouts 1 and 2, the TIR summary values are shown here, initialised to "-".
        Label_TIR.Visible = True

        Ed_Tir.Text = "-"
        Ed_Tir.Visible = True
        Rd_Tir.Text = "-"
        Rd_Tir.Visible = True
        FS_Tir.Text = "-"
        FS_Tir.Visible = True

        If Calcolato = 0 Then Exit Sub

        Riempie_Campi_SCIV()
        Riempie_Campi_RIB()
        ' Layout 3 keeps the single-column CAP fill and adds CAPT for the TIR column.
        Riempie_Campi_CAP()
        Riempie_Campi_CAPT()

        Exit Sub


' Layout 4 combines layouts 2 and 3: both the P_v/P_m columns and the TIR column, with the same
' per-row visibility rules.
Caso_4:

        Label_Cap1.Text = "P_v"
        Label_Cap2.Text = "P_m"
        Label_Cap2.Visible = True
        Cap_m1.Text = ""
        Cap_m1.Visible = True

        Cap_m2.Text = ""
        Cap_m2.Visible = True
        If Approccio_Calcolo = 2 Then
            Cap_m2.Visible = False
        End If

        Cap_m3.Text = ""
        Cap_m3.Visible = True
        If Normativa = "NTC18" Then
            Cap_m3.Visible = False
        End If


        Cap_m4.Text = ""
        Cap_m4.Visible = True
        Cap_m5.Text = ""
        Cap_m5.Visible = True
        Cap_m6.Text = ""
        Cap_m6.Visible = True
        If Approccio_Calcolo = 2 Then
            Cap_m6.Visible = False
        End If

        Cap_m7.Text = ""
        Cap_m7.Visible = True
        If Approccio_Calcolo = 2 Then
            Cap_m7.Visible = False
        End If


        Cap_m8.Text = ""
        Cap_m8.Visible = True
        If Normativa = "NTC08" Or Spinte_ko = 1 Then
            Cap_m8.Visible = False
        End If


        Cap_m9.Text = ""
        Cap_m9.Visible = True
        If Normativa = "NTC08" Or Spinte_ko = 1 Then
            Cap_m9.Visible = False
        End If

        Label_TIR0.Visible = True
        TIR1.Text = ""
        TIR1.Visible = True
        TIR2.Text = ""
        TIR2.Visible = True
        If Approccio_Calcolo = 2 Then
            TIR2.Visible = False
        End If

        TIR3.Text = ""
        TIR3.Visible = True
        If Normativa = "NTC18" Then
            TIR3.Visible = False
        End If

        TIR4.Text = ""
        TIR4.Visible = True
        TIR5.Text = ""
        TIR5.Visible = True
        TIR6.Text = ""
        TIR6.Visible = True
        If Approccio_Calcolo = 2 Then
            TIR6.Visible = False
        End If
        TIR7.Text = ""
        TIR7.Visible = True
        If Approccio_Calcolo = 2 Then
            TIR7.Visible = False
        End If
        TIR8.Text = ""
        TIR8.Visible = True
        If Normativa = "NTC08" Or Spinte_ko = 1 Then
            TIR8.Visible = False
        End If
        TIR9.Text = ""
        TIR9.Visible = True
        If Normativa = "NTC08" Or Spinte_ko = 1 Then
            TIR9.Visible = False
        End If

        Label_Cap4.Text = "P_v"
        Label_Cap5.Text = "P_m"
        Label_Cap5.Visible = True
        Ed_Cap_m.Text = "-"
        Ed_Cap_m.Visible = True
        Rd_Cap_m.Text = "-"
        Rd_Cap_m.Visible = True
        FS_Cap_m.Text = "-"
        FS_Cap_m.Visible = True

        Label_TIR.Visible = True

        Ed_Tir.Text = "-"
        Ed_Tir.Visible = True
        Rd_Tir.Text = "-"
        Rd_Tir.Visible = True
        FS_Tir.Text = "-"
        FS_Tir.Visible = True

        If Calcolato = 0 Then Exit Sub

        Riempie_Campi_SCIV()
        Riempie_Campi_RIB()
        Riempie_Campi_CAPV()
        Riempie_Campi_CAPM()
        ' This is the only branch that ends by reaching End Sub instead of Exit Sub. It runs all
        ' five fill routines.
        Riempie_Campi_CAPT()

    End Sub
    ''' <summary>
    ''' Fills the SCIV column from Fatt_sic_Sciv for rows 1, 2 and 4 to 7. Rows 3, 8 and 9 get "-"
    ''' and their array entries are never read.
    ''' </summary>
    Public Sub Riempie_Campi_SCIV()

        ' Format with "###0.00" always keeps at least one integer digit and exactly two decimals.
        ' For example, 1.256 gives "1,26" under a comma-decimal culture.
        SCIV_1.Text = Format(Fatt_sic_Sciv(1), "###0.00")
        ' The Mid statement overwrites the character third from the end, which is always the
        ' decimal separator given the two fixed decimals. For "1,26", Len is 4, so position 2 (the
        ' comma) becomes ".", giving "1.26". For "-0,50", Len is 5 and position 3 is replaced.
        Mid(SCIV_1.Text, Len(SCIV_1.Text) - 2, 1) = "."
        ' The colour is reset to black before the test because ForeColor persists from the
        ' previous call. Without the reset, a value that rose above 1 would stay red.
        SCIV_1.ForeColor = Color.Black
        ' A factor strictly below 1 is shown in red. Exactly 1.00 stays black.
        If Fatt_sic_Sciv(1) < 1 Then SCIV_1.ForeColor = Color.Red

        SCIV_2.Text = Format(Fatt_sic_Sciv(2), "###0.00")
        Mid(SCIV_2.Text, Len(SCIV_2.Text) - 2, 1) = "."
        SCIV_2.ForeColor = Color.Black
        If Fatt_sic_Sciv(2) < 1 Then SCIV_2.ForeColor = Color.Red

        ' Row 3 and rows 8 and 9 are fixed placeholders in this column. Their ForeColor is not
        ' touched here.
        SCIV_3.Text = "-"

        SCIV_4.Text = Format(Fatt_sic_Sciv(4), "###0.00")
        Mid(SCIV_4.Text, Len(SCIV_4.Text) - 2, 1) = "."
        SCIV_4.ForeColor = Color.Black
        If Fatt_sic_Sciv(4) < 1 Then SCIV_4.ForeColor = Color.Red

        SCIV_5.Text = Format(Fatt_sic_Sciv(5), "###0.00")
        Mid(SCIV_5.Text, Len(SCIV_5.Text) - 2, 1) = "."
        SCIV_5.ForeColor = Color.Black
        If Fatt_sic_Sciv(5) < 1 Then SCIV_5.ForeColor = Color.Red

        SCIV_6.Text = Format(Fatt_sic_Sciv(6), "###0.00")
        Mid(SCIV_6.Text, Len(SCIV_6.Text) - 2, 1) = "."
        SCIV_6.ForeColor = Color.Black
        If Fatt_sic_Sciv(6) < 1 Then SCIV_6.ForeColor = Color.Red

        SCIV_7.Text = Format(Fatt_sic_Sciv(7), "###0.00")
        Mid(SCIV_7.Text, Len(SCIV_7.Text) - 2, 1) = "."
        SCIV_7.ForeColor = Color.Black
        If Fatt_sic_Sciv(7) < 1 Then SCIV_7.ForeColor = Color.Red

        SCIV_8.Text = "-"
        SCIV_9.Text = "-"

    End Sub
    ''' <summary>
    ''' Fills all nine RIB rows from Fatt_sic_Rib indices 1 to 9, using the same format, dot
    ''' replacement and red-below-1 rule as the SCIV column.
    ''' </summary>
    Public Sub Riempie_Campi_RIB()

        RIB_1.Text = Format(Fatt_sic_Rib(1), "###0.00")
        Mid(RIB_1.Text, Len(RIB_1.Text) - 2, 1) = "."
        RIB_1.ForeColor = Color.Black
        If Fatt_sic_Rib(1) < 1 Then RIB_1.ForeColor = Color.Red

        RIB_2.Text = Format(Fatt_sic_Rib(2), "###0.00")
        Mid(RIB_2.Text, Len(RIB_2.Text) - 2, 1) = "."
        RIB_2.ForeColor = Color.Black
        If Fatt_sic_Rib(2) < 1 Then RIB_2.ForeColor = Color.Red

        RIB_3.Text = Format(Fatt_sic_Rib(3), "###0.00")
        Mid(RIB_3.Text, Len(RIB_3.Text) - 2, 1) = "."
        RIB_3.ForeColor = Color.Black
        If Fatt_sic_Rib(3) < 1 Then RIB_3.ForeColor = Color.Red

        ' Rows 4 and 5 show "-" in black only when Normativa is "NTC18" and Spinte_ko is 0. Any
        ' other combination, such as "NTC08" or Spinte_ko = 1, shows the computed factor.
        If Normativa = "NTC18" And Spinte_ko = 0 Then
            RIB_4.Text = "-"
            RIB_4.ForeColor = Color.Black
        Else
            RIB_4.Text = Format(Fatt_sic_Rib(4), "###0.00")
            Mid(RIB_4.Text, Len(RIB_4.Text) - 2, 1) = "."
            RIB_4.ForeColor = Color.Black
            If Fatt_sic_Rib(4) < 1 Then RIB_4.ForeColor = Color.Red
        End If
        If Normativa = "NTC18" And Spinte_ko = 0 Then
            RIB_5.Text = "-"
            RIB_5.ForeColor = Color.Black
        Else
            RIB_5.Text = Format(Fatt_sic_Rib(5), "###0.00")
            Mid(RIB_5.Text, Len(RIB_5.Text) - 2, 1) = "."
            RIB_5.ForeColor = Color.Black
            If Fatt_sic_Rib(5) < 1 Then RIB_5.ForeColor = Color.Red
        End If

        ' Rows 6 to 9 are always filled, regardless of Normativa.
        RIB_6.Text = Format(Fatt_sic_Rib(6), "###0.00")
        Mid(RIB_6.Text, Len(RIB_6.Text) - 2, 1) = "."
        RIB_6.ForeColor = Color.Black
        If Fatt_sic_Rib(6) < 1 Then RIB_6.ForeColor = Color.Red

        RIB_7.Text = Format(Fatt_sic_Rib(7), "###0.00")
        Mid(RIB_7.Text, Len(RIB_7.Text) - 2, 1) = "."
        RIB_7.ForeColor = Color.Black
        If Fatt_sic_Rib(7) < 1 Then RIB_7.ForeColor = Color.Red

        RIB_8.Text = Format(Fatt_sic_Rib(8), "###0.00")
        Mid(RIB_8.Text, Len(RIB_8.Text) - 2, 1) = "."
        RIB_8.ForeColor = Color.Black
        If Fatt_sic_Rib(8) < 1 Then RIB_8.ForeColor = Color.Red

        RIB_9.Text = Format(Fatt_sic_Rib(9), "###0.00")
        Mid(RIB_9.Text, Len(RIB_9.Text) - 2, 1) = "."
        RIB_9.ForeColor = Color.Black
        If Fatt_sic_Rib(9) < 1 Then RIB_9.ForeColor = Color.Red


    End Sub
    ''' <summary>
    ''' Fills the single "Cap" column from Fatt_sic_Cap for rows 1, 2 and 4 to 7, following the SCIV
    ''' pattern. Layouts 1 and 3 call it. Layouts 2 and 4 use CAPV and CAPM instead.
    ''' </summary>
    Public Sub Riempie_Campi_CAP()

        CAP_1.Text = Format(Fatt_sic_Cap(1), "###0.00")
        Mid(CAP_1.Text, Len(CAP_1.Text) - 2, 1) = "."
        CAP_1.ForeColor = Color.Black
        If Fatt_sic_Cap(1) < 1 Then CAP_1.ForeColor = Color.Red

        CAP_2.Text = Format(Fatt_sic_Cap(2), "###0.00")
        Mid(CAP_2.Text, Len(CAP_2.Text) - 2, 1) = "."
        CAP_2.ForeColor = Color.Black
        If Fatt_sic_Cap(2) < 1 Then CAP_2.ForeColor = Color.Red

        ' Rows 3, 8 and 9 are placeholders here as in the SCIV column, so indices 3, 8 and 9 of
        ' Fatt_sic_Cap are not read.
        CAP_3.Text = "-"

        CAP_4.Text = Format(Fatt_sic_Cap(4), "###0.00")
        Mid(CAP_4.Text, Len(CAP_4.Text) - 2, 1) = "."
        CAP_4.ForeColor = Color.Black
        If Fatt_sic_Cap(4) < 1 Then CAP_4.ForeColor = Color.Red

        CAP_5.Text = Format(Fatt_sic_Cap(5), "###0.00")
        Mid(CAP_5.Text, Len(CAP_5.Text) - 2, 1) = "."
        CAP_5.ForeColor = Color.Black
        If Fatt_sic_Cap(5) < 1 Then CAP_5.ForeColor = Color.Red

        CAP_6.Text = Format(Fatt_sic_Cap(6), "###0.00")
        Mid(CAP_6.Text, Len(CAP_6.Text) - 2, 1) = "."
        CAP_6.ForeColor = Color.Black
        If Fatt_sic_Cap(6) < 1 Then CAP_6.ForeColor = Color.Red

        CAP_7.Text = Format(Fatt_sic_Cap(7), "###0.00")
        Mid(CAP_7.Text, Len(CAP_7.Text) - 2, 1) = "."
        CAP_7.ForeColor = Color.Black
        If Fatt_sic_Cap(7) < 1 Then CAP_7.ForeColor = Color.Red

        CAP_8.Text = "-"

        CAP_9.Text = "-"

    End Sub


End Class
