Imports System.IO
Imports System.Linq

''' <summary>
''' The settings files the program writes and reads at start (Verifica_File_* and Leggi_File_*),
''' seen through the main window, its dialogs and the globals they fill.
''' </summary>
Public Class ImpostazioniTests

    ''' <summary>
    ''' Principale runs first, and the assertions after it read the files and globals it leaves
    ''' behind.
    ''' </summary>
    <Fact>
    Public Sub Avvio_scrive_e_rilegge_i_quattro_file()
        Principale()
        ' Each of the four settings paths must exist after Principale returns. The file name is
        ' passed as the assertion message, so a failure names the missing file.
        For Each nome In {File_ini, File_SIS_ini, File_PT_ini, File_CB_ini}
            Assert.True(File.Exists(Percorso(nome)), nome)
        Next
        ' The Single literals (1.3F and the rest) are compared exactly with the globals, so a
        ' factor read with different rounding or with another decimal separator fails. NTC08_A1_3
        ' is expected to be 0.0.
        Esegui(Sub()
                   Assert.Equal(1.3F, NTC18_A1_2)
                   Assert.Equal(0.8F, NTC18_A1_3)
                   Assert.Equal(0.0F, NTC08_A1_3)
                   Assert.Equal(1.25F, NTC18_M2_1)
                   Assert.Equal(1.4F, NTC18_M2_3)
                   Assert.Equal(1.4F, NTC08_R3_CapP)
                   Assert.Equal(1.15F, NTC18_R3_Rib)
                   Assert.Equal(1.2F, NTC18_R4_CapP)
                   Assert.Equal(1.1F, NTC18_Fs_Gstab)
                   Assert.Equal(0.5F, f_Rp)
                   Assert.Equal(4, N_tipologie)
                   Assert.Equal(1.0F, CSI2(1))
                   Assert.Equal(5, Num_Tipi_Suolo)
                   Assert.Equal("E", Tipo_Suolo(5))
                   ' The three Limite_BETA entries are compared as one array, so a single failure
                   ' shows all three; index 0 is not checked.
                   Assert.Equal({0.1F, 0.2F, 0.4F}, {Limite_BETA(1), Limite_BETA(2), Limite_BETA(3)})
                   Assert.Equal(0.29F, BETA(2, 1))
                   Assert.Equal(0.28F, BETA_GSTAB(3, 2))
                   Assert.Equal(0.38F, BETA_NTC18)
                   Assert.Equal(50.0F, Incr_Coeff_Betam_NTC18)
                   ' The description is compared with its inner spacing, so any change in the
                   ' padding of NC_Descrizioni(11) fails here.
                   Assert.Equal("Statica       EQU  (EQU + M1)", NC_Descrizioni(11))
               End Sub)
    End Sub

    <Fact>
    Public Sub Coeff_Parziali_mostra_i_valori_di_norma()
        Dim f = Principale()
        Esegui(Sub()
                   ' Normativa is set before Imposta_Coeff_Parziali_di_Norma so that the NTC18
                   ' factors are the ones loaded when the dialog opens through the menu.
                   Normativa = "NTC18"
                   Imposta_Coeff_Parziali_di_Norma()
                   f.Menu_Coeff.PerformClick()
                   ' DoEvents lets the click's handler show the dialog before OpenForms is
                   ' searched. Last() takes the most recently opened Form9.
                   Application.DoEvents()
                   Dim d = Application.OpenForms.OfType(Of Form9)().Last()
                   ' The boxes show two decimals with a point: NTC18_A1_2 = 1.3, checked in the
                   ' first test, appears in TB_A12 as "1.30".
                   Assert.Equal("0.90", d.TB_E1.Text)
                   Assert.Equal("1.30", d.TB_A12.Text)
                   Assert.Equal("0.80", d.TB_A13.Text)
                   Assert.Equal("1.25", d.TB_M21.Text)
                   Assert.Equal("1.10", d.TB_R32.Text)
                   Assert.Equal("1.20", d.TB_R41.Text)
                   Assert.Equal("1.10", d.TB_R25.Text)
                   ' The dialog is closed so that a later Last() over OpenForms does not find this
                   ' one.
                   d.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub File_modificato_dall_utente_letto_e_non_sovrascritto()
        Principale()
        Dim nome = Percorso(File_ini)
        ' The whole original text is kept so the Finally block can put the shared settings file
        ' back for other tests.
        Dim originale = File.ReadAllText(nome)
        Try
            Dim righe = File.ReadAllLines(nome)
            ' Line 45 is the NTC18 sliding row; its R3 factor is the third column.
            righe(44) = righe(44).Replace("1.10", "1.20")
            ' Only the "1.10" on that row becomes "1.20". The rest of the file is written back
            ' line by line.
            File.WriteAllLines(nome, righe)
            Dim modificato = File.ReadAllText(nome)
            Esegui(Sub()
                       ' The check runs before the read, in the same order as at start, on a file
                       ' that already exists and has been edited.
                       Verifica_File_Ini()
                       Leggi_File_ini()
                   End Sub)
            ' The whole text is compared, so any rewrite of the file by Verifica_File_Ini fails
            ' this line, even one with the same values.
            Assert.Equal(modificato, File.ReadAllText(nome))
            ' The 1.20 written into the file reaches NTC18_R3_Sciv, where the file had 1.10
            ' before.
            Esegui(Sub() Assert.Equal(1.2F, NTC18_R3_Sciv))
        Finally
            File.WriteAllText(nome, originale)
            ' Reading the restored file puts the globals back to 1.10 for tests that run later.
            Esegui(Sub() Leggi_File_ini())
        End Try
    End Sub

    <Fact>
    Public Sub Pali_e_Tiranti_elencano_tipologie_e_coefficienti()
        Dim f = Principale()
        Esegui(Sub()
                   ' The sample has no anchors: the dialog starts from the permanent type.
                   Apri(f, "impostazioni.inp")
                   f.MnuPali.PerformClick()
                   Application.DoEvents()
                   Dim d = Application.OpenForms.OfType(Of Form5)().Last()
                   ' Items are cast to strings so the arrays compare by text; the order of the
                   ' items is part of the expectation.
                   Assert.Equal({"Infissi", "Trivellati", "Elica continua"}, d.ComboBox1.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray())
                   Assert.Equal({"Provvisori", "Permanenti"}, d.ComboBox2.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray())
                   ' Replacing the comma makes the check independent of the current culture's
                   ' decimal separator.
                   Assert.Equal("1.20", d.LB_R3_Tir.Text.Replace(",", "."))
                   d.Close()

                   ' A factor read from a project file is a Single; the dialogs must find its button.
                   Dim x = Coeff_X, xt = Coeff_XT
                   Coeff_X = 1.6F
                   Dim p As New Form_PT
                   p.Show()
                   Assert.Equal("3 verticali", p.RB3.Text)
                   Assert.True(p.RB3.Checked)
                   p.Close()
                   Coeff_XT = 1.7F
                   Dim t As New Form_TIR
                   t.Show()
                   Assert.Equal("3 profili", t.RB3.Text)
                   Assert.True(t.RB3.Checked)
                   t.Close()
                   Coeff_X = x : Coeff_XT = xt
               End Sub)
    End Sub

    <Fact>
    Public Sub Tabelle_CA_nelle_unita_delle_etichette()
        Principale()
        Esegui(Sub()
                   Dim u = Units
                   Try
                       Units = 3
                       Imposta_Materiali_CA()
                       Assert.Contains(CLS_Fondazione, Tipo_CLS)
                       Assert.Equal(25.0F, fck_Fond)
                       Assert.Equal(30.0F, Rck_Elev)
                       Assert.Equal("Altro", Tipo_Acciaio(2))
                       Assert.Equal(450.0F, fyk_Acciaio)
                       ' 450 / 391.3 gives gamma_s ≈ 1.15, and 14.17 / 25 gives alfa_cc / gamma_c
                       ' ≈ 0.567. Both design values are checked to the stated number of decimals.
                       Assert.Equal(391.3, fyk_Acciaio / gamma_s, 1)
                       Assert.Equal(14.17, fck_Fond * alfa_cc / gamma_c, 2)
                       Units = 2
                       Imposta_Materiali_CA()
                       ' With Units = 2 the same tables hold ten times the Units = 3 figures: 250
                       ' instead of 25 for fck, and 4500 instead of 450 for the steel.
                       Assert.Equal(250.0F, fck_Fond)
                       Assert.Equal(4500.0F, Resistenze_Acciaio(1, 2))
                   Finally
                       ' Units is restored and the tables are rebuilt in Finally, so other tests
                       ' see the original units even if an assertion fails.
                       Units = u
                       Imposta_Materiali_CA()
                   End Try
               End Sub)
    End Sub

End Class
