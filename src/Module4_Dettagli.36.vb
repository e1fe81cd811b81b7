' Builds the plain-text report sections on tie-rod forces and on the tie bearing-capacity check,
' each function returning a block of CR LF terminated lines. The two header functions print the
' tie geometry, pretension and anchor resistance values. The two functions taking NC print the
' results of one load combination by reading arrays indexed by NC, so those arrays must already
' hold that combination's results. Every number goes through the same pattern: Format with two
' decimals, left padding with spaces to a fixed width, and a forced dot as decimal separator,
' followed by a unit chosen from Units (3 kN, 2 kg, 1 t). The functions only read shared values
' and assign nothing outside their own locals.
Partial Module Module4_Dettagli

    ''' <summary>
    ''' Returns the title banner followed by five lines: position xt and yt, spacing it, inclination
    ''' at and pretension To, each value right-aligned in a 10-character field.
    ''' </summary>
    Function Scrivi_Intestazione_Forza_Tiranti() As String

        Dim Testo_Risultati As String = ""

        Testo_Risultati = Testo_Risultati +
                         "==============================================================" & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati +
                        "            DETTAGLIO CALCOLO FORZE NEI TIRANTI               " & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati +
                          "==============================================================" & Chr(13) & Chr(10)

        Dim STRINGA As String
        ' Format writes the decimal separator of the current culture. The field is then padded to
        ' 10 characters, and the third-from-last character, which is that separator given the two
        ' fixed decimals, is overwritten with a dot. Example: 3.5 formatted under a comma-decimal
        ' culture gives "3,50", padding makes "      3,50", and Mid at position 8 turns it into "
        ' 3.50". Values wider than 10 characters get no padding, so their columns shift.
        STRINGA = Format(xo_Tir, "######0.00")
        If Len(STRINGA) < 10 Then
            STRINGA = StrDup(10 - Len(STRINGA), " ") & STRINGA
        End If
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = "Posizione tirante:   xt" & "  " & STRINGA & " m"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA

        STRINGA = Format(yo_Tir, "######0.00")
        If Len(STRINGA) < 10 Then
            STRINGA = StrDup(10 - Len(STRINGA), " ") & STRINGA
        End If
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = "                     yt" & "  " & STRINGA & " m"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA

        STRINGA = Format(int_Tir, "######0.00")
        If Len(STRINGA) < 10 Then
            STRINGA = StrDup(10 - Len(STRINGA), " ") & STRINGA
        End If
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = "intaresse tiranti:   it" & "  " & STRINGA & " m"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA

        STRINGA = Format(alpha_Tir, "######0.00")
        If Len(STRINGA) < 10 Then
            STRINGA = StrDup(10 - Len(STRINGA), " ") & STRINGA
        End If
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        ' Inclination is shown in degrees; Scrivi_Calcolo_Forza_Tiranti converts it to radians
        ' before taking the cosine.
        STRINGA = "inclinazione:        at" & "  " & STRINGA & " °"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA

        STRINGA = Format(To_Tir, "######0.00")
        If Len(STRINGA) < 10 Then
            STRINGA = StrDup(10 - Len(STRINGA), " ") & STRINGA
        End If
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = "Pretensione:         To" & "  " & STRINGA
        ' The unit is picked by Units: 3 kN, 2 kg, 1 t. The tonne label carries two leading spaces
        ' so it is as wide as the three-character labels. Any other Units value leaves the line
        ' without a unit.
        If Units = 3 Then STRINGA = STRINGA & " kN"
        If Units = 2 Then STRINGA = STRINGA & " kg"
        If Units = 1 Then STRINGA = STRINGA & "  t"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA

        Testo_Risultati = Testo_Risultati & Chr(13) & Chr(10)

        Scrivi_Intestazione_Forza_Tiranti = Testo_Risultati

    End Function


    ''' <summary>
    ''' Returns the force breakdown for load combination NC: the pretension component t_0, the
    ''' sliding excess t_1, the overturning excess t_2, then the governing horizontal force and the
    ''' axial force per tie. The last two are read from TIRO_H and Azione_su_Tiranti rather than
    ''' computed here.
    ''' </summary>
    Function Scrivi_Calcolo_Forza_Tiranti(ByVal NC As Integer) As String

        'Definizione del tipo di Analisi
        Dim Muro_Tie As Integer
        ' Muro_Tie encodes the micropile and tie flags: 1 for neither, 2 for micropiles only, 3
        ' for ties only, 4 for both. It starts at 0 and stays 0 if either flag is not 0 or 1. Only
        ' the value 3 changes the output below.
        If i_micro = 0 And i_tiranti = 0 Then Muro_Tie = 1
        If i_micro = 1 And i_tiranti = 0 Then Muro_Tie = 2
        If i_micro = 0 And i_tiranti = 1 Then Muro_Tie = 3
        If i_micro = 1 And i_tiranti = 1 Then Muro_Tie = 4

        Dim Testo_Risultati As String = ""
        Testo_Risultati = Testo_Risultati & Chr(13) & Chr(10)
        ' The "#" format prints nothing for zero, so NC = 0 would show no number before the
        ' description.
        Testo_Risultati = Testo_Risultati + "COMBINAZIONE DI CARICO N. " + Format(NC, "#") + ": " + Comb_Description(NC) & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati + "--------------------------------------------------------------------------------------" & Chr(13) & Chr(10)

        Dim STRINGA As String
        ' t_0 divides the horizontal share of the pretension by the tie spacing, and alpha_Tir is
        ' converted from degrees to radians for Math.Cos. Example: To = 100, at = 20° and it = 2
        ' give 100 × 0.9397 / 2 ≈ 46.98. Fields in this function are 9 characters wide, one less
        ' than in the first header.
        STRINGA = Format(To_Tir * (Math.Cos(alpha_Tir * Math.PI / 180)) / int_Tir, "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = "Azione di pretensione (componente orizzontale)        t_0 = To*cos(at)/it" & STRINGA
        If Units = 3 Then STRINGA = STRINGA & " kN"
        If Units = 2 Then STRINGA = STRINGA & " kg"
        If Units = 1 Then STRINGA = STRINGA & "  t"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati + STRINGA


        Testo_Risultati = Testo_Risultati & Chr(13) & Chr(10)

        Testo_Risultati = Testo_Risultati + "Equilibrio a Scorrimento:" & Chr(13) & Chr(10)

        STRINGA = Format(Azione_Sciv_Senza_Tir(NC), "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = "Azione Orizz. sul piano fond.(in assenza dei tiranti) Hed                " & STRINGA
        If Units = 3 Then STRINGA = STRINGA & " kN"
        If Units = 2 Then STRINGA = STRINGA & " kg"
        If Units = 1 Then STRINGA = STRINGA & "  t"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA

        ' The vertical foundation action without ties is obtained as RISULTANTE_V minus TIRO_V. It
        ' is printed only when the wall has ties and no micropiles.
        If Muro_Tie = 3 Then
            STRINGA = Format(RISULTANTE_V(NC) - TIRO_V(NC), "#####0.00")
            If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
            Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
            STRINGA = "Azione Vert.  sul piano fond.(in assenza dei tiranti) Ned                " & STRINGA
            If Units = 3 Then STRINGA = STRINGA & " kN"
            If Units = 2 Then STRINGA = STRINGA & " kg"
            If Units = 1 Then STRINGA = STRINGA & "  t"
            STRINGA = STRINGA & Chr(13) & Chr(10)
            Testo_Risultati = Testo_Risultati & STRINGA
        End If

        STRINGA = Format(Res_Sciv_Senza_Tir(NC), "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = "Resistenza a scorrimento     (in assenza dei tiranti) Rd                 " & STRINGA
        If Units = 3 Then STRINGA = STRINGA & " kN"
        If Units = 2 Then STRINGA = STRINGA & " kg"
        If Units = 1 Then STRINGA = STRINGA & "  t"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA

        'forza nei tiranti
        Dim F_n_tir_sciv As Single
        ' The tie force needed against sliding is the excess of horizontal action over sliding
        ' resistance. It is printed with its sign even when negative. Example: Hed = 120 and Rd =
        ' 150 give t_1 = -30.00, which triggers the note below.
        F_n_tir_sciv = Azione_Sciv_Senza_Tir(NC) - Res_Sciv_Senza_Tir(NC)
        STRINGA = Format(F_n_tir_sciv, "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = "Azione nei tiranti (componente orizzontale)           t_1 = Hed-Rd       " & STRINGA
        If Units = 3 Then STRINGA = STRINGA & " kN"
        If Units = 2 Then STRINGA = STRINGA & " kg"
        If Units = 1 Then STRINGA = STRINGA & "  t"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA

        ' A negative t_1 adds a line stating that the tie is not needed and showing 0.00. The
        ' negative value printed above stays in the text.
        If F_n_tir_sciv < 0 Then
            STRINGA = "    (t_1 < 0 tirante non necessario)                  t_1 =                   0.00"
            If Units = 3 Then STRINGA = STRINGA & " kN"
            If Units = 2 Then STRINGA = STRINGA & " kg"
            If Units = 1 Then STRINGA = STRINGA & "  t"
            STRINGA = STRINGA & Chr(13) & Chr(10)
            Testo_Risultati = Testo_Risultati & STRINGA

        End If
        Testo_Risultati = Testo_Risultati & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati + "Equilibrio a Ribaltamento:" & Chr(13) & Chr(10)
        STRINGA = Format(Mrib_Senza_Tir(NC), "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = "Momento ribaltante                                    Med                " & STRINGA
        ' Moment values take the unit with a trailing m (kNm, kgm, tm), and tm again has two
        ' leading spaces to match the other widths.
        If Units = 3 Then STRINGA = STRINGA & " kNm"
        If Units = 2 Then STRINGA = STRINGA & " kgm"
        If Units = 1 Then STRINGA = STRINGA & "  tm"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA

        STRINGA = Format(Mstab_Senza_Tir(NC), "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = "Resistenza a ribaltamento (in assenza dei tiranti)    Mrd                " & STRINGA
        If Units = 3 Then STRINGA = STRINGA & " kNm"
        If Units = 2 Then STRINGA = STRINGA & " kgm"
        If Units = 1 Then STRINGA = STRINGA & "  tm"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA

        'forza nei tiranti
        Dim F_n_tir_ribalt As Single
        ' The overturning excess is turned into a horizontal tie force by dividing it by the tie
        ' height yt. Example: Med = 200, Mrd = 140 and yt = 3 give t_2 = 20.00.
        F_n_tir_ribalt = (Mrib_Senza_Tir(NC) - Mstab_Senza_Tir(NC)) / yo_Tir
        STRINGA = Format(F_n_tir_ribalt, "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = "Azione nei tiranti (componente orizzontale)           t_2 =(Med-Mrd)/yt  " & STRINGA
        If Units = 3 Then STRINGA = STRINGA & " kN"
        If Units = 2 Then STRINGA = STRINGA & " kg"
        If Units = 1 Then STRINGA = STRINGA & "  t"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA

        ' This test uses the moment difference rather than t_2, so its outcome does not depend on
        ' the sign of yt.
        If Mrib_Senza_Tir(NC) - Mstab_Senza_Tir(NC) < 0 Then
            STRINGA = "    (t_2 < 0 tirante non necessario)                  t_2 =                   0.00"
            If Units = 3 Then STRINGA = STRINGA & " kN"
            If Units = 2 Then STRINGA = STRINGA & " kg"
            If Units = 1 Then STRINGA = STRINGA & "  t"
            STRINGA = STRINGA & Chr(13) & Chr(10)
            Testo_Risultati = Testo_Risultati & STRINGA

        End If

        Testo_Risultati = Testo_Risultati & Chr(13) & Chr(10)

        ' TIRO_H(NC) is printed as stored. The label gives it as the maximum of t_0, t_1 and t_2,
        ' but that maximum is not computed in this function.
        STRINGA = Format(TIRO_H(NC), "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = "Azione nei tiranti (componente orizzontale)        t_d = MAX[t_0;t_1;t_2]" & STRINGA
        If Units = 3 Then STRINGA = STRINGA & " kN"
        If Units = 2 Then STRINGA = STRINGA & " kg"
        If Units = 1 Then STRINGA = STRINGA & "  t"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA


        ' Azione_su_Tiranti(NC) is also printed as stored. Scrivi_VERIFICHE_Tiranti shows the same
        ' array entry as the design action Pd.
        STRINGA = Format(Azione_su_Tiranti(NC), "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = "Forza Assiale sul singolo tirante                  T_d = t_d/cos(at)*it  " & STRINGA
        If Units = 3 Then STRINGA = STRINGA & " kN"
        If Units = 2 Then STRINGA = STRINGA & " kg"
        If Units = 1 Then STRINGA = STRINGA & "  t"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA


        Scrivi_Calcolo_Forza_Tiranti = Testo_Risultati

    End Function

    ''' <summary>
    ''' Returns the anchor-capacity header: tie type, geometry, pretension, calculated resistance
    ''' Ra,cal, correlation factor x and characteristic resistance Ra,k, with all values in
    ''' 9-character fields.
    ''' </summary>
    Function Scrivi_Intestazione_Verifiche_Tiranti() As String

        Dim STRINGA As String
        Dim Testo_Risultati As String = ""

        Testo_Risultati = Testo_Risultati & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & "Caratteristiche di Capacità Portante dei Tiranti:" & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati + "------------------------------------------------------------" & Chr(13) & Chr(10)

        ' TIPOLOGIA_TIRANTE is printed as text. Scrivi_VERIFICHE_Tiranti compares the same value
        ' to choose the partial factor.
        Testo_Risultati = Testo_Risultati + " Tipologia:                " + TIPOLOGIA_TIRANTE + Chr(13) & Chr(10)

        ' Same padding and dot-forcing pattern as the first header but 9 characters wide, so each
        ' value has one fewer leading space.
        STRINGA = Format(xo_Tir, "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = " Posizione:                xt                 " + STRINGA + " m"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA


        STRINGA = Format(yo_Tir, "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = "                           yt                 " + STRINGA + " m"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA

        STRINGA = Format(int_Tir, "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = " interasse:                it                 " + STRINGA + " m"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA


        STRINGA = Format(alpha_Tir, "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = " inclinazione:             at                 " + STRINGA + " °"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA


        STRINGA = Format(To_Tir, "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = " pretensione:              To                 " + STRINGA

        If Units = 3 Then STRINGA = STRINGA & " kN"
        If Units = 2 Then STRINGA = STRINGA & " kg"
        If Units = 1 Then STRINGA = STRINGA & "  t"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA


        STRINGA = Format(Rcal_Tirante, "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = " Resistenza fondazione:    Ra,cal             " + STRINGA
        If Units = 3 Then STRINGA = STRINGA & " kN"
        If Units = 2 Then STRINGA = STRINGA & " kg"
        If Units = 1 Then STRINGA = STRINGA & "  t"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA


        ' The correlation factor has no unit. The reference to the standard's table is chosen by
        ' comparing Normativa with "NTC08" and "NTC18", and each branch rebuilds the whole line
        ' including its label and line break.
        STRINGA = Format(Coeff_XT, "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        If Normativa = "NTC08" Then
            STRINGA = " Coeff. di Correlazione:   x                  " + STRINGA + " (NTC08 - Tab.6.6.III)" & Chr(13) & Chr(10)
        End If
        If Normativa = "NTC18" Then
            STRINGA = " Coeff. di Correlazione:   x                  " + STRINGA + " (NTC18 - Tab.6.6.III)" & Chr(13) & Chr(10)
        End If
        Testo_Risultati = Testo_Risultati & STRINGA


        ' Rk_Tirante is printed as stored. The label shows it as Ra,cal divided by x, but that
        ' division is not performed here.
        STRINGA = Format(Rk_Tirante, "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = " Resist. Caratteristica:   Ra,k = Ra,cal/x    " + STRINGA
        If Units = 3 Then STRINGA = STRINGA & " kN"
        If Units = 2 Then STRINGA = STRINGA & " kg"
        If Units = 1 Then STRINGA = STRINGA & "  t"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA
        Scrivi_Intestazione_Verifiche_Tiranti = Testo_Risultati

    End Function

    ''' <summary>
    ''' Returns the capacity check for combination NC: characteristic resistance, partial factor
    ''' G_R, design resistance, design action and the resulting verdict.
    ''' </summary>
    Function Scrivi_VERIFICHE_Tiranti(ByVal NC As Integer) As String
        Dim STRINGA As String
        Dim Testo_Risultati As String = ""

        Testo_Risultati = Testo_Risultati & Chr(13) & Chr(10)

        Testo_Risultati = Testo_Risultati + "VERIFICA CAPACITA' PORTANTE DEI TIRANTI:" & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati + "---------------------------------------------------------------------------" & Chr(13) & Chr(10)


        STRINGA = Format(Rk_Tirante, "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = " Resist. Caratteristica:          Ra,k = Ra,cal/x     " + STRINGA
        If Units = 3 Then STRINGA = STRINGA & " kN"
        If Units = 2 Then STRINGA = STRINGA & " kg"
        If Units = 1 Then STRINGA = STRINGA & "  t"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA

        'Coefficiente parziale di SICUREZZA
        Dim GG_R As Single
        ' The partial factor comes from column 1 of R_Tiranti. Row 1 is used when the tie type
        ' equals the first entry of Tipologie_Tiranti, and row 2 is used for every other type.
        If TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1) Then
            GG_R = R_Tiranti(1, 1)
        Else
            GG_R = R_Tiranti(2, 1)
        End If
        STRINGA = Format(GG_R, "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        If Normativa = "NTC08" Then
            STRINGA = " Coeff. Parziale:                 G_R                 " + STRINGA + " (NTC08 - Tab.6.6.I)" & Chr(13) & Chr(10)
        End If
        If Normativa = "NTC18" Then
            STRINGA = " Coeff. Parziale:                 G_R                 " + STRINGA + " (NTC18 - Tab.6.6.I)" & Chr(13) & Chr(10)
        End If
        Testo_Risultati = Testo_Risultati & STRINGA

        'Resistenza DI CALCOLO
        STRINGA = Format(Rk_Tirante / GG_R, "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        ' Rad is computed on the spot as Ra,k / G_R and is used only for display. Example: Ra,k =
        ' 300 and G_R = 1.2 give 250.00.
        STRINGA = " Resist. di calcolo:              Rad = Ra,k/G_R      " + STRINGA
        If Units = 3 Then STRINGA = STRINGA & " kN"
        If Units = 2 Then STRINGA = STRINGA & " kg"
        If Units = 1 Then STRINGA = STRINGA & "  t"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA

        'AZIONE DI CALCOLO
        STRINGA = Format(Azione_su_Tiranti(NC), "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = " Azione di calcolo:               Pd                  " + STRINGA
        If Units = 3 Then STRINGA = STRINGA & " kN"
        If Units = 2 Then STRINGA = STRINGA & " kg"
        If Units = 1 Then STRINGA = STRINGA & "  t"
        STRINGA = STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati & STRINGA


        'coefficiente di sicurezza
        STRINGA = Format(Fatt_sic_Tirante(NC), "#####0.00")
        If Len(STRINGA) < 9 Then STRINGA = StrDup(9 - Len(STRINGA), " ") & STRINGA
        Mid(STRINGA, Len(STRINGA) - 2, 1) = "."
        STRINGA = " Verifica:                        Rad/Pd              " + STRINGA
        ' The verdict uses the stored Fatt_sic_Tirante(NC), not a ratio of the Rad and Pd printed
        ' above, and a factor of exactly 1.00 passes. Example: a stored 1.25 prints "---> ok!",
        ' while 0.96 prints "---> NON Verificato!".
        If Fatt_sic_Tirante(NC) >= 1.0 Then
            STRINGA = STRINGA + " ---> ok!"
        Else
            STRINGA = STRINGA + " ---> NON Verificato!"
        End If
        ' The verdict line gets its line break here, since neither branch above adds one; a
        ' closing rule follows.
        Testo_Risultati = Testo_Risultati & STRINGA & Chr(13) & Chr(10)
        Testo_Risultati = Testo_Risultati + "---------------------------------------------------------------------------" & Chr(13) & Chr(10)


        Scrivi_VERIFICHE_Tiranti = Testo_Risultati

    End Function


End Module
