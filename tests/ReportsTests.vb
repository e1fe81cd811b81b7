Imports System.Globalization
Imports System.Linq
Imports System.Text.RegularExpressions

''' <summary>
''' The detail writers of the resultants, of the Janbu factor and of the stem M-N-T section, and
''' the unsaved-changes check, run on a wall opened and solved as the menus do it.
''' </summary>
Public Class ReportsTests

    ''' <summary>
    ''' The sample wall with seismic coefficients and an anchor, and at-rest thrust as anchors need,
    ''' written as Salva_Dati writes it.
    ''' </summary>
    Private Shared Function Progetto_Sisma_Tirante() As String()
        ' The rows are copied into a list so that rows can be inserted without changing the shared
        ' Progetto.
        Dim r = Progetto.ToList()
        r(5) = " 3             1             2 "
        r(52) = "     0.1500"
        r(56) = "     0.0500"
        r(57) = "     0.0250"
        r(60) = "     1.00"
        r(62) = "     0.0500"
        r(63) = "     0.0250"
        ' InsertRange runs after the edits at 52 to 63, so those indices refer to the rows before
        ' the shift. The five new rows go in at 60, which moves the row just set to 1.00 from 60
        ' to 65.
        r.InsertRange(60, {"     1.20     3.00     15.00     2.00     50.00", " 1 ", "     1.80", "     300.00", "     166.67"})
        ' Row 59 comes before the insertion point, so its index is the same after the insert.
        r(59) = " 1 "
        Return r.ToArray()
    End Function

    ''' <summary>The number after "label =" in the text, as written with two decimals.</summary>
    Private Shared Function Valore(testo As String, etichetta As String) As Double
        ' The pattern needs a dot with digits on both sides, so an integer or a comma-separated
        ' value does not match. The label is escaped because it may hold regex characters.
        Dim m = Regex.Match(testo, Regex.Escape(etichetta) & "\s*=\s*(-?[0-9]+\.[0-9]+)")
        Assert.True(m.Success, etichetta & " non trovato")
        ' InvariantCulture parses the dot that the pattern requires, whatever the machine's
        ' culture.
        Return Double.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub Dettagli_risultanti_hanno_le_somme_del_calcolo()
        Dim f = Apri_E_Calcola(Progetto_Sisma_Tirante())
        Esegui(Sub()
                   Assert.Equal(1, Calcolato)
                   f.Comb1.Checked = True
                   f.ChB_Ris.Checked = True
                   f.BT_Dettagli.PerformClick()
                   Dim testo = Scritta_Dettagli
                   Assert.Contains("DETTAGLIO CALCOLO RISULTANTE SUL PIANO DI FONDAZIONE", testo)
                   Assert.Contains("Tirante di ancoraggio", testo)
                   ' Both sides are rounded to two decimals and compared to two digits, so a
                   ' report value of 123.46 matches a computed 123.456.
                   Assert.Equal(Math.Round(RISULTANTE_V(1), 2), Valore(testo, "Risultante verticale      V"), 2)
                   Assert.Equal(Math.Round(RISULTANTE_H(1), 2), Valore(testo, "Risultante orizzontale    H"), 2)
                   Assert.Equal(Math.Round(MOM_RIBALTANTE(1), 2), Valore(testo, "Momento ribaltante        Mrib"), 2)
                   Assert.Equal(Math.Round(MOM_STABILIZZANTE(1), 2), Valore(testo, "Momento stabilizzante     Mstab"), 2)
                   ' In a seismic combination the F_Vd and F_Hd columns of the rows add up to the
                   ' resultants.
                   Dim righe = Scrivi_calcolo_RISULTANTI(4).Split({vbCrLf}, StringSplitOptions.None)
                   Dim sv As Double = 0, sh As Double = 0
                   For Each r In righe
                       ' A data row is longer than 60 characters, is not the SOMMA total and ends
                       ' in a two-decimal number. Headers and blank lines fail one of these tests.
                       If r.Length > 60 AndAlso Not r.StartsWith("SOMMA") AndAlso Regex.IsMatch(r, "[0-9]\.[0-9][0-9]$") Then
                           ' The columns are cut from the right end: 10 characters starting 53
                           ' from the end for F_Vd, and 9 starting 43 from the end for F_Hd. This
                           ' holds however long the row's left-hand text is.
                           sv += Double.Parse(r.Substring(r.Length - 53, 10), CultureInfo.InvariantCulture)
                           sh += Double.Parse(r.Substring(r.Length - 43, 9), CultureInfo.InvariantCulture)
                       End If
                   Next
                   ' The 0.1 margin covers each row having been printed to two decimals before the
                   ' sum.
                   Assert.InRange(sv, RISULTANTE_V(4) - 0.1, RISULTANTE_V(4) + 0.1)
                   Assert.InRange(sh, RISULTANTE_H(4) - 0.1, RISULTANTE_H(4) + 0.1)
                   ' ToList copies the open forms first, because closing a form removes it from
                   ' OpenForms while the loop runs.
                   For Each w In Application.OpenForms.OfType(Of Form10)().ToList()
                       w.Close()
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub Dettaglio_Janbu_ha_le_forze_e_il_fattore_del_calcolo()
        Dim f = Apri_E_Calcola(Progetto_Sisma_Tirante())
        Esegui(Sub()
                   ' The GStab menu and the Janbu radio are set before the solve; Calcolato_Gstab
                   ' then confirms that the stability solve ran.
                   f.Menu_GStab.PerformClick()
                   f.RB_Janbu.PerformClick()
                   f.MenuSolve.PerformClick()
                   Assert.True(Calcolato_Gstab)
                   For Each nc In {2, 4, 5}
                       Dim i = i_c_min_janbu(nc), j = j_c_min_janbu(nc)
                       ' The assertions that follow read the Mrib_* and Mstab_* globals left by
                       ' this call, at the (i, j) point stored for combination nc.
                       Dim testo = Scrivi_Dettaglio_Fs_JANBU(i, j, nc)
                       Assert.Equal(0.0F, Mrib_3)
                       Assert.NotEqual(0.0F, Mstab_4)
                       Assert.Equal(FSCIV_Janbu(i, j, nc), Mrib_1 + Mrib_2, 3)
                       Assert.Equal(FSTAB_Janbu(i, j, nc), Mstab_1 + Mstab_2 + Mstab_3 + Mstab_4, 3)
                       ' Fs is the sum of the stabilising terms over the sum of the driving terms:
                       ' sums of 30 and 20 give 1.5. Mrib_3 is asserted to be 0, so only two
                       ' driving terms count.
                       Assert.Equal(FsMin_Janbu(nc), (Mstab_1 + Mstab_2 + Mstab_3 + Mstab_4) / (Mrib_1 + Mrib_2), 3)
                       Assert.Contains("Fs = F_STAB/F_SCIV", testo)
                   Next
                   f.Comb2.Checked = True
                   f.ChB_Fs.Checked = True
                   f.BT_Dettagli.PerformClick()
                   Assert.Contains("FORZE LUNGO LA SUPERFICIE DI SCIVOLAMENTO", Scritta_Dettagli)
                   For Each w In Application.OpenForms.OfType(Of Form10)().ToList()
                       w.Close()
                   Next
                   f.Menu_GStab.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub Dettaglio_sezione_elevazione_ha_M_N_T_della_sezione()
        Apri_E_Calcola(Progetto_Sisma_Tirante())
        Esegui(Sub()
                   ' Setting Calcola_MNT and calling Calcola_MNT_Elevazione directly fills the
                   ' section arrays without the MNT check box.
                   Calcola_MNT = 1
                   Calcola_MNT_Elevazione()
                   Dim k = N_Tot_Sezioni \ 2
                   ' The writer reports the section stored in nro_sezione_trovata. k is the middle
                   ' section: 20 sections give 10.
                   nro_sezione_trovata = k
                   For Each nc In {1, 4}
                       Dim testo = Scrivi_Dettaglio_Calcolo_MNT_ELEVAZIONE(nc)
                       Assert.Equal(Math.Round(MOM_Sez(k, nc), 2), Valore(testo, "Momento Flettente:  M"), 2)
                       Assert.Equal(Math.Round(N_Sez(k, nc), 2), Valore(testo, "Forza Assiale:      N"), 2)
                       Assert.Equal(Math.Round(TGL_Sez(k, nc), 2), Valore(testo, "Forza di Taglio:    T"), 2)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub Dati_cambiati_solo_dopo_una_modifica()
        Apri_E_Calcola()
        Esegui(Sub()
                   Verifica_Dati_Cambiati()
                   Assert.False(Dati_cambiati)
                   ' After a fresh open and solve nothing counts as changed. Adding 5 to Sovra
                   ' must make the check report a change.
                   Sovra = Sovra + 5
                   Verifica_Dati_Cambiati()
                   Assert.True(Dati_cambiati)
                   ' Sovra gets its loaded value back for later tests.
                   Sovra = Sovra - 5
               End Sub)
    End Sub

End Class
