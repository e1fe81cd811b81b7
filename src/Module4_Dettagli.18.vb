' Builds the plain-text report section that lists, segment by segment along the wall height, the
' design effective active pressures used only for the seismic overturning checks. One function
' returns the fixed heading and legend. The other returns the table for one load combination,
' reading segment geometry, partial coefficients, the unit choice and pressure arrays that other
' code must already have filled in module-level state. Only combinations 8 and 9 produce text, and
' they differ only in whether the SisUp or the SisDw pressure arrays are read. Both functions
' return strings and change no shared state, so the caller decides where and in what order they
' are written.
Partial Module Module4_Dettagli


    '************** DETTAGLI *************
    Function Scrivi_Intestazione_pressioni_ka_RIB() As String

        '*************************************************************************************
        '*** Descrizione: Scrive singole componenti di pressione attiva ka (RIBALTAMENTO)  ***
        '***              agenti sul paramento posteriore per verifiche sismiche           ***
        '*************************************************************************************

        Scrivi_Intestazione_pressioni_ka_RIB = ""

        ' The text is built by appending to the function name itself, which acts as the return
        ' variable. The two empty lines first separate this heading from whatever text precedes it
        ' in the report.
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + vbCrLf
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + vbCrLf
        ' The rule lines are wider than the data rows of the combination table, which take 82
        ' characters each.
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "============================================================================================" + vbCrLf
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "***  PRESSIONI ATTIVE EFFICACI DI CALCOLO LUNGO L'ELEVAZIONE  ***                           " + vbCrLf
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "     PER LE SOLE VERIFICHE A RIBALTAMENTO IN CONDIZIONI SISMICHE (NTC18 - 7.11.6.2.1)       " + vbCrLf
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "============================================================================================" + vbCrLf
        ' The legend names the columns printed by Scrivi_PRESSIONI_Combinazioni_ka_RIB, so both
        ' must change together if a column is added or renamed.
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "Legenda:  " + vbCrLf
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "z          = Quota a partire dal piano fondazione" + vbCrLf
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "sig_T      = Componente di tensione efficace del Terreno" + vbCrLf
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "Gamma_G1   = Coeff. di combinazione" + vbCrLf
        ' This matches the table, where Sig_Td is printed as CSI2(1) times the soil value.
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "sig_Td     = sig_T * Gamma_G1 = Tensione di Calcolo del Terreno" + vbCrLf
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "" + vbCrLf
        ' In the table this soil-independent overload value comes from a single array per segment,
        ' so it is the same on both lines of a segment.
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "sig_Q      = Componente di tensione efficace per Sovraccarico" + vbCrLf
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "Gamma_Q    = Coeff. di combinazione" + vbCrLf
        ' Sig_Qd in the table uses Gamma_Sovra, which the combination function decides from
        ' Tipo_Sovra and the sign of Sovra.
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "sig_Qd     = sig_Q * Gamma_Q = Tensione di Calcolo per Sovracc." + vbCrLf
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "" + vbCrLf
        ' The table does not add Sig_Td and Sig_Qd. It prints the value stored in
        ' RIB_Sigma_Sism_ris1 or RIB_Sigma_Sism_ris2, so this formula describes those stored
        ' arrays rather than a sum done here.
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "Sig_eff    = sig_Td + sig_Qd = Tensione Risultante efficace" + vbCrLf
        ' The trailing blank line leaves a gap before the first combination table that follows.
        Scrivi_Intestazione_pressioni_ka_RIB = Scrivi_Intestazione_pressioni_ka_RIB + "" + vbCrLf

    End Function


    ''' <summary>
    ''' Returns the pressure table for combination NC, reading N_Segmenti, the segment arrays, Hw,
    ''' CSI2, Csi2_Sovra, Tipo_Sovra, Sovra, Units and the RIB_ arrays. All of these must be set
    ''' before the call. Any NC other than 8 or 9 returns an empty string.
    ''' </summary>
    Function Scrivi_PRESSIONI_Combinazioni_ka_RIB(ByVal NC As Integer) As String

        '*************************************************************************************
        '*** Descrizione: Scrive dettaglio delle pressioni ka                              ***
        '***              agenti sul paramento posteriore per verifiche sismiche           ***
        '***              delle singole Combinazioni di carico NC                          ***
        '*************************************************************************************

        Dim I, d As Integer
        ' Accumulates the whole table. It stays empty when NC matches no case, which makes the
        ' function return "".
        Dim Testo As String = ""
        Dim stringa As String = ""
        ' Holds the " Sfav." or " Fav." suffix printed after the overload type. It stays empty
        ' when Tipo_Sovra equals none of Tipo_Forza(1) to Tipo_Forza(4).
        Dim ford As String = ""
        ' This is the partial coefficient applied to the overload column, chosen per combination
        ' before any row is written.
        Dim Gamma_Sovra As Single

        ' Each case repeats the same coefficient logic and layout. A change to one case has to be
        ' copied to the other to keep both tables alike.
        Select Case NC

            ' *** SISMA verso MONTE (R) *** 
            Case 8

                '*** SOVRACCARICO NON GIOVEVOLE ******
                Gamma_Sovra = Csi2_Sovra
                ' A zero or positive Sovra counts as unfavourable. In these four tests the
                ' coefficient stays Csi2_Sovra, and only the label changes.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Gamma_Sovra = Csi2_Sovra : ford = " Sfav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Gamma_Sovra = Csi2_Sovra : ford = " Sfav."
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Gamma_Sovra = Csi2_Sovra : ford = " Sfav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Gamma_Sovra = Csi2_Sovra : ford = " Sfav."
                '*** SOVRACCARICO GIOVEVOLE ******
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Gamma_Sovra = Csi2_Sovra : ford = " Fav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Gamma_Sovra = Csi2_Sovra : ford = " Fav."
                ' This is the only branch that changes the coefficient. With Tipo_Forza(3) and a
                ' negative Sovra, Gamma_Sovra becomes 0, so the Sig_Qd column shows 0.00 on every
                ' row while Sig_eff is still read from the stored array.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Gamma_Sovra = 0 : ford = " Fav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Gamma_Sovra = Csi2_Sovra : ford = " Fav."

                Testo = ""
                ' Format(NC, "#") prints 8 here. Comb_Description is indexed by the same NC.
                Testo = Testo + "COMBINAZIONE DI CARICO N. " + Format(NC, "#") + ": " + Comb_Description(NC) + vbCrLf
                Testo = Testo + "=======================================================================================" + vbCrLf
                Testo = Testo + "Coefficienti parziali di combinazione delle azioni:" + vbCrLf
                ' The soil coefficient line always shows Tipo_Forza(1) with " Sfav.", whatever the
                ' inputs.
                Testo = Testo + "Spinta del terreno:  Gamma_G1 = " + Format(CSI2(1), "0.00") + " (" + Tipo_Forza(1) + " Sfav. )" + vbCrLf
                Testo = Testo + "Spinta del sovracc.: Gamma_Q  = " + Format(Gamma_Sovra, "0.00") + " (" + Tipo_Sovra + ford + ")" + vbCrLf
                Testo = Testo + "---------------------------------------------------------------------------------------" + vbCrLf
                ' Data fields are padded to widths 4, 9, 10, 8, 10, 12, 7, 10 and 12, which total
                ' 82 characters and line up under these headings.
                Testo = Testo + "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " + vbCrLf
                ' Units only selects the label row, and no value is converted here. A Units value
                ' outside 1 to 3 leaves the table with no unit row.
                If Units = 3 Then Testo = Testo + "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " + vbCrLf
                If Units = 2 Then Testo = Testo + "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" + vbCrLf
                If Units = 1 Then Testo = Testo + "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " + vbCrLf
                Testo = Testo + "=======================================================================================" + vbCrLf

                ' Each segment prints two lines and a separator: the first at y1_Segm with the
                ' arrays ending in 1, the second at y2_Segm with those ending in 2. With
                ' N_Segmenti below 1 only the heading is returned.
                For I = 1 To N_Segmenti
                    d = N_terreno_Segm(I)
                    ' The literal spaces in the pattern plus the extra space for single digits
                    ' keep the index 4 wide. For example, I = 3 gives "   3" and I = 12 gives "
                    ' 12".
                    stringa = Format(I, "  ##")
                    If I < 10 Then stringa = " " + stringa
                    ' Segments whose two ends are both at or below Hw get "**" over the first two
                    ' characters of the index. The width is unchanged, so alignment holds.
                    If y2_Segm(I) <= Hw And y1_Segm(I) <= Hw Then Mid$(stringa, 1, 2) = "**"
                    Testo = Testo + stringa

                    ' Padding only adds spaces when the text is shorter than the field. A longer
                    ' number is not cut, so it pushes every later column right.
                    stringa = Format(y1_Segm(I), "#####0.00")
                    If Len(stringa) < 9 Then stringa = StrDup(9 - Len(stringa), " ") + stringa
                    ' Overwriting the third character from the end forces a period as decimal
                    ' separator, whatever separator the locale gives Format. For example, "3,50"
                    ' padded to "      3,50" becomes "      3.50".
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    ' A negative pressure is printed as 0.00. The stored array is left unchanged.
                    If RIB_Sig_eff_SisUp1_D1(I) < 0 Then
                        stringa = Format(0.0#, "######0.00")
                    Else
                        stringa = Format(RIB_Sig_eff_SisUp1_D1(I), "######0.00")
                    End If
                    If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    ' The same coefficient is repeated on every line so each row reads on its own.
                    stringa = Format(CSI2(1), "####0.00")
                    If Len(stringa) < 8 Then stringa = StrDup(8 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    ' Sig_Td is computed here from the raw value. When that value is negative, the
                    ' printed 0.00 replaces the product.
                    If RIB_Sig_eff_SisUp1_D1(I) < 0 Then
                        stringa = Format(0.0#, "######0.00")
                    Else
                        stringa = Format(CSI2(1) * RIB_Sig_eff_SisUp1_D1(I), "######0.00")
                    End If
                    If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    ' The overload pressure has one value per segment, and the same array is read
                    ' again on the second line.
                    If RIB_Sig_q_SisUp_D1(I) < 0 Then
                        stringa = Format(0.0#, "########0.00")
                    Else
                        stringa = Format(RIB_Sig_q_SisUp_D1(I), "########0.00")
                    End If
                    If Len(stringa) < 12 Then stringa = StrDup(12 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    ' Gamma_Sovra is printed with the same value on every row of this combination.
                    stringa = Format(Gamma_Sovra, "###0.00")
                    If Len(stringa) < 7 Then stringa = StrDup(7 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    If RIB_Sig_q_SisUp_D1(I) < 0 Then
                        stringa = Format(0.0#, "######0.00")
                    Else
                        stringa = Format(Gamma_Sovra * RIB_Sig_q_SisUp_D1(I), "######0.00")
                    End If
                    If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    ' The resultant is read from a two-dimensional array indexed by combination
                    ' and segment, so NC must lie within its first dimension.
                    If RIB_Sigma_Sism_ris1(NC, I) < 0 Then
                        stringa = Format(0.0#, "########0.00")
                    Else
                        stringa = Format(RIB_Sigma_Sism_ris1(NC, I), "########0.00")
                    End If
                    If Len(stringa) < 12 Then stringa = StrDup(12 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa
                    ' Ends the line for the y1 end of the segment.
                    Testo = Testo + vbCrLf

                    ' The second line has no index field. Its 13-character z field equals the
                    ' 4-character index plus the 9-character z, so it aligns under the first line.
                    stringa = Format(y2_Segm(I), "#########0.00")
                    If Len(stringa) < 13 Then stringa = StrDup(13 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    ' The soil value for the y2 end comes from the array ending in 2, unlike the
                    ' overload value, which is shared by both ends.
                    If RIB_Sig_eff_SisUp2_D1(I) < 0 Then
                        stringa = Format(0.0#, "######0.00")
                    Else
                        stringa = Format(RIB_Sig_eff_SisUp2_D1(I), "######0.00")
                    End If
                    If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    stringa = Format(CSI2(1), "####0.00")
                    If Len(stringa) < 8 Then stringa = StrDup(8 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    If RIB_Sig_eff_SisUp2_D1(I) < 0 Then
                        stringa = Format(0.0#, "######0.00")
                    Else
                        stringa = Format(CSI2(1) * RIB_Sig_eff_SisUp2_D1(I), "######0.00")
                    End If
                    If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    ' This is the same overload element as on the first line, so Sig_Q and Sig_Qd
                    ' repeat on both lines of a segment.
                    If RIB_Sig_q_SisUp_D1(I) < 0 Then
                        stringa = Format(0.0#, "########0.00")
                    Else
                        stringa = Format(RIB_Sig_q_SisUp_D1(I), "########0.00")
                    End If
                    If Len(stringa) < 12 Then stringa = StrDup(12 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    stringa = Format(Gamma_Sovra, "###0.00")
                    If Len(stringa) < 7 Then stringa = StrDup(7 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    If RIB_Sig_q_SisUp_D1(I) < 0 Then
                        stringa = Format(0.0#, "######0.00")
                    Else
                        stringa = Format(Gamma_Sovra * RIB_Sig_q_SisUp_D1(I), "######0.00")
                    End If
                    If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    ' The resultant for the y2 end comes from RIB_Sigma_Sism_ris2, indexed by NC
                    ' as on the first line.
                    If RIB_Sigma_Sism_ris2(NC, I) < 0 Then
                        stringa = Format(0.0#, "########0.00")
                    Else
                        stringa = Format(RIB_Sigma_Sism_ris2(NC, I), "########0.00")
                    End If
                    If Len(stringa) < 12 Then stringa = StrDup(12 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa
                    Testo = Testo + vbCrLf
                    ' The dashed separator closes each segment's pair of lines.
                    Testo = Testo + "---------------------------------------------------------------------------------------" + vbCrLf

                Next I

            ' *** SISMA verso VALLE (R) *** 
            Case 9

                '*** SOVRACCARICO NON GIOVEVOLE ******
                Gamma_Sovra = Csi2_Sovra
                ' This coefficient and label choice is identical to combination 8, including
                ' Gamma_Sovra = 0 for Tipo_Forza(3) with a negative Sovra.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Gamma_Sovra = Csi2_Sovra : ford = " Sfav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Gamma_Sovra = Csi2_Sovra : ford = " Sfav."
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Gamma_Sovra = Csi2_Sovra : ford = " Sfav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Gamma_Sovra = Csi2_Sovra : ford = " Sfav."
                '*** SOVRACCARICO GIOVEVOLE ******
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Gamma_Sovra = Csi2_Sovra : ford = " Fav."
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Gamma_Sovra = Csi2_Sovra : ford = " Fav."
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Gamma_Sovra = 0 : ford = " Fav."
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Gamma_Sovra = Csi2_Sovra : ford = " Fav."

                ' Testo is reset, so the returned text holds only this combination.
                Testo = ""
                Testo = Testo + "COMBINAZIONE DI CARICO N. " + Format(NC, "#") + ": " + Comb_Description(NC) + vbCrLf
                Testo = Testo + "=======================================================================================" + vbCrLf
                Testo = Testo + "Coefficienti parziali di combinazione delle azioni:" + vbCrLf
                Testo = Testo + "Spinta del terreno:  Gamma_G1 = " + Format(CSI2(1), "0.00") + " (" + Tipo_Forza(1) + " Sfav. )" + vbCrLf
                Testo = Testo + "Spinta del sovracc.: Gamma_Q  = " + Format(Gamma_Sovra, "0.00") + " (" + Tipo_Sovra + ford + ")" + vbCrLf
                Testo = Testo + "---------------------------------------------------------------------------------------" + vbCrLf
                Testo = Testo + "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " + vbCrLf
                If Units = 3 Then Testo = Testo + "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " + vbCrLf
                If Units = 2 Then Testo = Testo + "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" + vbCrLf
                If Units = 1 Then Testo = Testo + "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " + vbCrLf
                Testo = Testo + "=======================================================================================" + vbCrLf

                ' The layout is the same as combination 8, but the soil and overload values come
                ' from the SisDw arrays. The resultant arrays are shared with combination 8 and
                ' kept apart only by the NC index.
                For I = 1 To N_Segmenti
                    d = N_terreno_Segm(I)
                    stringa = Format(I, "  ##")
                    If I < 10 Then stringa = " " + stringa
                    If y2_Segm(I) <= Hw And y1_Segm(I) <= Hw Then Mid$(stringa, 1, 2) = "**"
                    Testo = Testo + stringa

                    stringa = Format(y1_Segm(I), "#####0.00")
                    If Len(stringa) < 9 Then stringa = StrDup(9 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    ' As in combination 8, a negative value prints as 0.00 and its product with
                    ' CSI2(1) is skipped.
                    If RIB_Sig_eff_SisDw1_D1(I) < 0 Then
                        stringa = Format(0.0#, "######0.00")
                    Else
                        stringa = Format(RIB_Sig_eff_SisDw1_D1(I), "######0.00")
                    End If
                    If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    stringa = Format(CSI2(1), "####0.00")
                    If Len(stringa) < 8 Then stringa = StrDup(8 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    If RIB_Sig_eff_SisDw1_D1(I) < 0 Then
                        stringa = Format(0.0#, "######0.00")
                    Else
                        stringa = Format(CSI2(1) * RIB_Sig_eff_SisDw1_D1(I), "######0.00")
                    End If
                    If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    ' One overload value per segment is used on both lines, as in combination 8.
                    If RIB_Sig_q_SisDw_D1(I) < 0 Then
                        stringa = Format(0.0#, "########0.00")
                    Else
                        stringa = Format(RIB_Sig_q_SisDw_D1(I), "########0.00")
                    End If
                    If Len(stringa) < 12 Then stringa = StrDup(12 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    stringa = Format(Gamma_Sovra, "###0.00")
                    If Len(stringa) < 7 Then stringa = StrDup(7 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    If RIB_Sig_q_SisDw_D1(I) < 0 Then
                        stringa = Format(0.0#, "######0.00")
                    Else
                        stringa = Format(Gamma_Sovra * RIB_Sig_q_SisDw_D1(I), "######0.00")
                    End If
                    If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    ' NC is 9 here, so this reads the second row of the shared resultant array.
                    If RIB_Sigma_Sism_ris1(NC, I) < 0 Then
                        stringa = Format(0.0#, "########0.00")
                    Else
                        stringa = Format(RIB_Sigma_Sism_ris1(NC, I), "########0.00")
                    End If
                    If Len(stringa) < 12 Then stringa = StrDup(12 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa
                    Testo = Testo + vbCrLf

                    ' The 13-character field aligns the y2 value under the index and z columns of
                    ' the line above.
                    stringa = Format(y2_Segm(I), "#########0.00")
                    If Len(stringa) < 13 Then stringa = StrDup(13 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    ' The y2 soil value comes from the array ending in 2.
                    If RIB_Sig_eff_SisDw2_D1(I) < 0 Then
                        stringa = Format(0.0#, "######0.00")
                    Else
                        stringa = Format(RIB_Sig_eff_SisDw2_D1(I), "######0.00")
                    End If
                    If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    stringa = Format(CSI2(1), "####0.00")
                    If Len(stringa) < 8 Then stringa = StrDup(8 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    If RIB_Sig_eff_SisDw2_D1(I) < 0 Then
                        stringa = Format(0.0#, "######0.00")
                    Else
                        stringa = Format(CSI2(1) * RIB_Sig_eff_SisDw2_D1(I), "######0.00")
                    End If
                    If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    If RIB_Sig_q_SisDw_D1(I) < 0 Then
                        stringa = Format(0.0#, "########0.00")
                    Else
                        stringa = Format(RIB_Sig_q_SisDw_D1(I), "########0.00")
                    End If
                    If Len(stringa) < 12 Then stringa = StrDup(12 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    stringa = Format(Gamma_Sovra, "###0.00")
                    If Len(stringa) < 7 Then stringa = StrDup(7 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    If RIB_Sig_q_SisDw_D1(I) < 0 Then
                        stringa = Format(0.0#, "######0.00")
                    Else
                        stringa = Format(Gamma_Sovra * RIB_Sig_q_SisDw_D1(I), "######0.00")
                    End If
                    If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa

                    ' The resultant for the y2 end comes from RIB_Sigma_Sism_ris2 at row NC.
                    If RIB_Sigma_Sism_ris2(NC, I) < 0 Then
                        stringa = Format(0.0#, "########0.00")
                    Else
                        stringa = Format(RIB_Sigma_Sism_ris2(NC, I), "########0.00")
                    End If
                    If Len(stringa) < 12 Then stringa = StrDup(12 - Len(stringa), " ") + stringa
                    Mid$(stringa, Len(stringa) - 2, 1) = "."
                    Testo = Testo + stringa
                    Testo = Testo + vbCrLf
                    ' The separator follows every segment, including the last one.
                    Testo = Testo + "---------------------------------------------------------------------------------------" + vbCrLf

                Next I

        End Select

        ' Returns the accumulated table, or "" when NC was neither 8 nor 9.
        Scrivi_PRESSIONI_Combinazioni_ka_RIB = Testo

    End Function


End Module
