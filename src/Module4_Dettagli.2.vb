' Assembles two plain-text reports, each returned as one String built by appending, in a fixed
' order, the text returned by many Scrivi_ and Output_ helpers. STAMPA_RISULTATI runs through its
' sections in order: wall areas and soil masses, then coefficients, stresses, pressures and
' forces, then water, anchors, resultants and verifications, then the optional MNT tables.
' Module-level settings such as Normativa, Approccio_Calcolo, Spinte_ko and the soil, micropile
' and anchor flags decide which sections appear and which combination indices get a row.
' STAMPA_RISULTATI_GSTAB picks a set of combinations and, for each one, prints the curve geometry
' and the section of each enabled stability method. Both read shared module state, including
' per-combination arrays such as i_c_min_bishop, so that state must already hold results when
' either is called.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module Module4_Dettagli

#Region "Funzioni per la STAMPA dei RISULTATI"
    ''' <summary>
    ''' Builds the main results report section by section, picking sections from the module-level
    ''' flags and combination rows from Normativa, Approccio_Calcolo and Spinte_ko. Every step
    ''' appends to the result, so moving a block also moves its text in the printed report.
    ''' </summary>
    Public Function STAMPA_RISULTATI() As String
        Dim indice As Integer
        ' num_comb is the upper bound only for the combination loops near the end (anchors,
        ' resultants, verifications, MNT). The per-table loops before them use fixed bounds of 7,
        ' 5 or 8 to 9 instead.
        Dim num_comb As Integer
        Dim Indice_Combo As Integer

        ' Example: NTC18 with Spinte_ko = 0 gives 9, which adds combinations 8 and 9. NTC18 with
        ' Spinte_ko = 1 and NTC08 both give 7. Any other Normativa, or NTC18 with another
        ' Spinte_ko value, leaves num_comb at 0, so the loops bounded by it write nothing.
        If Normativa = "NTC08" Then num_comb = 7
        If Normativa = "NTC18" And Spinte_ko = 0 Then num_comb = 9
        If Normativa = "NTC18" And Spinte_ko = 1 Then num_comb = 7

        ' The function name is the accumulator. Every later step appends to it, so nothing written
        ' earlier is replaced.
        STAMPA_RISULTATI = ""

        ' Indice_Combo encodes the two flags as 1 + i_micro + 2 * i_tiranti: neither gives 1,
        ' micropiles only gives 2, anchors only gives 3, both give 4. If either flag holds a value
        ' other than 0 or 1, Indice_Combo stays 0 and no verification rows are written.
        If i_micro = 0 And i_tiranti = 0 Then Indice_Combo = 1
        If i_micro = 1 And i_tiranti = 0 Then Indice_Combo = 2
        If i_micro = 0 And i_tiranti = 1 Then Indice_Combo = 3
        If i_micro = 1 And i_tiranti = 1 Then Indice_Combo = 4

        STAMPA_RISULTATI = STAMPA_RISULTATI + "=========================================================================" + vbCrLf
        STAMPA_RISULTATI = STAMPA_RISULTATI + "                   ****  RISULTATI ELABORAZIONE  ****                    " + vbCrLf
        STAMPA_RISULTATI = STAMPA_RISULTATI + "=========================================================================" + vbCrLf
        ' If Approccio_Calcolo is neither 1 nor 2, no approach line is written, but the three line
        ' breaks below still follow.
        If Approccio_Calcolo = 1 Then STAMPA_RISULTATI = STAMPA_RISULTATI + "Verifiche svolte secondo l'Approccio n 1:  (A1+M1+R1) & (A2+M2+R2)"
        If Approccio_Calcolo = 2 Then STAMPA_RISULTATI = STAMPA_RISULTATI + "Verifiche svolte secondo l'Approccio n 2:  (A1+M1+R3)"
        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf + vbCrLf + vbCrLf


        ' The wall area table is always written. The soil mass tables after it depend on area
        ' counts and flags.
        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Aree_Muro()
        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf + vbCrLf

        ' Skipped when no soil areas are defined, so a count of 0 leaves neither an empty table
        ' nor extra blank lines.
        If Num_Aree_Terreno > 0 Then
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Masse_Terreno_su_Muro()
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf + vbCrLf
        End If
        ' The soil masses over the foundation need all three conditions: front soil considered,
        ' soil on the foundation considered, and at least one front soil area.
        If Considera_Terreno_Anteriore = True Then
            If Considera_Terreno_Su_Fondazione = True Then
                If Num_Aree_TerrenoA > 0 Then
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Masse_Terreno_su_Fondazione()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf + vbCrLf
                End If
            End If
        End If

        ' Both parameter sets are always written, M1 first and M2 second, separated by one line
        ' break.
        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_ParamGeo_M1()
        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_ParamGeo_M2()
        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf + vbCrLf

        ' Spinte_ko = 0 selects the ka and kp branch, and any other value goes to the ko branch in
        ' Else. The water, anchor, resultant, verification and MNT sections after the matching End
        ' If are written in both cases.
        If Spinte_ko = 0 Then
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_intestazione_ka()
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_ka_M1()
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_ka_M2()
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            ' The M1_RIB coefficient table is written only under NTC18, the same condition that
            ' adds the RIB rows 8 and 9 further down.
            If Normativa = "NTC18" Then
                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_ka_M1_RIB()
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            End If
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

            ' The kp coefficient tables need front soil and passive resistance. The blank line
            ' closing this block is written whenever front soil is considered, even with passive
            ' resistance off.
            If Considera_Terreno_Anteriore = True Then
                If Considera_Resistenza_Passiva = True Then
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_intestazione_kp()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_kp_M1()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_kp_M2()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                End If
                ' This RIB kp table depends on front soil and NTC18 and, like the M1 and M2 kp
                ' tables above, on Considera_Resistenza_Passiva.
                If Normativa = "NTC18" And Considera_Resistenza_Passiva = True Then
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_kp_M1_RIB()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                End If
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            End If

            ' In this branch the ka stress tables are always written, in the order M1 soil, M1
            ' Sovra, M2 soil, M2 Sovra. Under NTC18 the two M1_RIB tables follow.
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_ka_Terreno_M1()
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_ka_Sovra_M1()
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_ka_Terreno_M2()
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_ka_Sovra_M2()
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            If Normativa = "NTC18" Then
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_ka_Terreno_M1_RIB()
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_ka_Sovra_M1_RIB()
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            End If
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

            ' Under NTC08, rows 1 to 7 are written, except 2, 6 and 7 when Approccio_Calcolo = 2.
            ' Example: approach 1 gives rows 1 to 7, and approach 2 gives rows 1, 3, 4 and 5.
            If Normativa = "NTC08" Then
                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_pressioni_ka()
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                For indice = 1 To 7
                    If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                        'nn
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_ka(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                Next indice
                ' Only one of the NTC08 and NTC18 blocks can run for a given Normativa, so each
                ' table appears once or not at all.
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            End If
            If Normativa = "NTC18" Then
                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_pressioni_ka()
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                ' The NTC18 loops run only to 5 and always skip 2 and 3, so only rows 1, 4 and 5
                ' come from Scrivi_PRESSIONI_Combinazioni_ka, whatever the approach.
                For indice = 1 To 5
                    If indice = 2 Or indice = 3 Then
                        'nn
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_ka(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                Next indice
                ' Spinte_ko is already 0 inside this branch, so under NTC18 the RIB header and
                ' rows 8 and 9 are always written. They get their own header and their own writer,
                ' which takes the index.
                If Spinte_ko = 0 Then
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_pressioni_ka_RIB()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    For indice = 8 To 9
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_ka_RIB(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    Next indice
                End If
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            End If

            ' The force rows use the same selection as the pressure rows above, so each force row
            ' matches a pressure row.
            If Normativa = "NTC08" Then
                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_FORZE_ka()
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                For indice = 1 To 7
                    If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                        'nn
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_FORZE_Combinazioni_ka(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                Next indice
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            End If

            If Normativa = "NTC18" Then
                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_FORZE_ka()
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                For indice = 1 To 5
                    If indice = 2 Or indice = 3 Then
                        'nn
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_FORZE_Combinazioni_ka(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                Next indice
                ' Unlike the pressure table, the RIB force rows 8 and 9 get no header of their
                ' own. They follow rows 1, 4 and 5 directly in the same table.
                If Spinte_ko = 0 Then
                    For indice = 8 To 9
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_FORZE_Combinazioni_ka_RIB(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    Next indice
                End If
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            End If
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            ' The kp stress, pressure and force tables reuse the row rules of the ka tables, with
            ' the force tables using the VALLE writers.
            If Considera_Terreno_Anteriore = True Then
                If Considera_Resistenza_Passiva = True Then

                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_kp_Terreno_M1()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_kp_Sovra_M1()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_kp_Terreno_M2()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_kp_Sovra_M2()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    If Normativa = "NTC18" Then
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_kp_Terreno_M1_RIB()
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_kp_Sovra_M1_RIB()
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

                    If Normativa = "NTC08" Then
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_pressioni_kp()
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                        For indice = 1 To 7
                            If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                                'nn
                            Else
                                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_kp(indice)
                                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                            End If
                        Next indice
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                    If Normativa = "NTC18" Then
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_pressioni_kp()
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                        For indice = 1 To 5
                            If indice = 2 Or indice = 3 Then
                                'nn
                            Else
                                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_kp(indice)
                                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                            End If
                        Next indice
                        ' As in the ka tables, Spinte_ko is already 0 here, so this test always
                        ' passes under NTC18.
                        If Spinte_ko = 0 Then
                            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_pressioni_kp_RIB()
                            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                            For indice = 8 To 9
                                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_kp_RIB(indice)
                                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                            Next indice
                        End If
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If

                    If Normativa = "NTC08" Then
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_FORZE_kp_VALLE()
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                        For indice = 1 To 7
                            If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                                'nn
                            Else
                                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_FORZE_Combinazioni_kp_VALLE(indice)
                                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                            End If
                        Next indice
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                    If Normativa = "NTC18" Then
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_FORZE_kp_VALLE()
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                        For indice = 1 To 5
                            If indice = 2 Or indice = 3 Then
                                'nn
                            Else
                                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_FORZE_Combinazioni_kp_VALLE(indice)
                                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                            End If
                        Next indice
                        ' The RIB kp force rows join the same table without a header, like the ka
                        ' force rows.
                        If Spinte_ko = 0 Then
                            For indice = 8 To 9
                                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_FORZE_Combinazioni_kp_VALLE_RIB(indice)
                                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                            Next indice
                        End If
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If

                End If
                ' This blank line closes the front soil section. It is written whenever front soil
                ' is considered, whether or not passive resistance is on.
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            End If

        Else

            'Calcolo SPINTE K0
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_ko_M1()
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_ko_M2()
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf + vbCrLf

            ' The ko coefficient tables above have no header call. The header here opens the Monte
            ' stress tables, which follow it with no line break in between.
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_intestazione_Tensioni_ko_Monte()
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_ko_Terreno_M1()
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_ko_Sovra_M1()
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_ko_Terreno_M2()
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_ko_Sovra_M2()
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf + vbCrLf

            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_pressioni_ko()
            ' In the ko branch, both filters apply to one loop from 1 to 7: approach 2 drops 2, 6
            ' and 7, and NTC18 drops 3. Example: NTC18 with approach 1 writes 1, 2, 4, 5, 6 and 7,
            ' and with approach 2 only 1, 4 and 5. No RIB rows 8 or 9 appear in this branch.
            For indice = 1 To 7
                If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                    'nn
                Else
                    If Normativa = "NTC18" And indice = 3 Then
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_ko(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                End If
            Next indice
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

            ' The force rows use the same two filters, so each force row matches a pressure row
            ' above.
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_FORZE_ko()
            For indice = 1 To 7
                If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                    'nn
                Else
                    If Normativa = "NTC18" And indice = 3 Then
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_FORZE_Combinazioni_ko(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                End If
            Next indice
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

            ' The Valle ko tables need both front soil and passive resistance. Without them, the
            ' ko branch ends after the Monte forces.
            If Considera_Terreno_Anteriore = True Then
                If Considera_Resistenza_Passiva = True Then

                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_intestazione_Tensioni_ko_Valle()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_koV_Terreno_M1()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_koV_Sovra_M1()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_koV_Terreno_M2()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Tens_koV_Sovra_M2()
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf + vbCrLf

                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_pressioni_ko_VALLE()
                    For indice = 1 To 7
                        If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                            'nn
                        Else
                            If Normativa = "NTC18" And indice = 3 Then
                            Else
                                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_VALLE_Combinazioni_ko(indice)
                                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                            End If
                        End If
                    Next indice
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_FORZE_ko_VALLE()
                    For indice = 1 To 7
                        If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                            'nn
                        Else
                            If Normativa = "NTC18" And indice = 3 Then
                            Else
                                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_FORZE_Combinazioni_ko_VALLE(indice)
                                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                            End If
                        End If
                    Next indice
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

                End If
            End If

        End If

        ' Considera_Idrodinamica = 1 selects the SiIdro header and writers, and any other value
        ' selects NoIdro. Both paths use the same row filters, and here the Spinte_ko test matters
        ' because this code runs after both branches. Example: NTC18 with Spinte_ko = 1 writes
        ' rows 1, 4 and 5 but not 8 and 9.
        If Considera_Idrodinamica = 1 Then
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_pressioni_h2o_SiIdro_MONTE()
            If Normativa = "NTC08" Then
                For indice = 1 To 7
                    If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                        'nn
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_MONTE(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                Next indice
            End If
            ' This line break falls between the NTC08 and NTC18 loops, so the Monte pressure table
            ' ends with two line breaks whichever loop ran.
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

            If Normativa = "NTC18" Then
                For indice = 1 To 5
                    If indice = 2 Or indice = 3 Then
                        'nn
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_MONTE(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                Next indice
                If Spinte_ko = 0 Then
                    For indice = 8 To 9
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_MONTE_RIB(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    Next indice
                End If
            End If
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

        Else
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_pressioni_h2o_NoIdro_MONTE()

            If Normativa = "NTC08" Then
                For indice = 1 To 7
                    If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                        'nn
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_MONTE(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                Next indice
            End If
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

            If Normativa = "NTC18" Then
                For indice = 1 To 5
                    If indice = 2 Or indice = 3 Then
                        'nn
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_MONTE(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                Next indice
                If Spinte_ko = 0 Then
                    For indice = 8 To 9
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_MONTE_RIB(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    Next indice
                End If
            End If
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

        End If
        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

        ' One header serves both the SiIdro and NoIdro cases, and the force rows use the same
        ' writers either way.
        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_FORZE_h2o_MONTE()
        If Normativa = "NTC08" Then
            For indice = 1 To 7
                If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                    'nn
                Else
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_FORZE_h2o_MONTE(indice)
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                End If
            Next indice
        End If
        If Normativa = "NTC18" Then
            For indice = 1 To 5
                If indice = 2 Or indice = 3 Then
                    'nn
                Else
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_FORZE_h2o_MONTE(indice)
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                End If
            Next indice
            If Spinte_ko = 0 Then
                For indice = 8 To 9
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_FORZE_h2o_MONTE_RIB(indice)
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                Next indice
            End If
        End If
        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

        ' The Valle water pressures follow the same Considera_Idrodinamica choice as Monte. Unlike
        ' Monte, they put no line break between the NTC08 and NTC18 loops.
        If Considera_Idrodinamica = 1 Then
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_pressioni_h2o_SiIdro_VALLE()
            If Normativa = "NTC08" Then
                For indice = 1 To 7
                    If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                        'nn
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_VALLE(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                Next indice
            End If
            If Normativa = "NTC18" Then
                For indice = 1 To 5
                    If indice = 2 Or indice = 3 Then
                        'nn
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_VALLE(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                Next indice
                If Spinte_ko = 0 Then
                    For indice = 8 To 9
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_VALLE_RIB(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    Next indice
                End If
            End If
        Else
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_pressioni_h2o_NoIdro_VALLE()
            If Normativa = "NTC08" Then
                For indice = 1 To 7
                    If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                        'nn
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_VALLE(indice)
                        ' Here the line break is added only for the combinations written.
                        ' As in the other loops, skipped combinations produce no blank lines.
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                Next indice
            End If

            If Normativa = "NTC18" Then
                For indice = 1 To 5
                    If indice = 2 Or indice = 3 Then
                        'nn
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_VALLE(indice)
                        ' As in the NTC08 loop, skipped indices 2 and 3 add no line break.
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    End If
                Next indice
                If Spinte_ko = 0 Then
                    For indice = 8 To 9
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_VALLE_RIB(indice)
                        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                    Next indice
                End If
            End If
        End If
        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

        ' The Valle water forces repeat the Monte force rules, using the VALLE writers.
        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_FORZE_h2o_VALLE()
        If Normativa = "NTC08" Then
            For indice = 1 To 7
                If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                    'nn
                Else
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_FORZE_h2o_VALLE(indice)
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                End If
            Next indice
        End If
        If Normativa = "NTC18" Then
            For indice = 1 To 5
                If indice = 2 Or indice = 3 Then
                    'nn
                Else
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_FORZE_h2o_VALLE(indice)
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                End If
            Next indice
            If Spinte_ko = 0 Then
                For indice = 8 To 9
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_FORZE_h2o_VALLE_RIB(indice)
                    STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                Next indice
            End If
        End If
        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
        STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf

        ' Anchor force rows are written only when i_tiranti = 1, with num_comb as the bound. No
        ' line break is appended after each row, so rows are separated only by what
        ' Scrivi_Calcolo_Forza_Tiranti returns.
        If i_tiranti = 1 Then
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_Forza_Tiranti()
            ' Example: NTC18 with Spinte_ko = 0 and approach 1 gives num_comb = 9 and rows 1, 2,
            ' 4, 5, 6, 7, 8 and 9. Approach 2 leaves 1, 4, 5, 8 and 9. Unlike the earlier NTC18
            ' tables, rows 2, 6 and 7 are kept under approach 1.
            For indice = 1 To num_comb
                If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                    'nn
                ElseIf Normativa = "NTC18" And indice = 3 Then
                Else : STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Calcolo_Forza_Tiranti(indice)
                End If
            Next indice
        End If

        ' The resultants table is always written, and its line break comes before each row rather
        ' than after.
        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_Calcolo_Risultanti()
        For indice = 1 To num_comb
            If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                'nn
            ElseIf Normativa = "NTC18" And indice = 3 Then
            Else
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_calcolo_RISULTANTI(indice)
            End If
        Next indice

        ' The verification header is written even when num_comb is 0 and no row follows it.
        STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_Verifiche()

        ' The pile header is written when micropiles are present (cases 2 and 4). The anchor
        ' verification header is written when anchors are present (cases 3 and 4).
        If Indice_Combo = 2 Then STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_Pali()
        If Indice_Combo = 4 Then STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_Pali()
        If Indice_Combo = 3 Or Indice_Combo = 4 Then STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_Verifiche_Tiranti()

        ' Each kept combination starts on a new line and gets the writers for its Indice_Combo.
        ' Case 1 uses Scrivi_VERIFICHE and case 2 uses Scrivi_VERIFICHE_Solo_Pali. Case 3 uses
        ' Scrivi_VERIFICHE then Scrivi_VERIFICHE_Tiranti, and case 4 uses
        ' Scrivi_VERIFICHE_Solo_Pali then Scrivi_VERIFICHE_Tiranti. With Indice_Combo = 0 only the
        ' line breaks are written.
        For indice = 1 To num_comb
            If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                'nn
            ElseIf Normativa = "NTC18" And indice = 3 Then
            Else
                STAMPA_RISULTATI = STAMPA_RISULTATI + vbCrLf
                If Indice_Combo = 1 Then STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_VERIFICHE(indice)
                If Indice_Combo = 2 Then STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_VERIFICHE_Solo_Pali(indice)
                If Indice_Combo = 3 Then STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_VERIFICHE(indice)
                If Indice_Combo = 3 Then STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_VERIFICHE_Tiranti(indice)
                If Indice_Combo = 4 Then STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_VERIFICHE_Solo_Pali(indice)
                If Indice_Combo = 4 Then STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_VERIFICHE_Tiranti(indice)
            End If
        Next indice

        ' MNT output appears only when Calcola_MNT = 1. The elevation rows are then always
        ' included, and the foundation tables depend on Tipologia.
        If Calcola_MNT = 1 Then
            STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_MNT()

            For indice = 1 To num_comb
                If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                    'nn
                ElseIf Normativa = "NTC18" And indice = 3 Then
                Else
                    ' No line break is added between MNT rows, so their layout comes entirely from
                    ' the Output_MNT writers.
                    STAMPA_RISULTATI = STAMPA_RISULTATI + Output_MNT_Elevazione(indice)
                End If
            Next indice

            ' Tipologia 1, 4 and 7 get both the front and rear foundation tables, 2, 5 and 8 only
            ' the front one, and 3, 6 and 9 only the rear one. Any other value gets neither.
            If Tipologia = 1 Or Tipologia = 2 Or Tipologia = 4 Or Tipologia = 5 Or Tipologia = 7 Or Tipologia = 8 Then
                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_MNT_Anteriore()

                For indice = 1 To num_comb
                    If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                        'nn
                    ElseIf Normativa = "NTC18" And indice = 3 Then
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Output_MNT_Fondazione_Anteriore(indice)
                    End If
                Next indice

            End If

            If Tipologia = 1 Or Tipologia = 3 Or Tipologia = 4 Or Tipologia = 6 Or Tipologia = 7 Or Tipologia = 9 Then
                STAMPA_RISULTATI = STAMPA_RISULTATI + Scrivi_Intestazione_MNT_Posteriore()

                For indice = 1 To num_comb
                    If Approccio_Calcolo = 2 And (indice = 2 Or indice = 6 Or indice = 7) Then
                        'nn
                    ElseIf Normativa = "NTC18" And indice = 3 Then
                    Else
                        STAMPA_RISULTATI = STAMPA_RISULTATI + Output_MNT_Fondazione_Posteriore(indice)
                    End If
                Next indice

            End If

        End If

    End Function

    ''' <summary>
    ''' Builds the global stability report. It writes a banner and a heading for each enabled
    ''' method, then, for each selected combination, the curve geometry and each enabled method's
    ''' section for its stored surface.
    ''' </summary>
    Public Function STAMPA_RISULTATI_GSTAB() As String

        Dim indice As Integer
        ' Comb holds the combination numbers to print, in print order. The For Each below visits
        ' them in the order they were added.
        Dim Comb As Collection

        STAMPA_RISULTATI_GSTAB = ""

        Comb = New Collection
        ' By default only three combinations are printed: 2, 6 and 7 under NTC08, or 2, 4 and 5
        ' under NTC18. With Vedi_TUTTE_Comb_GSTAB set, all of 1 to 7 are printed, and combinations
        ' 8 and 9 never appear. If Normativa is neither value and the flag is off, Comb stays
        ' empty and only the banner and method headings are returned.
        If Vedi_TUTTE_Comb_GSTAB = False Then
            If Normativa = "NTC08" Then
                Comb.Add(2)
                Comb.Add(6)
                Comb.Add(7)
            End If
            If Normativa = "NTC18" Then
                Comb.Add(2)
                Comb.Add(4)
                Comb.Add(5)
            End If
        Else
            Comb.Add(1)
            Comb.Add(2)
            Comb.Add(3)
            Comb.Add(4)
            Comb.Add(5)
            Comb.Add(6)
            Comb.Add(7)
        End If

        STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "*******************************************************************" + vbCrLf
        STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "****                                                           ****" + vbCrLf
        STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "****              VERIFICHE DI STABILITA' GLOBALE              ****" + vbCrLf
        STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "****                                                           ****" + vbCrLf
        STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "*******************************************************************" + vbCrLf

        ' These method headings are each written once, all before the first combination, not in
        ' front of each method's section.
        If Vedi_Fellenius = True Then
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf + vbCrLf
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "METODO DI FELLENIUS:" + vbCrLf
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "-------------------------------------------------------------------" + vbCrLf
        End If
        If Vedi_Bishop = True Then
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf + vbCrLf
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "METODO DI BISHOP:" + vbCrLf
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "-------------------------------------------------------------------" + vbCrLf
        End If
        If Vedi_Janbu = True Then
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf + vbCrLf
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "METODO DI JANBU:" + vbCrLf
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "-------------------------------------------------------------------" + vbCrLf
        End If

        ' Collection items are Objects, and with Option Strict Off each one is converted to
        ' Integer when it is assigned to indice.
        For Each indice In Comb

            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf
            ' VB.Format with "#" prints the whole number with no padding, so 6 becomes "6".
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "COMBINAZIONE DI CARICO N. " + VB.Format(indice, "#") + ": " + Comb_Description(indice) + vbCrLf
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "=====================================================" + vbCrLf
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf

            ' The curve geometry is written once per combination, before any method section.
            STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + Scrivi_geometria_Curve(indice)

            If Vedi_Fellenius = True Then
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf + vbCrLf + vbCrLf
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "Superficie di scivolamento con Fsmin" + vbCrLf
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "-------------------------------------------------------------------" + vbCrLf
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf + vbCrLf
                ' The Fellenius section passes the pair stored for this combination in
                ' i_c_min_fellenius and j_c_min_fellenius to Scrivi_geometria_Conci, Scrivi_MRIB
                ' and Scrivi_MSTAB_FELLENIUS, so all three describe the same surface.
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + Scrivi_geometria_Conci(i_c_min_fellenius(indice), j_c_min_fellenius(indice))
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + Scrivi_MRIB(i_c_min_fellenius(indice), j_c_min_fellenius(indice), indice)
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + Scrivi_MSTAB_FELLENIUS(i_c_min_fellenius(indice), j_c_min_fellenius(indice), indice)
            End If
            ' The Bishop section gets no leading line breaks, so it follows the previous text
            ' directly. It prints its iterations before the geometry, and it passes the
            ' i_c_min_bishop and j_c_min_bishop pair to every call.
            If Vedi_Bishop = True Then
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "Superficie di scivolamento con Fsmin" + vbCrLf
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "-------------------------------------------------------------------" + vbCrLf
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + Scrivi_Iterazioni_BISHOP(i_c_min_bishop(indice), j_c_min_bishop(indice), indice)
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf + vbCrLf + vbCrLf
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + Scrivi_geometria_Conci(i_c_min_bishop(indice), j_c_min_bishop(indice))
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + Scrivi_MRIB(i_c_min_bishop(indice), j_c_min_bishop(indice), indice)
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + Scrivi_MSTAB_BISHOP(i_c_min_bishop(indice), j_c_min_bishop(indice), indice)
            End If
            ' The Janbu section follows the Bishop layout but ends with Scrivi_Dettaglio_Fs_JANBU,
            ' instead of the Scrivi_MRIB and Scrivi_MSTAB pair the other two methods use.
            If Vedi_Janbu = True Then
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "Superficie di scivolamento con Fsmin" + vbCrLf
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + "-------------------------------------------------------------------" + vbCrLf
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + Scrivi_Iterazioni_JANBU(i_c_min_janbu(indice), j_c_min_janbu(indice), indice)
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf + vbCrLf + vbCrLf
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + Scrivi_geometria_Conci(i_c_min_janbu(indice), j_c_min_janbu(indice))
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + vbCrLf
                STAMPA_RISULTATI_GSTAB = STAMPA_RISULTATI_GSTAB + Scrivi_Dettaglio_Fs_JANBU(i_c_min_janbu(indice), j_c_min_janbu(indice), indice)
            End If

        Next indice

    End Function

#End Region

End Module
