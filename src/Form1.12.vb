' Copies three sets of nine numeric results onto the form. Each routine reads elements 1 to 9 of
' one form-level array (Fatt_sic_Pali_Valle, Fatt_sic_Pali_Monte or Fatt_sic_Tirante) into the
' text box with the matching number. Each value goes through the same four steps: format it with
' two decimals, force a dot as the decimal mark, reset the colour to black, then turn it red if it
' is below 1. The routines share no state except those arrays and controls, so their order does
' not matter. Each one shows only what its array holds when it is called, so it must run after
' that array is filled. Element 0 of each array is never read here.
Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region " Codice generato da Progettazione Windows Form "

#End Region

#Region "Procedure varie"

    ''' <summary>
    ''' Shows Fatt_sic_Pali_Valle(n) in CAP_n for n from 1 to 9. The step comments on the first box
    ''' hold for every box in all three routines.
    ''' </summary>
    Public Sub Riempie_Campi_CAPV()

        ' The "###0.00" pattern always gives two decimals and at least one integer digit, and it
        ' has no thousands grouping. For example, 0.5 becomes 0,50 under a culture that uses a
        ' comma as the decimal mark.
        CAP_1.Text = Format(Fatt_sic_Pali_Valle(1), "###0.00")
        ' The Mid statement overwrites one character in place, and the changed string is written
        ' back to Text. Position Len - 2 (1-based) is always the separator before the two
        ' decimals. So 12,34 (length 5) has its third character replaced and becomes 12.34,
        ' whatever the current culture uses. A minus sign does not shift that position.
        Mid(CAP_1.Text, Len(CAP_1.Text) - 2, 1) = "."
        ' Resetting to black before the test makes a box that was red from an earlier call go back
        ' to black once its new value is at least 1.
        CAP_1.ForeColor = Color.Black
        ' The test uses the unrounded value and is strictly below 1. So 1 stays black, while 0.996
        ' is shown as 1.00 yet still turns red.
        If Fatt_sic_Pali_Valle(1) < 1.0! Then CAP_1.ForeColor = Color.Red

        CAP_2.Text = Format(Fatt_sic_Pali_Valle(2), "###0.00")
        Mid(CAP_2.Text, Len(CAP_2.Text) - 2, 1) = "."
        CAP_2.ForeColor = Color.Black
        If Fatt_sic_Pali_Valle(2) < 1.0! Then CAP_2.ForeColor = Color.Red

        CAP_3.Text = Format(Fatt_sic_Pali_Valle(3), "###0.00")
        Mid(CAP_3.Text, Len(CAP_3.Text) - 2, 1) = "."
        CAP_3.ForeColor = Color.Black
        If Fatt_sic_Pali_Valle(3) < 1.0! Then CAP_3.ForeColor = Color.Red

        CAP_4.Text = Format(Fatt_sic_Pali_Valle(4), "###0.00")
        Mid(CAP_4.Text, Len(CAP_4.Text) - 2, 1) = "."
        CAP_4.ForeColor = Color.Black
        If Fatt_sic_Pali_Valle(4) < 1.0! Then CAP_4.ForeColor = Color.Red

        CAP_5.Text = Format(Fatt_sic_Pali_Valle(5), "###0.00")
        Mid(CAP_5.Text, Len(CAP_5.Text) - 2, 1) = "."
        CAP_5.ForeColor = Color.Black
        If Fatt_sic_Pali_Valle(5) < 1.0! Then CAP_5.ForeColor = Color.Red


        CAP_6.Text = Format(Fatt_sic_Pali_Valle(6), "###0.00")
        Mid(CAP_6.Text, Len(CAP_6.Text) - 2, 1) = "."
        CAP_6.ForeColor = Color.Black
        If Fatt_sic_Pali_Valle(6) < 1.0! Then CAP_6.ForeColor = Color.Red

        CAP_7.Text = Format(Fatt_sic_Pali_Valle(7), "###0.00")
        Mid(CAP_7.Text, Len(CAP_7.Text) - 2, 1) = "."
        CAP_7.ForeColor = Color.Black
        If Fatt_sic_Pali_Valle(7) < 1.0! Then CAP_7.ForeColor = Color.Red

        CAP_8.Text = Format(Fatt_sic_Pali_Valle(8), "###0.00")
        Mid(CAP_8.Text, Len(CAP_8.Text) - 2, 1) = "."
        CAP_8.ForeColor = Color.Black
        If Fatt_sic_Pali_Valle(8) < 1.0! Then CAP_8.ForeColor = Color.Red

        CAP_9.Text = Format(Fatt_sic_Pali_Valle(9), "###0.00")
        Mid(CAP_9.Text, Len(CAP_9.Text) - 2, 1) = "."
        CAP_9.ForeColor = Color.Black
        If Fatt_sic_Pali_Valle(9) < 1.0! Then CAP_9.ForeColor = Color.Red


    End Sub


    ''' <summary>
    ''' Same four steps as Riempie_Campi_CAPV, showing Fatt_sic_Pali_Monte(n) in Cap_mn for n from 1
    ''' to 9.
    ''' </summary>
    Public Sub Riempie_Campi_CAPM()

        Cap_m1.Text = Format(Fatt_sic_Pali_Monte(1), "###0.00")
        Mid(Cap_m1.Text, Len(Cap_m1.Text) - 2, 1) = "."
        Cap_m1.ForeColor = Color.Black
        If Fatt_sic_Pali_Monte(1) < 1.0! Then Cap_m1.ForeColor = Color.Red

        Cap_m2.Text = Format(Fatt_sic_Pali_Monte(2), "###0.00")
        Mid(Cap_m2.Text, Len(Cap_m2.Text) - 2, 1) = "."
        Cap_m2.ForeColor = Color.Black
        If Fatt_sic_Pali_Monte(2) < 1.0! Then Cap_m2.ForeColor = Color.Red

        Cap_m3.Text = Format(Fatt_sic_Pali_Monte(3), "###0.00")
        Mid(Cap_m3.Text, Len(Cap_m3.Text) - 2, 1) = "."
        Cap_m3.ForeColor = Color.Black
        If Fatt_sic_Pali_Monte(3) < 1.0! Then Cap_m3.ForeColor = Color.Red

        Cap_m4.Text = Format(Fatt_sic_Pali_Monte(4), "###0.00")
        Mid(Cap_m4.Text, Len(Cap_m4.Text) - 2, 1) = "."
        Cap_m4.ForeColor = Color.Black
        If Fatt_sic_Pali_Monte(4) < 1.0! Then Cap_m4.ForeColor = Color.Red

        Cap_m5.Text = Format(Fatt_sic_Pali_Monte(5), "###0.00")
        Mid(Cap_m5.Text, Len(Cap_m5.Text) - 2, 1) = "."
        Cap_m5.ForeColor = Color.Black
        If Fatt_sic_Pali_Monte(5) < 1.0! Then Cap_m5.ForeColor = Color.Red


        Cap_m6.Text = Format(Fatt_sic_Pali_Monte(6), "###0.00")
        Mid(Cap_m6.Text, Len(Cap_m6.Text) - 2, 1) = "."
        Cap_m6.ForeColor = Color.Black
        If Fatt_sic_Pali_Monte(6) < 1.0! Then Cap_m6.ForeColor = Color.Red

        Cap_m7.Text = Format(Fatt_sic_Pali_Monte(7), "###0.00")
        Mid(Cap_m7.Text, Len(Cap_m7.Text) - 2, 1) = "."
        Cap_m7.ForeColor = Color.Black
        If Fatt_sic_Pali_Monte(7) < 1.0! Then Cap_m7.ForeColor = Color.Red

        Cap_m8.Text = Format(Fatt_sic_Pali_Monte(8), "###0.00")
        Mid(Cap_m8.Text, Len(Cap_m8.Text) - 2, 1) = "."
        Cap_m8.ForeColor = Color.Black
        If Fatt_sic_Pali_Monte(8) < 1.0! Then Cap_m8.ForeColor = Color.Red

        Cap_m9.Text = Format(Fatt_sic_Pali_Monte(9), "###0.00")
        Mid(Cap_m9.Text, Len(Cap_m9.Text) - 2, 1) = "."
        Cap_m9.ForeColor = Color.Black
        If Fatt_sic_Pali_Monte(9) < 1.0! Then Cap_m9.ForeColor = Color.Red
    End Sub


    ''' <summary>
    ''' Same four steps again, showing Fatt_sic_Tirante(n) in TIRn for n from 1 to 9.
    ''' </summary>
    Public Sub Riempie_Campi_CAPT()

        TIR1.Text = Format(Fatt_sic_Tirante(1), "###0.00")
        Mid(TIR1.Text, Len(TIR1.Text) - 2, 1) = "."
        TIR1.ForeColor = Color.Black
        If Fatt_sic_Tirante(1) < 1.0! Then TIR1.ForeColor = Color.Red

        TIR2.Text = Format(Fatt_sic_Tirante(2), "###0.00")
        Mid(TIR2.Text, Len(TIR2.Text) - 2, 1) = "."
        TIR2.ForeColor = Color.Black
        If Fatt_sic_Tirante(2) < 1.0! Then TIR2.ForeColor = Color.Red

        TIR3.Text = Format(Fatt_sic_Tirante(3), "###0.00")
        Mid(TIR3.Text, Len(TIR3.Text) - 2, 1) = "."
        TIR3.ForeColor = Color.Black
        If Fatt_sic_Tirante(3) < 1.0! Then TIR3.ForeColor = Color.Red

        TIR4.Text = Format(Fatt_sic_Tirante(4), "###0.00")
        Mid(TIR4.Text, Len(TIR4.Text) - 2, 1) = "."
        TIR4.ForeColor = Color.Black
        If Fatt_sic_Tirante(4) < 1.0! Then TIR4.ForeColor = Color.Red

        TIR5.Text = Format(Fatt_sic_Tirante(5), "###0.00")
        Mid(TIR5.Text, Len(TIR5.Text) - 2, 1) = "."
        TIR5.ForeColor = Color.Black
        If Fatt_sic_Tirante(5) < 1.0! Then TIR5.ForeColor = Color.Red

        TIR6.Text = Format(Fatt_sic_Tirante(6), "###0.00")
        Mid(TIR6.Text, Len(TIR6.Text) - 2, 1) = "."
        TIR6.ForeColor = Color.Black
        If Fatt_sic_Tirante(6) < 1.0! Then TIR6.ForeColor = Color.Red

        TIR7.Text = Format(Fatt_sic_Tirante(7), "###0.00")
        Mid(TIR7.Text, Len(TIR7.Text) - 2, 1) = "."
        TIR7.ForeColor = Color.Black
        If Fatt_sic_Tirante(7) < 1.0! Then TIR7.ForeColor = Color.Red

        TIR8.Text = Format(Fatt_sic_Tirante(8), "###0.00")
        Mid(TIR8.Text, Len(TIR8.Text) - 2, 1) = "."
        TIR8.ForeColor = Color.Black
        If Fatt_sic_Tirante(8) < 1.0! Then TIR8.ForeColor = Color.Red

        TIR9.Text = Format(Fatt_sic_Tirante(9), "###0.00")
        Mid(TIR9.Text, Len(TIR9.Text) - 2, 1) = "."
        TIR9.ForeColor = Color.Black
        If Fatt_sic_Tirante(9) < 1.0! Then TIR9.ForeColor = Color.Red
    End Sub

#End Region


End Class
