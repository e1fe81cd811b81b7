' Builds the plain-text summary of the stability checks for a retaining structure as one string,
' with one row per load combination giving design action, design resistance, safety factor and a
' pass flag. Its single function reads only module-level state. i_micro and i_tiranti decide which
' sections appear; Normativa, Approccio_Calcolo and Spinte_ko decide which combination rows
' appear; Units picks the unit labels. The action, resistance and safety-factor arrays and
' Comb_Description must already be filled for every combination index the chosen rules reach,
' which under NTC18 goes up to 9. Every numeric cell is right-aligned to a fixed width and has its
' decimal separator forced to a period, so the columns sit under the headings in any culture.
Partial Module Module4_Dettagli
    
    ''' <summary>
    ''' Returns the whole report; it takes no arguments and writes nothing outside its own result,
    ''' so it can be called again at any time after the calculation has filled the arrays. The text
    ''' is built in fixed order: banner, then the direct-foundation or the pile sections, then the
    ''' tie-rod section when present.
    ''' </summary>
    Public Function Sintesi_VERIFICHE() As String
        ' Case indicator; it stays 0 unless both i_micro and i_tiranti are exactly 0 or 1, and
        ' with 0 no section block below matches, so only the banner is returned.
        Dim ic As Integer
        Dim s1 As String
        ' Scratch buffer reused for every heading row, label and numeric cell; it is overwritten
        ' before each use in the rows.
        s1 = ""

        'Calcolo Indicatore Casistica                                      ' # 0.3.7.4
        If i_micro = 0 And i_tiranti = 0 Then ic = 1                      'OPERE DI CONTENIMENTO IN FONDAZIONE DIRETTA
        If i_micro = 1 And i_tiranti = 0 Then ic = 2                      'OPERE DI CONTENIMENTO IN FONDAZIONE INDIRETTA
        If i_micro = 0 And i_tiranti = 1 Then ic = 3                      'OPERE DI CONTENIMENTO IN FONDAZIONE DIRETTA + TIRANTI
        If i_micro = 1 And i_tiranti = 1 Then ic = 4                      'OPERE DI CONTENIMENTO IN FONDAZIONE INDIRETTA + TIRANTI

        ' The function name serves as the accumulator; clearing it first makes the result start
        ' with the banner alone.
        Sintesi_VERIFICHE = ""
        ' Banner rules and section rules are 73 characters wide, matching the width of a full data
        ' row with its check flag.
        Sintesi_VERIFICHE += "=========================================================================" + vbCrLf
        Sintesi_VERIFICHE += "                   ****     V E R I F I C H E     ****                   " + vbCrLf
        Sintesi_VERIFICHE += "=========================================================================" + vbCrLf
        Sintesi_VERIFICHE += vbCrLf
        Dim i As Integer

        'SCORRIMENTO
        If (ic = 1 Or ic = 3) Then                                        'OPERE DI CONTENIMENTO IN FONDAZIONE DIRETTA
            ' Column headings: the label fills 40 characters, then action and resistance take 10
            ' each and the safety factor 7, followed by the check flag.
            Sintesi_VERIFICHE += "SCORRIMENTO                                 Az.(Ed)  Res.(Rd)   fs   chk" + vbCrLf
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            ' Units selects force labels: 3 gives kN, 2 gives kg, 1 gives t; the padding of each
            ' variant keeps the bracketed labels above the right-aligned numbers.
            If Units = 3 Then s1 = "NC Descrizione                               [kN]      [kN]    [-]" + vbCrLf
            If Units = 2 Then s1 = "NC Descrizione                               [kg]      [kg]    [-]" + vbCrLf
            If Units = 1 Then s1 = "NC Descrizione                                [t]       [t]    [-]" + vbCrLf
            Sintesi_VERIFICHE += s1
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            ' Under NTC08 the combinations are numbered 1 to 7.
            If Normativa = "NTC08" Then
                For i = 1 To 7
                    ' The empty Then branch drops a row. With Approccio_Calcolo = 2, combinations
                    ' 2, 6 and 7 are left out, so rows 1, 3, 4 and 5 remain; any other value
                    ' prints all seven.
                    If (Approccio_Calcolo = 2 And (i = 2 Or i = 6 Or i = 7)) Then        '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                    Else
                        ' The " # " format yields a space, the digit and a space, for example " 4
                        ' ", and at most 37 characters of the description follow, so the label
                        ' never exceeds 40 characters.
                        s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                        ' Pads short labels to exactly 40 characters so the numbers start in the
                        ' same column; example: " 1 " plus a 20-character description is 23 long
                        ' and gets 17 spaces.
                        If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                        Sintesi_VERIFICHE += s1

                        ' Combination 3 gets dashes in place of numbers for sliding; the dash row
                        ' carries its own line break, so the numeric branch below must not run for
                        ' it.
                        If i = 3 Then Sintesi_VERIFICHE += "     --        --       --    --" + vbCrLf
                        If i <> 3 Then
                            ' The format always gives at least one integer digit and exactly two
                            ' decimals and has no thousands grouping, so the only separator in the
                            ' text is the decimal one.
                            s1 = Format(Azione_Sciv(i), "######0.00")
                            ' Right-aligns to 10 characters; a value longer than that is kept
                            ' whole and pushes the later cells of this row to the right.
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            ' Format follows the current culture, so the decimal separator may be
                            ' a comma; the third character from the end is always that separator,
                            ' and overwriting it makes the report use a period. Example: 12.5
                            ' under a comma culture formats as "12,50", is padded to "     12,50"
                            ' and becomes "     12.50".
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            ' The resistance cell uses the same 10-character layout as the action
                            ' cell.
                            s1 = Format(Resistenza_Sciv(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            ' The safety factor has a narrower 7-character cell; the same
                            ' separator rule applies.
                            s1 = Format(Fatt_sic_Sciv(i), "####0.00")
                            If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            ' The check compares the unrounded value, so 0.996 prints as 1.00 yet
                            ' is flagged NV(*), while exactly 1 passes as ok.
                            If (Fatt_sic_Sciv(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                            ' Only the safety-factor cell ends the row; action and resistance
                            ' cells are appended without line breaks.
                            Sintesi_VERIFICHE += s1 + vbCrLf
                        End If
                        '-------------------------------------------------------------------------------------------------------                 
                    End If
                Next
            End If
            ' Under NTC18 the rows depend on Spinte_ko; any value other than 0 or 1 leaves this
            ' table with headings but no rows.
            If Normativa = "NTC18" Then                '# 0.5.4.0
                If Spinte_ko = 0 Then
                    ' With Spinte_ko = 0 the combinations run to 9 and 2, 3, 6 and 7 are skipped,
                    ' leaving rows 1, 4, 5, 8 and 9.
                    For i = 1 To 9
                        If (i = 2 Or i = 3 Or i = 6 Or i = 7) Then        '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1

                            ' For sliding, combinations 8 and 9 show dashes; since 3 is already
                            ' skipped, numbers appear only on rows 1, 4 and 5.
                            If (i = 3 Or i = 8 Or i = 9) Then Sintesi_VERIFICHE += "     --        --       --    --" + vbCrLf
                            If (i <> 3 And i <> 8 And i <> 9) Then
                                s1 = Format(Azione_Sciv(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1

                                s1 = Format(Resistenza_Sciv(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1

                                s1 = Format(Fatt_sic_Sciv(i), "####0.00")
                                If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                If (Fatt_sic_Sciv(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                                Sintesi_VERIFICHE += s1 + vbCrLf
                            End If
                            '-------------------------------------------------------------------------------------------------------
                        End If
                    Next
                End If
                ' With Spinte_ko = 1 there are five combinations and 2 and 3 are skipped, leaving
                ' rows 1, 4 and 5.
                If Spinte_ko = 1 Then
                    For i = 1 To 5
                        If (i = 2 Or i = 3) Then        '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1

                            ' Combination 3 never reaches this point in this loop, so every
                            ' printed row here carries numbers.
                            If i = 3 Then Sintesi_VERIFICHE += "     --        --       --    --" + vbCrLf
                            If i <> 3 Then
                                s1 = Format(Azione_Sciv(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1

                                s1 = Format(Resistenza_Sciv(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1

                                s1 = Format(Fatt_sic_Sciv(i), "####0.00")
                                If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                If (Fatt_sic_Sciv(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                                Sintesi_VERIFICHE += s1 + vbCrLf
                            End If
                            '-------------------------------------------------------------------------------------------------------                 
                        End If
                    Next
                    '-------------------------------------------------------------------------------------------------------                                        
                End If

            End If
            ' Each table ends with a rule and a blank line before the next heading.
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            Sintesi_VERIFICHE += vbCrLf

            'RIBALTAMENTO
            Sintesi_VERIFICHE += "RIBALTAMENTO                                Az.(Ed)  Res.(Rd)   fs   chk" + vbCrLf
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf

            ' Units 3, 2 and 1 select kNm, kgm and tm respectively.
            If Units = 3 Then s1 = "NC Descrizione                              [kNm]     [kNm]    [-]" + vbCrLf
            If Units = 2 Then s1 = "NC Descrizione                              [kgm]     [kgm]    [-]" + vbCrLf
            If Units = 1 Then s1 = "NC Descrizione                               [tm]      [tm]    [-]" + vbCrLf
            Sintesi_VERIFICHE += s1
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            If Normativa = "NTC08" Then
                For i = 1 To 7
                    ' Same row selection as the NTC08 sliding table, but with no dash row:
                    ' combination 3 is printed with its overturning numbers.
                    If (Approccio_Calcolo = 2 And (i = 2 Or i = 6 Or i = 7)) Then       '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                    Else
                        s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                        If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                        Sintesi_VERIFICHE += s1

                        ' Overturning uses its own action, resistance and safety-factor arrays,
                        ' indexed by the same combination number as the description.
                        s1 = Format(Azione_Rib(i), "######0.00")
                        If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        Sintesi_VERIFICHE += s1

                        s1 = Format(Resistenza_Rib(i), "######0.00")
                        If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        Sintesi_VERIFICHE += s1

                        s1 = Format(Fatt_sic_Rib(i), "####0.00")
                        If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        ' Pass flag rule is the same as for sliding: unrounded value of at least 1
                        ' means ok.
                        If (Fatt_sic_Rib(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                        Sintesi_VERIFICHE += s1 + vbCrLf
                        '-------------------------------------------------------------------------------------------------------                 
                    End If
                Next

            End If
            If Normativa = "NTC18" Then         '# 0.5.4.0
                If Spinte_ko = 0 Then
                    ' NTC18 overturning with Spinte_ko = 0 keeps rows 1, 4, 5, 8 and 9.
                    For i = 1 To 9
                        If (i = 2 Or i = 3 Or i = 6 Or i = 7) Then       '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1
                            ' Here the dash rows are 4 and 5, the reverse of sliding, so
                            ' overturning numbers appear only on rows 1, 8 and 9.
                            If (i = 4 Or i = 5) Then Sintesi_VERIFICHE += "     --        --       --    --" + vbCrLf
                            If (i <> 4 And i <> 5) Then
                                s1 = Format(Azione_Rib(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1
                                s1 = Format(Resistenza_Rib(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1
                                s1 = Format(Fatt_sic_Rib(i), "####0.00")
                                If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                If (Fatt_sic_Rib(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                                Sintesi_VERIFICHE += s1 + vbCrLf
                            End If
                            '-------------------------------------------------------------------------------------------------------
                        End If
                    Next

                End If
                ' With Spinte_ko = 1 rows 1, 4 and 5 all print overturning numbers; no dash rule
                ' exists in this loop.
                If Spinte_ko = 1 Then
                    For i = 1 To 5
                        If (i = 2 Or i = 3) Then       '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1
                            s1 = Format(Azione_Rib(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1
                            s1 = Format(Resistenza_Rib(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1
                            s1 = Format(Fatt_sic_Rib(i), "####0.00")
                            If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            If (Fatt_sic_Rib(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                            Sintesi_VERIFICHE += s1 + vbCrLf
                            '-------------------------------------------------------------------------------------------------------
                        End If
                    Next
                    '-------------------------------------------------------------------------------------------------------                        
                End If

            End If
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            Sintesi_VERIFICHE += vbCrLf

            'CAPACITA' PORTANTE
            Sintesi_VERIFICHE += "CAPACITA' PORTANTE                          Az.(Ed)  Res.(Rd)   fs   chk" + vbCrLf
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf

            ' Units 3, 2 and 1 select kN, kg and t.
            If Units = 3 Then s1 = "NC Descrizione                               [kN]      [kN]    [-]" + vbCrLf
            If Units = 2 Then s1 = "NC Descrizione                               [kg]      [kg]    [-]" + vbCrLf
            If Units = 1 Then s1 = "NC Descrizione                                [t]       [t]    [-]" + vbCrLf
            Sintesi_VERIFICHE += s1
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            If Normativa = "NTC08" Then
                For i = 1 To 7
                    If (Approccio_Calcolo = 2 And (i = 2 Or i = 6 Or i = 7)) Then      '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                    Else
                        s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                        If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                        Sintesi_VERIFICHE += s1

                        ' Within combinations 1 to 7 only 3 can match this test, so combination 3
                        ' is the one dash row in this NTC08 table.
                        If (i = 3 Or i = 8 Or i = 9) Then Sintesi_VERIFICHE += "     --        --       --    --" + vbCrLf
                        If (i <> 3 And i <> 8 And i <> 9) Then
                            ' Bearing capacity uses its own action, resistance and safety-factor
                            ' arrays.
                            s1 = Format(Azione_Cap(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Resistenza_Cap(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Fatt_sic_Cap(i), "####0.00")
                            If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            ' Pass flag rule: unrounded safety factor of at least 1 prints ok,
                            ' anything below prints NV(*).
                            If (Fatt_sic_Cap(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                            Sintesi_VERIFICHE += s1 + vbCrLf
                        End If
                        '-------------------------------------------------------------------------------------------------------
                    End If
                Next
            End If
            If Normativa = "NTC18" Then          '# 0.5.4.0
                If Spinte_ko = 0 Then
                    ' NTC18 with Spinte_ko = 0: same nine-combination numbering as the other
                    ' tables of this block.
                    For i = 1 To 9
                        ' The empty branch drops combinations 2, 3, 6 and 7.
                        If (i = 2 Or i = 3 Or i = 6 Or i = 7) Then 
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1

                            ' Combinations 8 and 9 print dashes, so bearing-capacity numbers
                            ' appear only on rows 1, 4 and 5.
                            If (i = 3 Or i = 8 Or i = 9) Then Sintesi_VERIFICHE += "     --        --       --    --" + vbCrLf
                            If (i <> 3 And i <> 8 And i <> 9) Then
                                s1 = Format(Azione_Cap(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1

                                s1 = Format(Resistenza_Cap(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1

                                s1 = Format(Fatt_sic_Cap(i), "####0.00")
                                If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                If (Fatt_sic_Cap(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                                Sintesi_VERIFICHE += s1 + vbCrLf
                            End If
                            '-------------------------------------------------------------------------------------------------------
                        End If
                    Next
                End If
                If Spinte_ko = 1 Then
                    ' Spinte_ko = 1: rows 1, 4 and 5 remain.
                    For i = 1 To 5
                        If (i = 2 Or i = 3) Then      '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1

                            ' Combination 3 is filtered out above, so each row of this loop prints
                            ' numbers.
                            If i = 3 Then Sintesi_VERIFICHE += "     --        --       --    --" + vbCrLf
                            If i <> 3 Then
                                s1 = Format(Azione_Cap(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1

                                s1 = Format(Resistenza_Cap(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1

                                s1 = Format(Fatt_sic_Cap(i), "####0.00")
                                If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                If (Fatt_sic_Cap(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                                Sintesi_VERIFICHE += s1 + vbCrLf
                            End If
                            '-------------------------------------------------------------------------------------------------------
                        End If
                    Next
                    '-------------------------------------------------------------------------------------------------------                                        
                End If

            End If
            ' Closes the bearing-capacity table and with it the direct-foundation block.
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            Sintesi_VERIFICHE += vbCrLf
        End If

        ' Pile block, cases 2 and 4: sliding, overturning, and bearing capacity for the VALLE and
        ' MONTE piles listed as separate tables.
        If (ic = 2 Or ic = 4) Then       'OPERE DI CONTENIMENTO IN FONDAZIONE INDIRETTA
            'SCORRIMENTO
            Sintesi_VERIFICHE += "SCORRIMENTO (VERIFICA PALI)                 Az.(Ed)  Res.(Rd)   fs   chk" + vbCrLf
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            If Units = 3 Then s1 = "NC Descrizione                               [kN]      [kN]    [-]" + vbCrLf
            If Units = 2 Then s1 = "NC Descrizione                               [kg]      [kg]    [-]" + vbCrLf
            If Units = 1 Then s1 = "NC Descrizione                                [t]       [t]    [-]" + vbCrLf
            Sintesi_VERIFICHE += s1
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            ' NTC08 row filter is the same as in every other table: Approccio_Calcolo = 2 drops 2,
            ' 6 and 7.
            If Normativa = "NTC08" Then
                For i = 1 To 7
                    If (Approccio_Calcolo = 2 And (i = 2 Or i = 6 Or i = 7)) Then         '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                    Else
                        s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                        If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                        Sintesi_VERIFICHE += s1

                        ' Combination 3 prints dashes for pile sliding.
                        If (i = 3) Then Sintesi_VERIFICHE += "     --        --       --    --" + vbCrLf
                        If (i <> 3) Then
                            s1 = Format(Azione_Sciv(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Resistenza_Sciv(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Fatt_sic_Sciv(i), "####0.00")
                            If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            If (Fatt_sic_Sciv(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                            Sintesi_VERIFICHE += s1 + vbCrLf
                        End If
                        '-------------------------------------------------------------------------------------------------------
                    End If
                Next
            End If
            ' NTC18 pile sliding follows the same Spinte_ko split as the direct case.
            If Normativa = "NTC18" Then         '# 0.5.4.0
                If Spinte_ko = 0 Then
                    For i = 1 To 9
                        If (i = 2 Or i = 3 Or i = 6 Or i = 7) Then         '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1

                            ' Dash rows 8 and 9 leave numbers on rows 1, 4 and 5 only.
                            If (i = 3 Or i = 8 Or i = 9) Then Sintesi_VERIFICHE += "     --        --       --    --" + vbCrLf
                            If (i <> 3 And i <> 8 And i <> 9) Then
                                s1 = Format(Azione_Sciv(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1

                                s1 = Format(Resistenza_Sciv(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1

                                s1 = Format(Fatt_sic_Sciv(i), "####0.00")
                                If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                If (Fatt_sic_Sciv(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                                Sintesi_VERIFICHE += s1 + vbCrLf
                            End If
                            '-------------------------------------------------------------------------------------------------------
                        End If
                    Next
                End If
                ' Spinte_ko = 1: rows 1, 4 and 5, all numeric.
                If Spinte_ko = 1 Then
                    For i = 1 To 5
                        If (i = 2 Or i = 3) Then         '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1

                            If i = 3 Then Sintesi_VERIFICHE += "     --        --       --    --" + vbCrLf
                            If i <> 3 Then
                                s1 = Format(Azione_Sciv(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1

                                s1 = Format(Resistenza_Sciv(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1

                                s1 = Format(Fatt_sic_Sciv(i), "####0.00")
                                If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                If (Fatt_sic_Sciv(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                                Sintesi_VERIFICHE += s1 + vbCrLf
                            End If
                            '-------------------------------------------------------------------------------------------------------
                        End If
                    Next
                    '-------------------------------------------------------------------------------------------------------                                        
                End If

            End If
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            Sintesi_VERIFICHE += vbCrLf

            'RIBALTAMENTO
            Sintesi_VERIFICHE += "RIBALTAMENTO                                Az.(Ed)  Res.(Rd)   fs   chk" + vbCrLf
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            ' Units 3, 2 and 1 select kNm, kgm and tm.
            If Units = 3 Then s1 = "NC Descrizione                              [kNm]     [kNm]    [-]" + vbCrLf
            If Units = 2 Then s1 = "NC Descrizione                              [kgm]     [kgm]    [-]" + vbCrLf
            If Units = 1 Then s1 = "NC Descrizione                               [tm]      [tm]    [-]" + vbCrLf
            Sintesi_VERIFICHE += s1
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            If Normativa = "NTC08" Then
                For i = 1 To 7
                    ' No dash row under NTC08: every retained combination, 3 included, prints
                    ' overturning numbers.
                    If (Approccio_Calcolo = 2 And (i = 2 Or i = 6 Or i = 7)) Then '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                    Else
                        s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                        If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                        Sintesi_VERIFICHE += s1

                        s1 = Format(Azione_Rib(i), "######0.00")
                        If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        Sintesi_VERIFICHE += s1

                        s1 = Format(Resistenza_Rib(i), "######0.00")
                        If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        Sintesi_VERIFICHE += s1

                        s1 = Format(Fatt_sic_Rib(i), "####0.00")
                        If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        If (Fatt_sic_Rib(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                        Sintesi_VERIFICHE += s1 + vbCrLf
                    End If
                Next
            End If
            If Normativa = "NTC18" Then    '# 0.5.4.0
                If Spinte_ko = 0 Then
                    For i = 1 To 9
                        If (i = 2 Or i = 3 Or i = 6 Or i = 7) Then  '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1

                            ' Under NTC18 with Spinte_ko = 0, rows 4 and 5 are dashes and rows 1,
                            ' 8 and 9 carry numbers.
                            If (i = 4 Or i = 5) Then Sintesi_VERIFICHE += "     --        --       --    --" + vbCrLf
                            If (i <> 4 And i <> 5) Then
                                s1 = Format(Azione_Rib(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1

                                s1 = Format(Resistenza_Rib(i), "######0.00")
                                If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                Sintesi_VERIFICHE += s1

                                s1 = Format(Fatt_sic_Rib(i), "####0.00")
                                If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                                Mid(s1, Len(s1) - 2, 1) = "."
                                If (Fatt_sic_Rib(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                                Sintesi_VERIFICHE += s1 + vbCrLf
                            End If
                            '-------------------------------------------------------------------------------------------------------
                        End If
                    Next
                End If
                ' Spinte_ko = 1: rows 1, 4 and 5 all print overturning numbers.
                If Spinte_ko = 1 Then
                    For i = 1 To 5
                        If (i = 2 Or i = 3) Then  '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Azione_Rib(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Resistenza_Rib(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Fatt_sic_Rib(i), "####0.00")
                            If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            If (Fatt_sic_Rib(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                            Sintesi_VERIFICHE += s1 + vbCrLf
                            '-------------------------------------------------------------------------------------------------------
                        End If
                    Next
                    '-------------------------------------------------------------------------------------------------------                        
                End If

            End If
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            Sintesi_VERIFICHE += vbCrLf

            'CAPACITA' PORTANTE (PALI VALLE)
            Sintesi_VERIFICHE += "CAPACITA' PORTANTE (PALI VALLE)             Az.(Ed)  Res.(Rd)   fs   chk" + vbCrLf
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            ' Units 3, 2 and 1 select kN, kg and t.
            If Units = 3 Then s1 = "NC Descrizione                               [kN]      [kN]    [-]" + vbCrLf
            If Units = 2 Then s1 = "NC Descrizione                               [kg]      [kg]    [-]" + vbCrLf
            If Units = 1 Then s1 = "NC Descrizione                                [t]       [t]    [-]" + vbCrLf
            Sintesi_VERIFICHE += s1
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            If Normativa = "NTC08" Then
                For i = 1 To 7
                    If (Approccio_Calcolo = 2 And (i = 2 Or i = 6 Or i = 7)) Then  '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                    Else
                        s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                        If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                        Sintesi_VERIFICHE += s1

                        ' Reads the action, resistance and safety-factor arrays kept for the VALLE
                        ' piles.
                        s1 = Format(Azione_su_Pali_Valle(i), "######0.00")
                        If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        Sintesi_VERIFICHE += s1

                        s1 = Format(Resistenza_Pali_Valle(i), "######0.00")
                        If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        Sintesi_VERIFICHE += s1

                        s1 = Format(Fatt_sic_Pali_Valle(i), "####0.00")
                        If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        ' Pass flag rule: unrounded safety factor of at least 1 prints ok.
                        If (Fatt_sic_Pali_Valle(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                        Sintesi_VERIFICHE += s1 + vbCrLf
                        ' Continue For is the last statement of the loop body, so combination 3 is
                        ' still printed in full with its numbers.
                        If i = 3 Then Continue For
                    End If
                Next
            End If
            ' NTC18 VALLE piles: Spinte_ko = 0 keeps rows 1, 4, 5, 8 and 9; Spinte_ko = 1 keeps
            ' rows 1, 4 and 5.
            If Normativa = "NTC18" Then     '# 0.5.4.0
                If Spinte_ko = 0 Then
                    For i = 1 To 9
                        If (i = 2 Or i = 3 Or i = 6 Or i = 7) Then    '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Azione_su_Pali_Valle(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Resistenza_Pali_Valle(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Fatt_sic_Pali_Valle(i), "####0.00")
                            If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            If (Fatt_sic_Pali_Valle(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                            Sintesi_VERIFICHE += s1 + vbCrLf
                            ' Reached after the row is already complete, so rows 8 and 9 keep
                            ' their numbers here.
                            If (i = 3 Or i = 8 Or i = 9) Then Continue For
                        End If
                    Next
                End If
                ' Spinte_ko = 1 keeps rows 1, 4 and 5, each with numbers.
                If Spinte_ko = 1 Then
                    For i = 1 To 5
                        If (i = 2 Or i = 3) Then     '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Azione_su_Pali_Valle(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Resistenza_Pali_Valle(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Fatt_sic_Pali_Valle(i), "####0.00")
                            If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            If (Fatt_sic_Pali_Valle(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                            Sintesi_VERIFICHE += s1 + vbCrLf
                            ' Combination 3 is filtered out earlier, so this test never matches.
                            If (i = 3) Then Continue For
                        End If
                    Next
                    '-------------------------------------------------------------------------------------------------------                        
                End If

            End If
            ' Closes the VALLE pile table.
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            Sintesi_VERIFICHE += vbCrLf

            'CAPACITA' PORTANTE (PALI MONTE)
            Sintesi_VERIFICHE += "CAPACITA' PORTANTE (PALI MONTE)             Az.(Ed)  Res.(Rd)   fs   chk" + vbCrLf
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            ' Units 3, 2 and 1 select kN, kg and t.
            If Units = 3 Then s1 = "NC Descrizione                               [kN]      [kN]    [-]" + vbCrLf
            If Units = 2 Then s1 = "NC Descrizione                               [kg]      [kg]    [-]" + vbCrLf
            If Units = 1 Then s1 = "NC Descrizione                                [t]       [t]    [-]" + vbCrLf
            Sintesi_VERIFICHE += s1
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            If Normativa = "NTC08" Then
                For i = 1 To 7
                    If (Approccio_Calcolo = 2 And (i = 2 Or i = 6 Or i = 7)) Then  '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                    Else
                        s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                        If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                        Sintesi_VERIFICHE += s1

                        ' Reads the action, resistance and safety-factor arrays kept for the MONTE
                        ' piles.
                        s1 = Format(Azione_su_Pali_Monte(i), "######0.00")
                        If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        Sintesi_VERIFICHE += s1

                        s1 = Format(Resistenza_Pali_Monte(i), "######0.00")
                        If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        Sintesi_VERIFICHE += s1

                        s1 = Format(Fatt_sic_Pali_Monte(i), "####0.00")
                        If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        ' Pass flag rule: unrounded safety factor of at least 1 prints ok.
                        If (Fatt_sic_Pali_Monte(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                        Sintesi_VERIFICHE += s1 + vbCrLf
                        ' As in the VALLE table, combination 3 has already been printed with
                        ' numbers before this test.
                        If i = 3 Then Continue For
                    End If
                Next
            End If
            ' NTC18 MONTE piles use the same Spinte_ko split: five rows for 0, three rows for 1.
            If Normativa = "NTC18" Then    '# 0.5.4.0
                If Spinte_ko = 0 Then
                    For i = 1 To 9
                        If (i = 2 Or i = 3 Or i = 6 Or i = 7) Then    '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Azione_su_Pali_Monte(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Resistenza_Pali_Monte(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Fatt_sic_Pali_Monte(i), "####0.00")
                            If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            If (Fatt_sic_Pali_Monte(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                            Sintesi_VERIFICHE += s1 + vbCrLf
                            ' Rows 8 and 9 are already complete with numbers when this test runs.
                            If (i = 3 Or i = 8 Or i = 9) Then Continue For
                        End If
                    Next
                End If
                ' Spinte_ko = 1 keeps rows 1, 4 and 5.
                If Spinte_ko = 1 Then
                    For i = 1 To 5
                        If (i = 2 Or i = 3) Then     '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Azione_su_Pali_Monte(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Resistenza_Pali_Monte(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Fatt_sic_Pali_Monte(i), "####0.00")
                            If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            If (Fatt_sic_Pali_Monte(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                            Sintesi_VERIFICHE += s1 + vbCrLf
                            If (i = 3) Then Continue For
                        End If
                    Next
                    '-------------------------------------------------------------------------------------------------------                        
                End If

            End If
            ' Closes the MONTE pile table and with it the pile block.
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            Sintesi_VERIFICHE += vbCrLf
        End If

        'CAPACITA PORTANTE TIRANTI
        If (ic = 3 Or ic = 4) Then
            ' Force units again, because the tie-rod table compares axial actions with
            ' resistances.
            Sintesi_VERIFICHE += "CAPACITA' PORTANTE (TIRANTI)                Az.(Ed)  Res.(Rd)   fs   chk" + vbCrLf
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            ' Units 3, 2 and 1 select kN, kg and t.
            If Units = 3 Then s1 = "NC Descrizione                               [kN]      [kN]    [-]" + vbCrLf
            If Units = 2 Then s1 = "NC Descrizione                               [kg]      [kg]    [-]" + vbCrLf
            If Units = 1 Then s1 = "NC Descrizione                                [t]       [t]    [-]" + vbCrLf
            Sintesi_VERIFICHE += s1
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            If Normativa = "NTC08" Then
                For i = 1 To 7
                    ' NTC08 row filter: Approccio_Calcolo = 2 drops combinations 2, 6 and 7.
                    If (Approccio_Calcolo = 2 And (i = 2 Or i = 6 Or i = 7)) Then  '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                    Else
                        s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                        If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                        Sintesi_VERIFICHE += s1

                        ' Reads the tie-rod action and resistance arrays, with the safety factor
                        ' taken from Fatt_sic_Tirante.
                        s1 = Format(Azione_su_Tiranti(i), "######0.00")
                        If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        Sintesi_VERIFICHE += s1

                        s1 = Format(Resistenza_Tiranti(i), "######0.00")
                        If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        Sintesi_VERIFICHE += s1

                        s1 = Format(Fatt_sic_Tirante(i), "####0.00")
                        If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                        Mid(s1, Len(s1) - 2, 1) = "."
                        ' Pass flag rule: unrounded safety factor of at least 1 prints ok,
                        ' otherwise NV(*).
                        If (Fatt_sic_Tirante(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                        Sintesi_VERIFICHE += s1 + vbCrLf
                        ' Row 3 is complete with numbers before this test, so no tie-rod row is
                        ' replaced by dashes.
                        If i = 3 Then Continue For
                    End If
                Next
            End If
            ' NTC18 tie rods: Spinte_ko = 0 gives rows 1, 4, 5, 8 and 9; Spinte_ko = 1 gives rows
            ' 1, 4 and 5.
            If Normativa = "NTC18" Then     '# 0.5.4.0
                If Spinte_ko = 0 Then
                    For i = 1 To 9
                        If (i = 2 Or i = 3 Or i = 6 Or i = 7) Then    '# 0.4.2.4 diversa numerazione nelle combinaziioni DM2008   # 0.4.0.3
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Azione_su_Tiranti(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Resistenza_Tiranti(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Fatt_sic_Tirante(i), "####0.00")
                            If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            If (Fatt_sic_Tirante(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                            Sintesi_VERIFICHE += s1 + vbCrLf
                            ' Rows 8 and 9 are already written with numbers at this point.
                            If (i = 3 Or i = 8 Or i = 9) Then Continue For
                        End If
                    Next
                End If
                ' Spinte_ko = 1 limits the tie-rod table to combinations 1 to 5.
                If Spinte_ko = 1 Then
                    For i = 1 To 5
                        ' The empty branch drops combinations 2 and 3, leaving 1, 4 and 5.
                        If (i = 2 Or i = 3) Then
                        Else
                            s1 = Format(i, " # ") + Left(Comb_Description(i), 37)
                            If Len(s1) < 40 Then s1 = s1 + StrDup(40 - Len(s1), " ")
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Azione_su_Tiranti(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Resistenza_Tiranti(i), "######0.00")
                            If Len(s1) < 10 Then s1 = StrDup(10 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            Sintesi_VERIFICHE += s1

                            s1 = Format(Fatt_sic_Tirante(i), "####0.00")
                            If Len(s1) < 7 Then s1 = StrDup(7 - Len(s1), " ") + s1
                            Mid(s1, Len(s1) - 2, 1) = "."
                            If (Fatt_sic_Tirante(i) >= 1) Then s1 = s1 + "   ok" Else s1 = s1 + "   NV(*)"
                            Sintesi_VERIFICHE += s1 + vbCrLf
                            If (i = 3) Then Continue For
                        End If
                    Next
                    '-------------------------------------------------------------------------------------------------------   
                End If

            End If
            ' Final rule and blank line; whatever the case, a non-empty section set leaves the
            ' result ending with two line breaks.
            Sintesi_VERIFICHE += "-------------------------------------------------------------------------" + vbCrLf
            Sintesi_VERIFICHE += vbCrLf
        End If

    End Function

End Module
