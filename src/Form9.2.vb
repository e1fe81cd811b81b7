' Fills the form's result text boxes from the current numeric values, each shown with two decimals
' and a dot as the separator. Any box whose value differs from the field of the same name prefixed
' with t is marked in red. Riempie_Caselle is the only method here. It reads the shared values and
' writes only to controls, resetting each colour before testing it, so calling it again after the
' values change refreshes the display. It also sets the standard-reference labels and which panel
' is visible from Normativa.
Partial Public Class Form9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each box gets the same steps in a fixed order: format the value, force the decimal character
    ''' to a dot, reset the colour to black, then turn it red if the value differs from its
    ''' t-prefixed counterpart.
    ''' </summary>
    Public Sub Riempie_Caselle()
        ' The pattern gives at least one integer digit and exactly two decimals, with no group
        ' separator. The decimal character comes from the current culture.
        TB_E1.Text = Format(EQU_1, "#####0.00")
        ' The Mid statement overwrites the one character three from the end with a dot, and with
        ' exactly two decimals that character is always the separator. Example: 12.5 under a comma
        ' culture formats as "12,50", Len is 5, and position 3 becomes ".", giving "12.50". A
        ' negative value such as "-0,75" works the same way.
        Mid(TB_E1.Text, Len(TB_E1.Text) - 2, 1) = "."
        ' Without this reset, a box turned red on an earlier call would stay red after its value
        ' matched again.
        TB_E1.ForeColor = Color.Black
        ' The test is exact inequality, so a difference hidden by rounding still turns the box
        ' red. For example, 1.004 against 1.0 shows "1.00" in red.
        If EQU_1 <> tEQU_1 Then TB_E1.ForeColor = Color.Red
        TB_E2.Text = Format(EQU_2, "#####0.00")
        Mid(TB_E2.Text, Len(TB_E2.Text) - 2, 1) = "."
        TB_E2.ForeColor = Color.Black
        If EQU_2 <> tEQU_2 Then TB_E2.ForeColor = Color.Red
        TB_E3.Text = Format(EQU_3, "#####0.00")
        Mid(TB_E3.Text, Len(TB_E3.Text) - 2, 1) = "."
        TB_E3.ForeColor = Color.Black
        If EQU_3 <> tEQU_3 Then TB_E3.ForeColor = Color.Red
        TB_E4.Text = Format(EQU_4, "#####0.00")
        Mid(TB_E4.Text, Len(TB_E4.Text) - 2, 1) = "."
        TB_E4.ForeColor = Color.Black
        If EQU_4 <> tEQU_4 Then TB_E4.ForeColor = Color.Red
        TB_E5.Text = Format(EQU_5, "#####0.00")
        Mid(TB_E5.Text, Len(TB_E5.Text) - 2, 1) = "."
        TB_E5.ForeColor = Color.Black
        If EQU_5 <> tEQU_5 Then TB_E5.ForeColor = Color.Red
        TB_E6.Text = Format(EQU_6, "#####0.00")
        Mid(TB_E6.Text, Len(TB_E6.Text) - 2, 1) = "."
        TB_E6.ForeColor = Color.Black
        If EQU_6 <> tEQU_6 Then TB_E6.ForeColor = Color.Red
        ' TB_E7 and TB_E8 get text only. Their colour is never set here, so they keep whatever
        ' colour they already had.
        TB_E7.Text = Format(EQU_7, "#####0.00")
        Mid(TB_E7.Text, Len(TB_E7.Text) - 2, 1) = "."
        TB_E8.Text = Format(EQU_8, "#####0.00")
        Mid(TB_E8.Text, Len(TB_E8.Text) - 2, 1) = "."

        TB_A11.Text = Format(A1_1, "#####0.00")
        Mid(TB_A11.Text, Len(TB_A11.Text) - 2, 1) = "."
        TB_A11.ForeColor = Color.Black
        If A1_1 <> tA1_1 Then TB_A11.ForeColor = Color.Red
        TB_A12.Text = Format(A1_2, "#####0.00")
        Mid(TB_A12.Text, Len(TB_A12.Text) - 2, 1) = "."
        TB_A12.ForeColor = Color.Black
        If A1_2 <> tA1_2 Then TB_A12.ForeColor = Color.Red
        TB_A13.Text = Format(A1_3, "#####0.00")
        Mid(TB_A13.Text, Len(TB_A13.Text) - 2, 1) = "."
        TB_A13.ForeColor = Color.Black
        If A1_3 <> tA1_3 Then TB_A13.ForeColor = Color.Red
        TB_A14.Text = Format(A1_4, "#####0.00")
        Mid(TB_A14.Text, Len(TB_A14.Text) - 2, 1) = "."
        TB_A14.ForeColor = Color.Black
        If A1_4 <> tA1_4 Then TB_A14.ForeColor = Color.Red
        TB_A15.Text = Format(A1_5, "#####0.00")
        Mid(TB_A15.Text, Len(TB_A15.Text) - 2, 1) = "."
        TB_A15.ForeColor = Color.Black
        If A1_5 <> tA1_5 Then TB_A15.ForeColor = Color.Red
        TB_A16.Text = Format(A1_6, "#####0.00")
        Mid(TB_A16.Text, Len(TB_A16.Text) - 2, 1) = "."
        TB_A16.ForeColor = Color.Black
        If A1_6 <> tA1_6 Then TB_A16.ForeColor = Color.Red
        ' As with TB_E7 and TB_E8, the seventh and eighth boxes of this row get no colour test.
        TB_A17.Text = Format(A1_7, "#####0.00")
        Mid(TB_A17.Text, Len(TB_A17.Text) - 2, 1) = "."
        TB_A18.Text = Format(A1_8, "#####0.00")
        Mid(TB_A18.Text, Len(TB_A18.Text) - 2, 1) = "."

        TB_A21.Text = Format(A2_1, "#####0.00")
        Mid(TB_A21.Text, Len(TB_A21.Text) - 2, 1) = "."
        TB_A21.ForeColor = Color.Black
        If A2_1 <> tA2_1 Then TB_A21.ForeColor = Color.Red
        TB_A22.Text = Format(A2_2, "#####0.00")
        Mid(TB_A22.Text, Len(TB_A22.Text) - 2, 1) = "."
        TB_A22.ForeColor = Color.Black
        If A2_2 <> tA2_2 Then TB_A22.ForeColor = Color.Red
        TB_A23.Text = Format(A2_3, "#####0.00")
        Mid(TB_A23.Text, Len(TB_A23.Text) - 2, 1) = "."
        TB_A23.ForeColor = Color.Black
        If A2_3 <> tA2_3 Then TB_A23.ForeColor = Color.Red
        TB_A24.Text = Format(A2_4, "#####0.00")
        Mid(TB_A24.Text, Len(TB_A24.Text) - 2, 1) = "."
        TB_A24.ForeColor = Color.Black
        If A2_4 <> tA2_4 Then TB_A24.ForeColor = Color.Red
        TB_A25.Text = Format(A2_5, "#####0.00")
        Mid(TB_A25.Text, Len(TB_A25.Text) - 2, 1) = "."
        TB_A25.ForeColor = Color.Black
        If A2_5 <> tA2_5 Then TB_A25.ForeColor = Color.Red
        TB_A26.Text = Format(A2_6, "#####0.00")
        Mid(TB_A26.Text, Len(TB_A26.Text) - 2, 1) = "."
        TB_A26.ForeColor = Color.Black
        If A2_6 <> tA2_6 Then TB_A26.ForeColor = Color.Red
        ' The seventh and eighth boxes of this row also get text only, with no colour test.
        TB_A27.Text = Format(A2_7, "#####0.00")
        Mid(TB_A27.Text, Len(TB_A27.Text) - 2, 1) = "."
        TB_A28.Text = Format(A2_8, "#####0.00")
        Mid(TB_A28.Text, Len(TB_A28.Text) - 2, 1) = "."

        ' The two M rows have four boxes each, and every one of them gets the red test.
        TB_M11.Text = Format(M1_1, "#####0.00")
        Mid(TB_M11.Text, Len(TB_M11.Text) - 2, 1) = "."
        TB_M11.ForeColor = Color.Black
        If M1_1 <> tM1_1 Then TB_M11.ForeColor = Color.Red
        TB_M12.Text = Format(M1_2, "#####0.00")
        Mid(TB_M12.Text, Len(TB_M12.Text) - 2, 1) = "."
        TB_M12.ForeColor = Color.Black
        If M1_2 <> tM1_2 Then TB_M12.ForeColor = Color.Red
        TB_M13.Text = Format(M1_3, "#####0.00")
        Mid(TB_M13.Text, Len(TB_M13.Text) - 2, 1) = "."
        TB_M13.ForeColor = Color.Black
        If M1_3 <> tM1_3 Then TB_M13.ForeColor = Color.Red
        TB_M14.Text = Format(M1_4, "#####0.00")
        Mid(TB_M14.Text, Len(TB_M14.Text) - 2, 1) = "."
        TB_M14.ForeColor = Color.Black
        If M1_4 <> tM1_4 Then TB_M14.ForeColor = Color.Red

        TB_M21.Text = Format(M2_1, "#####0.00")
        Mid(TB_M21.Text, Len(TB_M21.Text) - 2, 1) = "."
        TB_M21.ForeColor = Color.Black
        If M2_1 <> tM2_1 Then TB_M21.ForeColor = Color.Red
        TB_M22.Text = Format(M2_2, "#####0.00")
        Mid(TB_M22.Text, Len(TB_M22.Text) - 2, 1) = "."
        TB_M22.ForeColor = Color.Black
        If M2_2 <> tM2_2 Then TB_M22.ForeColor = Color.Red
        TB_M23.Text = Format(M2_3, "#####0.00")
        Mid(TB_M23.Text, Len(TB_M23.Text) - 2, 1) = "."
        TB_M23.ForeColor = Color.Black
        If M2_3 <> tM2_3 Then TB_M23.ForeColor = Color.Red
        TB_M24.Text = Format(M2_4, "#####0.00")
        Mid(TB_M24.Text, Len(TB_M24.Text) - 2, 1) = "."
        TB_M24.ForeColor = Color.Black
        If M2_4 <> tM2_4 Then TB_M24.ForeColor = Color.Red

        ' In the R boxes the first digit picks the source (R1 to R4) and the second picks the
        ' quantity: CapP, Sciv, Rib or Rp.
        TB_R11.Text = Format(R1_CapP, "#####0.00")
        Mid(TB_R11.Text, Len(TB_R11.Text) - 2, 1) = "."
        TB_R11.ForeColor = Color.Black
        If R1_CapP <> tR1_CapP Then TB_R11.ForeColor = Color.Red
        TB_R21.Text = Format(R2_CapP, "#####0.00")
        Mid(TB_R21.Text, Len(TB_R21.Text) - 2, 1) = "."
        TB_R21.ForeColor = Color.Black
        If R2_CapP <> tR2_CapP Then TB_R21.ForeColor = Color.Red
        TB_R31.Text = Format(R3_CapP, "#####0.00")
        Mid(TB_R31.Text, Len(TB_R31.Text) - 2, 1) = "."
        TB_R31.ForeColor = Color.Black
        If R3_CapP <> tR3_CapP Then TB_R31.ForeColor = Color.Red
        ' TB_R51 shows R3_CapP with the same red test as TB_R31, so the two always show identical
        ' text and colour. The same holds for TB_R52 to TB_R54 below.
        TB_R51.Text = Format(R3_CapP, "#####0.00")
        Mid(TB_R51.Text, Len(TB_R51.Text) - 2, 1) = "."
        TB_R51.ForeColor = Color.Black
        If R3_CapP <> tR3_CapP Then TB_R51.ForeColor = Color.Red
        TB_R41.Text = Format(R4_CapP, "#####0.00")
        Mid(TB_R41.Text, Len(TB_R41.Text) - 2, 1) = "."
        TB_R41.ForeColor = Color.Black
        If R4_CapP <> tR4_CapP Then TB_R41.ForeColor = Color.Red

        TB_R12.Text = Format(R1_Sciv, "#####0.00")
        Mid(TB_R12.Text, Len(TB_R12.Text) - 2, 1) = "."
        TB_R12.ForeColor = Color.Black
        If R1_Sciv <> tR1_Sciv Then TB_R12.ForeColor = Color.Red
        TB_R22.Text = Format(R2_Sciv, "#####0.00")
        Mid(TB_R22.Text, Len(TB_R22.Text) - 2, 1) = "."
        TB_R22.ForeColor = Color.Black
        If R2_Sciv <> tR2_Sciv Then TB_R22.ForeColor = Color.Red
        TB_R32.Text = Format(R3_Sciv, "#####0.00")
        Mid(TB_R32.Text, Len(TB_R32.Text) - 2, 1) = "."
        TB_R32.ForeColor = Color.Black
        If R3_Sciv <> tR3_Sciv Then TB_R32.ForeColor = Color.Red
        TB_R52.Text = Format(R3_Sciv, "#####0.00")
        Mid(TB_R52.Text, Len(TB_R52.Text) - 2, 1) = "."
        TB_R52.ForeColor = Color.Black
        If R3_Sciv <> tR3_Sciv Then TB_R52.ForeColor = Color.Red
        TB_R42.Text = Format(R4_Sciv, "#####0.00")
        Mid(TB_R42.Text, Len(TB_R42.Text) - 2, 1) = "."
        TB_R42.ForeColor = Color.Black
        If R4_Sciv <> tR4_Sciv Then TB_R42.ForeColor = Color.Red

        TB_R13.Text = Format(R1_Rib, "#####0.00")
        Mid(TB_R13.Text, Len(TB_R13.Text) - 2, 1) = "."
        TB_R13.ForeColor = Color.Black
        If R1_Rib <> tR1_Rib Then TB_R13.ForeColor = Color.Red
        TB_R23.Text = Format(R2_Rib, "#####0.00")
        Mid(TB_R23.Text, Len(TB_R23.Text) - 2, 1) = "."
        TB_R23.ForeColor = Color.Black
        If R2_Rib <> tR2_Rib Then TB_R23.ForeColor = Color.Red
        TB_R33.Text = Format(R3_Rib, "#####0.00")
        Mid(TB_R33.Text, Len(TB_R33.Text) - 2, 1) = "."
        TB_R33.ForeColor = Color.Black
        If R3_Rib <> tR3_Rib Then TB_R33.ForeColor = Color.Red
        TB_R53.Text = Format(R3_Rib, "#####0.00")
        Mid(TB_R53.Text, Len(TB_R53.Text) - 2, 1) = "."
        TB_R53.ForeColor = Color.Black
        If R3_Rib <> tR3_Rib Then TB_R53.ForeColor = Color.Red
        TB_R43.Text = Format(R4_Rib, "#####0.00")
        Mid(TB_R43.Text, Len(TB_R43.Text) - 2, 1) = "."
        TB_R43.ForeColor = Color.Black
        If R4_Rib <> tR4_Rib Then TB_R43.ForeColor = Color.Red

        TB_R14.Text = Format(R1_Rp, "#####0.00")
        Mid(TB_R14.Text, Len(TB_R14.Text) - 2, 1) = "."
        TB_R14.ForeColor = Color.Black
        If R1_Rp <> tR1_Rp Then TB_R14.ForeColor = Color.Red
        TB_R24.Text = Format(R2_Rp, "#####0.00")
        Mid(TB_R24.Text, Len(TB_R24.Text) - 2, 1) = "."
        TB_R24.ForeColor = Color.Black
        If R2_Rp <> tR2_Rp Then TB_R24.ForeColor = Color.Red
        TB_R34.Text = Format(R3_Rp, "#####0.00")
        Mid(TB_R34.Text, Len(TB_R34.Text) - 2, 1) = "."
        TB_R34.ForeColor = Color.Black
        If R3_Rp <> tR3_Rp Then TB_R34.ForeColor = Color.Red
        TB_R54.Text = Format(R3_Rp, "#####0.00")
        Mid(TB_R54.Text, Len(TB_R54.Text) - 2, 1) = "."
        TB_R54.ForeColor = Color.Black
        If R3_Rp <> tR3_Rp Then TB_R54.ForeColor = Color.Red
        TB_R44.Text = Format(R4_Rp, "#####0.00")
        Mid(TB_R44.Text, Len(TB_R44.Text) - 2, 1) = "."
        TB_R44.ForeColor = Color.Black
        If R4_Rp <> tR4_Rp Then TB_R44.ForeColor = Color.Red

        ' TB_R25 shows Fs_Gstab but is compared against tR2_Gstab, so it turns red whenever those
        ' two differ.
        TB_R25.Text = Format(Fs_Gstab, "#####0.00")
        Mid(TB_R25.Text, Len(TB_R25.Text) - 2, 1) = "."
        TB_R25.ForeColor = Color.Black
        If Fs_Gstab <> tR2_Gstab Then TB_R25.ForeColor = Color.Red

        ' Only the exact strings "NTC08" and "NTC18" are handled. Any other value leaves the label
        ' texts and panel visibility as they were before the call. In both branches Panel1 and
        ' Panel2 end with opposite visibility.
        If Normativa = "NTC08" Then
            Label55.Text = "NTC08 (Tab. 6.2.I)"
            Label56.Text = "NTC08 (Tab. 6.2.II)"
            Label57.Text = "NTC08 (Tab. 6.5.I)"
            Label61.Text = "NTC08 (Tab. 6.8.I)"
            Panel1.Visible = False
            Panel2.Visible = True
        End If

        ' This is a separate If rather than ElseIf, but the two strings are distinct, so at most
        ' one branch runs per call.
        If Normativa = "NTC18" Then
            Label55.Text = "NTC18 (Tab. 6.2.I)"
            Label56.Text = "NTC18 (Tab. 6.2.II)"
            Label57.Text = "NTC18 (Tab. 6.5.I)"
            Label61.Text = "NTC18 (Tab. 6.8.I)"
            Panel1.Visible = True
            Panel2.Visible = False
        End If
    End Sub

End Class
