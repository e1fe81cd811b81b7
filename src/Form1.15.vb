' Builds a plain-text detail report for one load combination when the details button is clicked,
' and shows it in a new Form10. The handler reads form-wide state, such as calculation flags,
' stored result index arrays, the selected combination radio button and the section check boxes.
' It appends the text returned by many Scrivi_ and Output_ routines into one string. When either
' global stability flag is set, the stability report replaces the wall report entirely and the
' handler returns early. Otherwise the wall report is assembled in a fixed order: masses, earth
' pressures, water, anchors, resultants, verifications and MNT actions. In both paths the finished
' text is written to Scritta_Dettagli before Form10.Show is called.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does no calculation itself. Each section is text produced by a routine that takes at most
    ''' the combination number or a pair of surface indices, so the report reflects whatever results
    ''' are already held in form state when the button is pressed. Only the global stability path
    ''' and Metodo_Calcolo = 1 open the window.
    ''' </summary>
    Private Sub BT_Dettagli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Dettagli.Click

        ' Num_comb is the selected combination, 1 to 9, and is passed to every per-combination
        ' routine below. tipo encodes the structure type and is used only by the verification
        ' section.
        Dim Num_comb As Integer, tipo As Integer
        ' Testo accumulates the whole report. Sections are appended with both & and +, which do
        ' the same concatenation when both operands are strings.
        Dim Testo As String

        'abilitazione
        Dim Form10 As New Form10

        ' Maps the two 0/1 flags to tipo = 1 + i_micro + 2 * i_tiranti; for example, i_micro = 0
        ' and i_tiranti = 1 give 3. If either flag holds any value other than 0 or 1, no branch
        ' matches and tipo keeps its default of 0. In that case the verification section later
        ' writes only its common header.
        If i_micro = 0 And i_tiranti = 0 Then
            tipo = 1
        ElseIf i_micro = 1 And i_tiranti = 0 Then
            tipo = 2
        ElseIf i_micro = 0 And i_tiranti = 1 Then
            tipo = 3
        ElseIf i_micro = 1 And i_tiranti = 1 Then
            tipo = 4
        End If

        ' The checks run in order and each one overwrites the last, so if several buttons report
        ' Checked the highest number wins. If none does, Num_comb stays 0 and is passed on as is,
        ' which also satisfies every Num_comb <= 7 test further down.
        If Comb1.Checked = True Then Num_comb = 1
        If Comb2.Checked = True Then Num_comb = 2
        If Comb3.Checked = True Then Num_comb = 3
        If Comb4.Checked = True Then Num_comb = 4
        If Comb5.Checked = True Then Num_comb = 5
        If Comb6.Checked = True Then Num_comb = 6
        If Comb7.Checked = True Then Num_comb = 7
        If Comb8.Checked = True Then Num_comb = 8
        If Comb9.Checked = True Then Num_comb = 9

        '***************************************
        '*                                     *
        '*    VERIFICHE DI STABILITA' GLOBALE  *
        '*                                     *
        '***************************************
        If Modalita_Gstab = False And Input_Gstab = False Then
        Else
            ' Reached when either stability flag is set. From here the handler builds only the
            ' stability report and leaves through Exit Sub, so none of the wall sections after the
            ' Select Case are produced in the same click.
            If Modalita_Gstab = True Or Input_Gstab = True Then
                ' Reset before the banner so the stability report starts from an empty string.
                Testo = ""
                Testo = Testo & "*******************************************************************" & vbNewLine
                Testo = Testo & "****                                                           ****" & vbNewLine
                Testo = Testo & "****              VERIFICHE DI STABILITA' GLOBALE              ****" & vbNewLine
                Testo = Testo & "****                                                           ****" & vbNewLine
                Testo = Testo & "*******************************************************************" & vbNewLine

                ' The method titles are all printed up front under the banner, one per enabled
                ' Vedi_ flag, before the combination heading. The per-method detail blocks further
                ' down follow the same order: Fellenius, Bishop, Janbu.
                If Vedi_Fellenius = True Then
                    Testo = Testo & vbNewLine
                    Testo = Testo & vbNewLine
                    Testo = Testo & "METODO DI FELLENIUS:" & vbNewLine
                    Testo = Testo & "-------------------------------------------------------------------" & vbNewLine
                End If

                If Vedi_Bishop = True Then
                    Testo = Testo & vbNewLine
                    Testo = Testo & vbNewLine
                    Testo = Testo & "METODO DI BISHOP:" & vbNewLine
                    Testo = Testo & "-------------------------------------------------------------------" & vbNewLine
                End If

                If Vedi_Janbu = True Then
                    Testo = Testo & vbNewLine
                    Testo = Testo & vbNewLine
                    Testo = Testo & "METODO DI JANBU:" & vbNewLine
                    Testo = Testo & "-------------------------------------------------------------------" & vbNewLine
                End If

                Testo = Testo & vbNewLine
                Testo = Testo & vbNewLine

                ' Format with "#" prints the integer without padding, so combination 4 gives
                ' "COMBINAZIONE DI CARICO N. 4: " followed by Comb_Description(4). A value of 0
                ' prints no digit at all, because "#" shows no leading zeros.
                Testo = Testo & "COMBINAZIONE DI CARICO N. " & Format(Num_comb, "#") & ": " & Comb_Description(Num_comb) & vbNewLine
                Testo = Testo & "=====================================================" & vbNewLine

                ' Curve geometry is written once for the combination, not once per method, so it
                ' appears a single time however many Vedi_ flags are set.
                If ChB_Mg.Checked = True Then
                    Testo = Testo & vbNewLine
                    Testo = Testo & vbNewLine
                    Testo = Testo & vbNewLine
                    Testo = Testo & vbNewLine
                    Testo = Testo + Scrivi_geometria_Curve(Num_comb)
                End If

                ' Per-method detail is skipped entirely unless slice geometry, safety-factor
                ' detail or both are requested. Each method then indexes its own pair of arrays
                ' with Num_comb, so each method's detail refers to the surface stored for that
                ' method.
                If ChB_Con.Checked = True Or ChB_Fs.Checked = True Then
                    If Vedi_Fellenius = True Then
                        Testo = Testo & vbNewLine
                        Testo = Testo & vbNewLine
                        Testo = Testo & "Superficie di scivolamento con Fsmin" & vbNewLine
                        Testo = Testo & "-------------------------------------------------------------------" & vbNewLine
                        Testo = Testo & vbNewLine

                        If ChB_Con.Checked = True Then
                            Testo = Testo & vbNewLine
                            ' The pair i_c_min_fellenius(Num_comb), j_c_min_fellenius(Num_comb)
                            ' selects the surface whose slices are listed. The same pair is reused
                            ' for the safety-factor lines below, so both parts describe one
                            ' surface.
                            Testo = Testo + Scrivi_geometria_Conci(i_c_min_fellenius(Num_comb), j_c_min_fellenius(Num_comb))
                        End If

                        If ChB_Fs.Checked = True Then
                            Testo = Testo & vbNewLine
                            ' For Fellenius the safety-factor detail is two parts written in
                            ' sequence, Scrivi_MRIB and then Scrivi_MSTAB_FELLENIUS, both for the
                            ' same surface and combination.
                            Testo = Testo + Scrivi_MRIB(i_c_min_fellenius(Num_comb), j_c_min_fellenius(Num_comb), Num_comb)
                            Testo = Testo + Scrivi_MSTAB_FELLENIUS(i_c_min_fellenius(Num_comb), j_c_min_fellenius(Num_comb), Num_comb)
                        End If
                    End If

                    If Vedi_Bishop = True Then
                        Testo = Testo & vbNewLine
                        Testo = Testo & vbNewLine
                        Testo = Testo & vbNewLine
                        ' Unlike Fellenius, Bishop first lists its iterations for the selected
                        ' surface. This listing is written whenever Vedi_Bishop is set and either
                        ' check box is ticked, even if only ChB_Con is.
                        Testo = Testo + Scrivi_Iterazioni_BISHOP(i_c_min_bishop(Num_comb), j_c_min_bishop(Num_comb), Num_comb)
                        Testo = Testo & vbNewLine
                        Testo = Testo & vbNewLine
                        Testo = Testo & "Superficie di scivolamento con Fsmin" & vbNewLine
                        Testo = Testo & "-------------------------------------------------------------------" & vbNewLine
                        Testo = Testo & vbNewLine

                        If ChB_Con.Checked = True Then
                            Testo = Testo & vbNewLine
                            Testo = Testo + Scrivi_geometria_Conci(i_c_min_bishop(Num_comb), j_c_min_bishop(Num_comb))
                        End If

                        If ChB_Fs.Checked = True Then
                            Testo = Testo & vbNewLine
                            Testo = Testo + Scrivi_MRIB(i_c_min_bishop(Num_comb), j_c_min_bishop(Num_comb), Num_comb)
                            ' Bishop shares Scrivi_MRIB with Fellenius and differs only in the
                            ' second part, Scrivi_MSTAB_BISHOP.
                            Testo = Testo + Scrivi_MSTAB_BISHOP(i_c_min_bishop(Num_comb), j_c_min_bishop(Num_comb), Num_comb)
                        End If
                    End If

                    If Vedi_Janbu = True Then
                        Testo = Testo & vbNewLine
                        Testo = Testo & vbNewLine
                        Testo = Testo & vbNewLine
                        ' Janbu also prints its iterations first, under the same conditions as
                        ' Bishop, using its own i_c_min_janbu and j_c_min_janbu pair.
                        Testo = Testo + Scrivi_Iterazioni_JANBU(i_c_min_janbu(Num_comb), j_c_min_janbu(Num_comb), Num_comb)
                        Testo = Testo & vbNewLine
                        Testo = Testo & vbNewLine
                        Testo = Testo & "Superficie di scivolamento con Fsmin" & vbNewLine
                        Testo = Testo & "-------------------------------------------------------------------" & vbNewLine
                        Testo = Testo & vbNewLine

                        If ChB_Con.Checked = True Then
                            Testo = Testo & vbNewLine
                            Testo = Testo + Scrivi_geometria_Conci(i_c_min_janbu(Num_comb), j_c_min_janbu(Num_comb))
                        End If

                        If ChB_Fs.Checked = True Then
                            Testo = Testo & vbNewLine
                            ' Janbu's safety-factor detail comes from a single routine,
                            ' Scrivi_Dettaglio_Fs_JANBU, instead of the Scrivi_MRIB plus
                            ' Scrivi_MSTAB pair used by the other two methods.
                            Testo = Testo + Scrivi_Dettaglio_Fs_JANBU(i_c_min_janbu(Num_comb), j_c_min_janbu(Num_comb), Num_comb)
                        End If
                    End If
                End If
                ' The text is stored in Scritta_Dettagli before Form10 is shown. Exit Sub then
                ' ends the handler, so the wall report code below cannot replace it.
                Scritta_Dettagli = Testo
                Form10.Show()
                Exit Sub
            End If
        End If

        ' Only case 1 builds a wall report. Case 2 shows a message instead, and any other
        ' Metodo_Calcolo value leaves the handler without showing anything.
        Select Case Metodo_Calcolo
            Case 1
                ' Unlike the stability path, no banner is written here; the report starts directly
                ' with whichever sections are ticked.
                Testo = ""

                ' Wall areas come first. Each section adds its own trailing blank lines so that
                ' consecutive sections stay separated in the final text.
                If ChB_MM.Checked = True Then
                    Testo = Testo + Scrivi_Aree_Muro() : Testo = Testo & vbNewLine
                    Testo = Testo & vbNewLine
                End If

                If ChB_MT.Checked = True Then
                    ' Soil masses on the wall are listed only when at least one soil area exists,
                    ' so with no areas nothing is added here even if ChB_MT is ticked.
                    If Num_Aree_Terreno > 0 Then
                        Testo = Testo + Scrivi_Masse_Terreno_su_Muro() : Testo = Testo & vbNewLine
                        Testo = Testo & vbNewLine
                    End If

                    ' Soil on the foundation is written only when both front soil and soil on the
                    ' foundation are considered and at least one such area exists.
                    If Considera_Terreno_Anteriore = True And Considera_Terreno_Su_Fondazione = True Then
                        If Num_Aree_TerrenoA > 0 Then
                            Testo = Testo + Scrivi_Masse_Terreno_su_Fondazione() : Testo = Testo & vbNewLine
                            Testo = Testo & vbNewLine
                        End If
                    End If
                End If

                ' Spinte_ko selects active (0) or at-rest (1) earth-pressure output. Any other
                ' value skips the whole earth-pressure part, while the water, anchor, resultant,
                ' verification and MNT sections below still run.
                Select Case Spinte_ko
                    Case 0 'ka

                        ' Combinations 1, 3, 4 and 5 use the M1 set. Combination 3 also appears in
                        ' the M2 list below, and Normativa decides which set it gets. With "NTC18"
                        ' it passes the tests here and fails the "NTC08" tests in the M2 block;
                        ' with "NTC08" the reverse happens. Any other Normativa value gives
                        ' combination 3 no M1 or M2 content.
                        If Num_comb = 1 Or Num_comb = 3 Or Num_comb = 4 Or Num_comb = 5 Then
                            If ChB_PG.Checked = True Then
                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC18") Then
                                    Testo = Testo + Scrivi_ParamGeo_M1()
                                End If
                                ' These two blank lines sit outside the Normativa test, so they
                                ' are added for combination 3 even when its M1 parameters are not
                                ' written, for example under "NTC08".
                                Testo = Testo & vbNewLine
                                Testo = Testo & vbNewLine
                            End If

                            If ChB_Ka.Checked = True Then
                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC18") Then
                                    Testo = Testo + Scrivi_intestazione_ka() : Testo = Testo + Scrivi_ka_M1()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine
                                End If
                                ' Passive coefficients are written only when both front soil and
                                ' passive resistance are considered. This same pair of flags gates
                                ' each passive or downstream earth-pressure section in both the ka
                                ' and ko branches; the downstream water sections later are not
                                ' gated by it.
                                If Considera_Terreno_Anteriore = True And Considera_Resistenza_Passiva = True Then
                                    If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC18") Then
                                        Testo = Testo + Scrivi_intestazione_kp() : Testo = Testo + Scrivi_kp_M1()
                                        Testo = Testo & vbNewLine
                                        Testo = Testo & vbNewLine
                                    End If
                                End If
                            End If

                            ' ChB_Seff covers both the stress tables and the per-combination
                            ' pressure tables. Only the pressure routines receive the combination
                            ' number; the stress routines take no argument.
                            If ChB_Seff.Checked = True Then
                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC18") Then
                                    Testo = Testo + Scrivi_Tens_ka_Terreno_M1()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo + Scrivi_Tens_ka_Sovra_M1()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine
                                End If

                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC18") Then
                                    Testo = Testo + Scrivi_Intestazione_pressioni_ka()
                                    ' The same pressure routine is called again from the M2 block
                                    ' below, and Num_comb is the only argument it receives in
                                    ' either call.
                                    Testo = Testo + Scrivi_PRESSIONI_Combinazioni_ka(Num_comb)
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine
                                End If

                                If Considera_Terreno_Anteriore = True And Considera_Resistenza_Passiva = True Then
                                    If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC18") Then
                                        Testo = Testo + Scrivi_Tens_kp_Terreno_M1()
                                        Testo = Testo & vbNewLine
                                        Testo = Testo + Scrivi_Tens_kp_Sovra_M1()
                                        Testo = Testo & vbNewLine
                                        Testo = Testo & vbNewLine
                                    End If

                                    If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC18") Then
                                        Testo = Testo + Scrivi_Intestazione_pressioni_kp()
                                        Testo = Testo + Scrivi_PRESSIONI_Combinazioni_kp(Num_comb)
                                        Testo = Testo & vbNewLine
                                        Testo = Testo & vbNewLine
                                    End If
                                End If
                            End If
                        End If

                        ' Combinations 2, 3, 6 and 7 use the M2 set. Here the blank lines are
                        ' inside the Normativa test, so an excluded combination 3 adds nothing at
                        ' all.
                        If Num_comb = 2 Or Num_comb = 3 Or Num_comb = 6 Or Num_comb = 7 Then
                            If ChB_PG.Checked = True Then
                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC08") Then
                                    Testo = Testo + Scrivi_ParamGeo_M2()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine
                                End If
                            End If

                            If ChB_Ka.Checked = True Then
                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC08") Then
                                    Testo = Testo + Scrivi_intestazione_ka() : Testo = Testo + Scrivi_ka_M2()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine
                                End If

                                If Considera_Terreno_Anteriore = True And Considera_Resistenza_Passiva = True Then
                                    If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC08") Then
                                        Testo = Testo + Scrivi_intestazione_kp() : Testo = Testo + Scrivi_kp_M2()
                                        Testo = Testo & vbNewLine
                                        Testo = Testo & vbNewLine
                                    End If
                                End If
                            End If

                            If ChB_Seff.Checked = True Then
                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC08") Then
                                    Testo = Testo + Scrivi_Tens_ka_Terreno_M2()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo + Scrivi_Tens_ka_Sovra_M2()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine
                                End If

                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC08") Then
                                    Testo = Testo + Scrivi_Intestazione_pressioni_ka()
                                    Testo = Testo + Scrivi_PRESSIONI_Combinazioni_ka(Num_comb)
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine
                                End If

                                If Considera_Terreno_Anteriore = True And Considera_Resistenza_Passiva = True Then
                                    If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC08") Then
                                        Testo = Testo + Scrivi_Tens_kp_Terreno_M2()
                                        Testo = Testo & vbNewLine
                                        Testo = Testo + Scrivi_Tens_kp_Sovra_M2()
                                        Testo = Testo & vbNewLine
                                        Testo = Testo & vbNewLine
                                    End If

                                    If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC08") Then
                                        Testo = Testo + Scrivi_Intestazione_pressioni_kp()
                                        Testo = Testo + Scrivi_PRESSIONI_Combinazioni_kp(Num_comb)
                                        Testo = Testo & vbNewLine
                                        Testo = Testo & vbNewLine
                                    End If
                                End If
                            End If
                        End If

                        ' Combinations 8 and 9 use the M1 parameters and the _RIB variants of the
                        ' coefficient, stress and pressure routines. They have no Normativa test,
                        ' so their output is chosen the same way under either value.
                        If Num_comb = 8 Or Num_comb = 9 Then
                            If ChB_PG.Checked = True Then
                                Testo = Testo + Scrivi_ParamGeo_M1()
                                Testo = Testo & vbNewLine
                                Testo = Testo & vbNewLine
                            End If

                            If ChB_Ka.Checked = True Then
                                Testo = Testo + Scrivi_intestazione_ka() : Testo = Testo + Scrivi_ka_M1_RIB()
                                Testo = Testo & vbNewLine
                                Testo = Testo & vbNewLine

                                If Considera_Terreno_Anteriore = True And Considera_Resistenza_Passiva = True Then
                                    Testo = Testo + Scrivi_intestazione_kp() : Testo = Testo + Scrivi_kp_M1_RIB()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine
                                End If
                            End If

                            If ChB_Seff.Checked = True Then
                                Testo = Testo + Scrivi_Tens_ka_Terreno_M1_RIB()
                                Testo = Testo & vbNewLine
                                Testo = Testo + Scrivi_Tens_ka_Sovra_M1_RIB()
                                Testo = Testo & vbNewLine
                                Testo = Testo & vbNewLine

                                Testo = Testo + Scrivi_Intestazione_pressioni_ka_RIB()
                                Testo = Testo + Scrivi_PRESSIONI_Combinazioni_ka_RIB(Num_comb)
                                Testo = Testo & vbNewLine
                                Testo = Testo & vbNewLine

                                If Considera_Terreno_Anteriore = True And Considera_Resistenza_Passiva = True Then
                                    Testo = Testo + Scrivi_Tens_kp_Terreno_M1_RIB()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo + Scrivi_Tens_kp_Sovra_M1_RIB()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine

                                    Testo = Testo + Scrivi_Intestazione_pressioni_kp_RIB()
                                    Testo = Testo + Scrivi_PRESSIONI_Combinazioni_kp_RIB(Num_comb)
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine
                                End If
                            End If
                        End If

                        ' Force tables are split by combination: Num_comb up to 7 (including 0
                        ' when no combination is selected) uses the standard routine, while 8 and
                        ' 9 use the _RIB one. Both cases share the same header routine.
                        If ChB_FT.Checked = True Then
                            If Num_comb <= 7 Then
                                Testo = Testo + Scrivi_Intestazione_FORZE_ka()
                                Testo = Testo + Scrivi_FORZE_Combinazioni_ka(Num_comb)
                            End If

                            If Num_comb = 8 Or Num_comb = 9 Then
                                Testo = Testo + Scrivi_Intestazione_FORZE_ka()
                                Testo = Testo + Scrivi_FORZE_Combinazioni_ka_RIB(Num_comb)
                            End If

                            ' The downstream passive forces follow the same split, under the
                            ' front-soil and passive-resistance flags.
                            If Considera_Terreno_Anteriore = True And Considera_Resistenza_Passiva = True Then
                                If Num_comb <= 7 Then
                                    Testo = Testo + Scrivi_Intestazione_FORZE_kp_VALLE()
                                    Testo = Testo + Scrivi_FORZE_Combinazioni_kp_VALLE(Num_comb)
                                End If

                                If Num_comb = 8 Or Num_comb = 9 Then
                                    Testo = Testo + Scrivi_Intestazione_FORZE_kp_VALLE()
                                    Testo = Testo + Scrivi_FORZE_Combinazioni_kp_VALLE_RIB(Num_comb)
                                End If
                            End If
                        End If

                    ' The at-rest branch mirrors the active one but has no passive coefficient.
                    ' The downstream side appears only as ko stress and pressure tables, and there
                    ' is no separate block for combinations 8 and 9.
                    Case 1 'Ko

                        If Num_comb = 1 Or Num_comb = 3 Or Num_comb = 4 Or Num_comb = 5 Then

                            If ChB_PG.Checked = True Then
                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC18") Then
                                    Testo = Testo + Scrivi_ParamGeo_M1()
                                End If
                                Testo = Testo & vbNewLine
                                Testo = Testo & vbNewLine
                            End If

                            If ChB_Ka.Checked = True Then
                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC18") Then
                                    ' In this branch ChB_Ka selects the at-rest coefficients from
                                    ' Scrivi_ko_M1 rather than an active coefficient.
                                    Testo = Testo + Scrivi_ko_M1()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine
                                End If
                            End If

                            If ChB_Seff.Checked = True Then
                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC18") Then
                                    Testo = Testo + Scrivi_intestazione_Tensioni_ko_Monte()
                                    Testo = Testo + Scrivi_Tens_ko_Terreno_M1()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo + Scrivi_Tens_ko_Sovra_M1()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine
                                End If

                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC18") Then
                                    Testo = Testo + Scrivi_Intestazione_pressioni_ko()
                                    ' No blank lines follow the ko pressure table, unlike in the
                                    ' ka branch, so the next section starts immediately after it.
                                    Testo = Testo + Scrivi_PRESSIONI_Combinazioni_ko(Num_comb)
                                End If

                                If Considera_Terreno_Anteriore = True And Considera_Resistenza_Passiva = True Then
                                    If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC18") Then
                                        Testo = Testo + Scrivi_intestazione_Tensioni_ko_Valle()
                                        Testo = Testo + Scrivi_Tens_koV_Terreno_M1()
                                        Testo = Testo & vbNewLine
                                        Testo = Testo + Scrivi_Tens_koV_Sovra_M1()
                                        Testo = Testo & vbNewLine
                                        Testo = Testo & vbNewLine
                                    End If

                                    If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC18") Then
                                        Testo = Testo + Scrivi_Intestazione_pressioni_ko_VALLE()
                                        ' The extra parentheses around Num_comb make Visual Basic
                                        ' pass a copy of the expression, so even a ByRef parameter
                                        ' cannot change the caller's combination number.
                                        Testo = Testo + Scrivi_PRESSIONI_VALLE_Combinazioni_ko((Num_comb))
                                    End If
                                End If
                            End If

                        End If

                        If Num_comb = 2 Or Num_comb = 3 Or Num_comb = 6 Or Num_comb = 7 Then

                            If ChB_PG.Checked = True Then
                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC08") Then
                                    Testo = Testo + Scrivi_ParamGeo_M2()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine
                                End If
                            End If

                            If ChB_Ka.Checked = True Then
                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC08") Then
                                    Testo = Testo + Scrivi_ko_M2()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine
                                End If
                            End If

                            If ChB_Seff.Checked = True Then
                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC08") Then
                                    Testo = Testo + Scrivi_intestazione_Tensioni_ko_Monte()
                                    Testo = Testo + Scrivi_Tens_ko_Terreno_M2()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo + Scrivi_Tens_ko_Sovra_M2()
                                    Testo = Testo & vbNewLine
                                    Testo = Testo & vbNewLine
                                End If

                                If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC08") Then
                                    Testo = Testo + Scrivi_Intestazione_pressioni_ko()
                                    Testo = Testo + Scrivi_PRESSIONI_Combinazioni_ko(Num_comb)
                                End If

                                If Considera_Terreno_Anteriore = True And Considera_Resistenza_Passiva = True Then
                                    If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC08") Then
                                        Testo = Testo + Scrivi_intestazione_Tensioni_ko_Valle()
                                        Testo = Testo + Scrivi_Tens_koV_Terreno_M2()
                                        Testo = Testo & vbNewLine
                                        Testo = Testo + Scrivi_Tens_koV_Sovra_M2()
                                        Testo = Testo & vbNewLine
                                        Testo = Testo & vbNewLine
                                    End If

                                    If Num_comb <> 3 Or (Num_comb = 3 And Normativa = "NTC08") Then
                                        Testo = Testo + Scrivi_Intestazione_pressioni_ko_VALLE()
                                        Testo = Testo + Scrivi_PRESSIONI_VALLE_Combinazioni_ko((Num_comb))
                                    End If
                                End If
                            End If
                        End If

                        ' Unlike the active branch, the ko force tables have no _RIB split: every
                        ' combination, 8 and 9 included, goes through
                        ' Scrivi_FORZE_Combinazioni_ko.
                        If ChB_FT.Checked = True Then
                            Testo = Testo + Scrivi_Intestazione_FORZE_ko()
                            Testo = Testo + Scrivi_FORZE_Combinazioni_ko(Num_comb)

                            If Considera_Terreno_Anteriore = True And Considera_Resistenza_Passiva = True Then
                                Testo = Testo + Scrivi_Intestazione_FORZE_ko_VALLE()
                                Testo = Testo + Scrivi_FORZE_Combinazioni_ko_VALLE(Num_comb)
                            End If
                        End If

                End Select

                '**********************
                'PRESSIONI DA ACQUA
                '**********************

                If ChB_Sw.Checked = True Then
                    ' Water output is upstream first (pressures, then forces) and then downstream,
                    ' each split into combinations up to 7 and combinations 8 and 9.
                    ' Considera_Idrodinamica = 1 selects the SiIdro routines; any other value,
                    ' including 0, selects the NoIdro ones.
                    If Num_comb <= 7 Then
                        If Considera_Idrodinamica = 1 Then
                            Testo = Testo + Scrivi_Intestazione_pressioni_h2o_SiIdro_MONTE()
                            Testo = Testo + Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_MONTE(Num_comb)
                        Else
                            Testo = Testo + Scrivi_Intestazione_pressioni_h2o_NoIdro_MONTE()
                            Testo = Testo + Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_MONTE(Num_comb)
                        End If

                        Testo = Testo + Scrivi_Intestazione_FORZE_h2o_MONTE()
                        Testo = Testo + Scrivi_FORZE_h2o_MONTE(Num_comb)
                    End If


                    ' Combinations 8 and 9 reuse the same headers but take their pressures and
                    ' forces from the _RIB routines.
                    If Num_comb = 8 Or Num_comb = 9 Then
                        If Considera_Idrodinamica = 1 Then
                            Testo = Testo + Scrivi_Intestazione_pressioni_h2o_SiIdro_MONTE()
                            Testo = Testo + Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_MONTE_RIB(Num_comb)
                        Else
                            Testo = Testo + Scrivi_Intestazione_pressioni_h2o_NoIdro_MONTE()
                            Testo = Testo + Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_MONTE_RIB(Num_comb)
                        End If

                        Testo = Testo + Scrivi_Intestazione_FORZE_h2o_MONTE()
                        Testo = Testo + Scrivi_FORZE_h2o_MONTE_RIB(Num_comb)
                    End If

                    ' The downstream water sections are not gated by the passive-resistance flags,
                    ' so they are written whenever ChB_Sw is ticked.
                    If Num_comb <= 7 Then
                        If Considera_Idrodinamica = 1 Then
                            Testo = Testo + Scrivi_Intestazione_pressioni_h2o_SiIdro_VALLE()
                            Testo = Testo + Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_VALLE(Num_comb)
                        Else
                            Testo = Testo + Scrivi_Intestazione_pressioni_h2o_NoIdro_VALLE()
                            Testo = Testo + Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_VALLE(Num_comb)
                        End If

                        Testo = Testo + Scrivi_Intestazione_FORZE_h2o_VALLE()
                        Testo = Testo + Scrivi_FORZE_h2o_VALLE(Num_comb)
                    End If

                    If Num_comb = 8 Or Num_comb = 9 Then
                        If Considera_Idrodinamica = 1 Then
                            Testo = Testo + Scrivi_Intestazione_pressioni_h2o_SiIdro_VALLE()
                            Testo = Testo + Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_VALLE_RIB(Num_comb)
                        Else
                            Testo = Testo + Scrivi_Intestazione_pressioni_h2o_NoIdro_VALLE()
                            Testo = Testo + Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_VALLE_RIB(Num_comb)
                        End If

                        Testo = Testo + Scrivi_Intestazione_FORZE_h2o_VALLE()
                        Testo = Testo + Scrivi_FORZE_h2o_VALLE_RIB(Num_comb)
                    End If
                End If


                '****************************
                'TIRANTI
                '****************************
                If ChB_Tir.Checked = True Then
                    ' Anchor forces are written only when i_tiranti is exactly 1, the same flag
                    ' value that produces tipo 3 or 4.
                    If i_tiranti = 1 Then
                        Testo = Testo + Scrivi_Intestazione_Forza_Tiranti()
                        Testo = Testo + Scrivi_Calcolo_Forza_Tiranti(Num_comb)
                    End If
                End If


                '************************
                'RISULTANTI RIBALTAMENTO
                '************************
                If ChB_Ris.Checked = True Then
                    ' Resultants are written whenever ChB_Ris is ticked, with no dependence on
                    ' Spinte_ko, Normativa or the combination range.
                    Testo = Testo + Scrivi_Intestazione_Calcolo_Risultanti()
                    Testo = Testo + Scrivi_calcolo_RISULTANTI(Num_comb)
                End If

                '********************
                'TIPOLOGIA VERIFICHE
                '********************
                'tipo = 1) solo muri
                'tipo = 2) solo pali
                'tipo = 3) muri e tiranti
                'tipo = 4) pali e tiranti


                If ChB_Ver.Checked = True Then
                    ' The common header is written first, then the tipo-specific block. The four
                    ' tests below are exclusive because tipo holds a single value, 0 to 4.
                    Testo = Testo + Scrivi_Intestazione_Verifiche()

                    If tipo = 1 Then
                        Testo = Testo + Scrivi_VERIFICHE(Num_comb)
                    End If
                    If tipo = 2 Then
                        Testo = Testo + Scrivi_Intestazione_Pali()
                        Testo = Testo + Scrivi_VERIFICHE_Solo_Pali(Num_comb)
                    End If
                    ' For tipo 3 the anchor header comes before both the wall verifications and
                    ' the anchor verifications, so the wall output follows it directly.
                    If tipo = 3 Then
                        Testo = Testo + Scrivi_Intestazione_Verifiche_Tiranti()
                        Testo = Testo + Scrivi_VERIFICHE(Num_comb)
                        Testo = Testo + Scrivi_VERIFICHE_Tiranti(Num_comb)
                    End If
                    ' For tipo 4 both headers are written together before either body, so the pile
                    ' verifications follow the anchor header and the anchor verifications follow
                    ' the pile verifications.
                    If tipo = 4 Then
                        Testo = Testo + Scrivi_Intestazione_Pali()
                        Testo = Testo + Scrivi_Intestazione_Verifiche_Tiranti()
                        Testo = Testo + Scrivi_VERIFICHE_Solo_Pali(Num_comb)
                        Testo = Testo + Scrivi_VERIFICHE_Tiranti(Num_comb)
                    End If
                End If

                '******************************
                'AZIONI per MNT
                '******************************

                If ChB_MNT.Checked = True Then
                    ' When Calcola_MNT is 0 the user only gets a note and no MNT text is appended.
                    ' The report is still stored and shown with its other sections.
                    If Calcola_MNT = 0 Then
                        MsgBox("NOTA:" & vbNewLine & "I valori di MNT possono essere visualizzati solo" & vbNewLine & "se visualizzati anche sull'immagine selezionando la relativa casella" & vbNewLine)
                    Else
                        ' CB_Invil chooses between the per-combination MNT routines, which take
                        ' Num_comb, and the Output_INVIL_ routines, which take no argument. The
                        ' two If blocks test opposite states of the same check box, so exactly one
                        ' of them runs.
                        If CB_Invil.Checked = False Then
                            Testo = Testo + Scrivi_Intestazione_MNT()

                            ' The elevation part is always written. The two foundation parts below
                            ' depend on S_Dente, S_DenteM and Tipologia.
                            Testo = Testo + Output_MNT_Elevazione(Num_comb)

                            ' A front section is written only if the absolute value of S_Dente
                            ' exceeds Tolleranza and Tipologia is 1, 2, 4, 5, 7 or 8. For example,
                            ' Tipologia = 5 with S_Dente = 0.4 and Tolleranza = 0.001 gives the
                            ' front section, while the rear test below fails for 5 and adds
                            ' nothing.
                            If Math.Abs(S_Dente) <= Tolleranza Then
                            Else
                                If Tipologia = 1 Or Tipologia = 2 Or Tipologia = 4 Or Tipologia = 5 Or Tipologia = 7 Or Tipologia = 8 Then
                                    Testo = Testo + Scrivi_Intestazione_MNT_Anteriore()
                                    Testo = Testo + Output_MNT_Fondazione_Anteriore(Num_comb)
                                End If
                            End If

                            ' The rear section uses S_DenteM and the list 1, 3, 4, 6, 7, 9.
                            ' Tipologia 1, 4 and 7 appear in both lists and can produce both
                            ' sections; 2, 5 and 8 give only the front section, 3, 6 and 9 only
                            ' the rear, and any other value neither.
                            If Math.Abs(S_DenteM) <= Tolleranza Then
                            Else
                                If Tipologia = 1 Or Tipologia = 3 Or Tipologia = 4 Or Tipologia = 6 Or Tipologia = 7 Or Tipologia = 9 Then
                                    Testo = Testo + Scrivi_Intestazione_MNT_Posteriore()
                                    Testo = Testo + Output_MNT_Fondazione_Posteriore(Num_comb)
                                End If
                            End If
                        End If

                        If CB_Invil.Checked = True Then
                            Testo = Testo + Scrivi_Intestazione_MNT()

                            Testo = Testo + Output_INVIL_MNT_Elevazione()

                            ' These are the same S_Dente, S_DenteM and Tipologia tests as in the
                            ' per-combination block, applied to the Output_INVIL_ routines.
                            If Math.Abs(S_Dente) <= Tolleranza Then
                            Else
                                If Tipologia = 1 Or Tipologia = 2 Or Tipologia = 4 Or Tipologia = 5 Or Tipologia = 7 Or Tipologia = 8 Then
                                    Testo = Testo + Scrivi_Intestazione_MNT_Anteriore()
                                    Testo = Testo + Output_INVIL_MNT_Fondazione_Anteriore()
                                End If
                            End If

                            If Math.Abs(S_DenteM) <= Tolleranza Then
                            Else
                                If Tipologia = 1 Or Tipologia = 3 Or Tipologia = 4 Or Tipologia = 6 Or Tipologia = 7 Or Tipologia = 9 Then
                                    Testo = Testo + Scrivi_Intestazione_MNT_Posteriore()
                                    Testo = Testo + Output_INVIL_MNT_Fondazione_Posteriore()
                                End If
                            End If

                        End If
                    End If
                End If

                ' As in the stability path, the text is stored in Scritta_Dettagli before Form10
                ' is shown.
                Scritta_Dettagli = Testo
                Form10.Show()

            Case 2

                ' The Form10 instance created at the start is not shown in this case; the user
                ' sees only this message.
                MsgBox("Metodo di Calcolo 'TWM' attualmente NON disponibile")


        End Select
    End Sub
End Class
