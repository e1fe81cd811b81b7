' Builds fixed-width plain-text blocks for a calculation report: tables of active thrust
' coefficients per wall segment for the M1 and M2 partial factor sets, with variants for the
' seismic overturning check, at-rest ko tables per layer, and the legend heading of the passive
' coefficient section. Each function reads module-level arrays and counts filled elsewhere,
' appends lines ending in vbCrLf to a local string, and returns it. None of them changes shared
' state, so they can be called in any order once those arrays hold results. Every number goes
' through the same idiom: Format with # placeholders, left padding to a fixed column width with
' StrDup, then Mid to force the decimal separator to a dot whatever the locale's separator is.
Partial Module Module4_Dettagli

    '****************************************************************
    '*      AGGIUNTA CALCOLO M1- ED.01 del 02_21 - REV.00 - Par. 2  *
    '****************************************************************
    Function Scrivi_ka_M1_RIB() As String

        ' Returns the active thrust table built from the M1 design friction angles
        ' (Phi_Strato_D1). The two seismic columns come from RIB_ka_SisUp_D1 and RIB_ka_SisDw_D1,
        ' while the static column still shows ka_D1. There is one row per segment from 1 to
        ' N_Segmenti, so with zero segments only the headings and the closing rule are returned.
        Dim j As Integer
        Dim Stringa As String
        Dim S As String = ""

        S = S + "===============================================================================================" + vbCrLf
        S = S + "COEFFICIENTI DI SPINTA ATTIVA (Coeff. parziali M1)   " + vbCrLf
        S = S + "PER LE SOLE VERIFICHE A RIBALTAMENTO IN CONDIZIONI SISMICHE (NTC18 - 7.11.6.2.1) " + vbCrLf
        S = S + "===============================================================================================" + vbCrLf
        S = S + "Tratto   da z    a z   Strato    Phi_d   Delta_d   Beta     Csi   ka_Stat  ka_sis_Up  ka_sis_Dw" + vbCrLf
        S = S + "  n.      [m]    [m]     n.       [°]      [°]      [°]     [°]     [-]       [-]       [-]    " + vbCrLf
        S = S + "-----------------------------------------------------------------------------------------------" + vbCrLf

        Dim Nstr As Integer
        ' Layer properties (Phi and the Beta column) are looked up through the segment's layer
        ' index Nstr, whereas Csi and every coefficient are indexed by the segment number j
        ' itself.
        For j = 1 To N_Segmenti
            '- Indice Strato
            Nstr = N_terreno_Segm(j)

            '- N. Tratto
            Stringa = Format(j, "  ##")
            ' The pattern "  ##" yields two literal spaces plus the digits, so 5 gives three
            ' characters and 12 gives four; the extra space keeps single-digit segment numbers in
            ' the same four-character field.
            If (j < 10) Then Stringa = " " + Stringa
            ' A segment whose two ends are both at or below Hw is marked; the two leading spaces
            ' are overwritten, so "   5" becomes "** 5" and "  12" becomes "**12" without changing
            ' the width.
            If (y2_Segm(j) <= Hw And y1_Segm(j) <= Hw) Then Mid(Stringa, 1, 2) = "**"
            S = S + Stringa

            '- y1
            Stringa = Format(y1_Segm(j), "#####0.00")
            ' # placeholders add no padding, so the field is left-filled with spaces to nine
            ' characters; a value needing more characters is left as it is and shifts the rest of
            ' the row.
            If (Len(Stringa) < 9) Then Stringa = StrDup(9 - Len(Stringa), " ") + Stringa
            ' With two decimals the separator sits three characters from the end, so overwriting
            ' that position gives a dot even when the locale formats with a comma, e.g. "
            ' 3,50" becomes "     3.50".
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            '- y2
            Stringa = Format(y2_Segm(j), "###0.00")
            ' Same pad-then-dot idiom in a seven-character field; the row's field widths 4, 9, 7,
            ' 6, 12, 9, 9, 8, 8, 10 and 10 add up to 92 characters.
            If (Len(Stringa) < 7) Then Stringa = StrDup(7 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            '- NStrato
            Stringa = Format(Nstr, "######")
            ' The layer number is an integer, so it only gets padding and has no separator to
            ' replace.
            If (Len(Stringa) < 6) Then Stringa = StrDup(6 - Len(Stringa), " ") + Stringa
            S = S + Stringa

            Stringa = Format(Phi_Strato_D1(Nstr), "########0.00")
            If (Len(Stringa) < 12) Then Stringa = StrDup(12 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            ' Delta_d is not read from an array but derived as f_attr_V times the layer's design
            ' friction angle; with a factor of 0.5 and Phi_d 30.00 the column prints 15.00.
            Stringa = Format(f_attr_V * Phi_Strato_D1(Nstr), "#####0.00")
            If (Len(Stringa) < 9) Then Stringa = StrDup(9 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            ' The column headed Beta prints the layer's Alpha_Strato value.
            Stringa = Format(Alpha_Strato(Nstr), "#####0.00")
            If (Len(Stringa) < 9) Then Stringa = StrDup(9 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            Stringa = Format(Csi_Segm(j), "####0.00")
            If (Len(Stringa) < 8) Then Stringa = StrDup(8 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa


            Stringa = Format(ka_D1(j), "###0.000")
            If (Len(Stringa) < 8) Then Stringa = StrDup(8 - Len(Stringa), " ") + Stringa
            ' With three decimals the separator sits four characters from the end, hence Len - 3
            ' here instead of Len - 2, e.g. "   0,333" becomes "   0.333".
            Mid(Stringa, Len(Stringa) - 3, 1) = "."
            S = S + Stringa

            ' From here on the seismic columns come from the RIB_ arrays of the M1 set, not from
            ' the arrays behind the static column.
            Stringa = Format(RIB_ka_SisUp_D1(j), "#####0.000")
            If (Len(Stringa) < 10) Then Stringa = StrDup(10 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 3, 1) = "."
            S = S + Stringa

            Stringa = Format(RIB_ka_SisDw_D1(j), "#####0.000")
            If (Len(Stringa) < 10) Then Stringa = StrDup(10 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 3, 1) = "."
            S = S + Stringa

            ' Each row ends after its eleven fields, before the next segment is written.
            S = S + vbCrLf
        Next
        S = S + "-----------------------------------------------------------------------------------------------" + vbCrLf

        Return S

    End Function

    Function Scrivi_ka_M2() As String

        ' Uses the same layout as the overturning tables but takes the M2 design angles
        ' Phi_Strato_D2 and the ordinary seismic coefficients ka_SisUp_D2 and ka_SisDw_D2. Besides
        ' the arrays behind the last two columns, it differs from the M2 overturning table only in
        ' lacking the title line about the overturning check.
        Dim j As Integer
        Dim Stringa As String
        Dim S As String = ""

        S = S + "===============================================================================================" + vbCrLf
        S = S + "COEFFICIENTI DI SPINTA ATTIVA (Coeff. parziali M2)   " + vbCrLf
        S = S + "===============================================================================================" + vbCrLf
        S = S + "Tratto   da z    a z   Strato    Phi_d   Delta_d   Beta     Csi   ka_Stat  ka_sis_Up  ka_sis_Dw" + vbCrLf
        S = S + "  n.      [m]    [m]     n.       [°]      [°]      [°]     [°]     [-]       [-]       [-]    " + vbCrLf
        S = S + "-----------------------------------------------------------------------------------------------" + vbCrLf

        Dim Nstr As Integer
        For j = 1 To N_Segmenti
            '- Indice Strato
            Nstr = N_terreno_Segm(j)

            '- N. Tratto
            Stringa = Format(j, "  ##")
            If (j < 10) Then Stringa = " " + Stringa
            ' As in the other active tables, a segment with both y1 and y2 at or below Hw gets the
            ' ** marker in its number field.
            If (y2_Segm(j) <= Hw And y1_Segm(j) <= Hw) Then Mid(Stringa, 1, 2) = "**"
            S = S + Stringa

            '- y1
            Stringa = Format(y1_Segm(j), "#####0.00")
            If (Len(Stringa) < 9) Then Stringa = StrDup(9 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            '- y2
            Stringa = Format(y2_Segm(j), "###0.00")
            If (Len(Stringa) < 7) Then Stringa = StrDup(7 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            '- NStrato
            Stringa = Format(Nstr, "######")
            If (Len(Stringa) < 6) Then Stringa = StrDup(6 - Len(Stringa), " ") + Stringa
            S = S + Stringa

            Stringa = Format(Phi_Strato_D2(Nstr), "########0.00")
            If (Len(Stringa) < 12) Then Stringa = StrDup(12 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            ' Delta_d is derived here from the M2 angle, so it follows the M2 factor set even
            ' though the multiplier f_attr_V is the same one used for M1.
            Stringa = Format(f_attr_V * Phi_Strato_D2(Nstr), "#####0.00")
            If (Len(Stringa) < 9) Then Stringa = StrDup(9 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            Stringa = Format(Alpha_Strato(Nstr), "#####0.00")
            If (Len(Stringa) < 9) Then Stringa = StrDup(9 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            Stringa = Format(Csi_Segm(j), "####0.00")
            If (Len(Stringa) < 8) Then Stringa = StrDup(8 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa


            ' The static M2 coefficient uses three decimals, so the separator replaced is the
            ' fourth character from the end.
            Stringa = Format(ka_D2(j), "###0.000")
            If (Len(Stringa) < 8) Then Stringa = StrDup(8 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 3, 1) = "."
            S = S + Stringa

            Stringa = Format(ka_SisUp_D2(j), "#####0.000")
            If (Len(Stringa) < 10) Then Stringa = StrDup(10 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 3, 1) = "."
            S = S + Stringa

            Stringa = Format(ka_SisDw_D2(j), "#####0.000")
            If (Len(Stringa) < 10) Then Stringa = StrDup(10 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 3, 1) = "."
            S = S + Stringa
            S = S + vbCrLf
        Next
        S = S + "-----------------------------------------------------------------------------------------------" + vbCrLf

        Return S

    End Function

    '****************************************************************
    '*      AGGIUNTA CALCOLO M2- ED.01 del 02_21 - REV.00 - Par. 2  *
    '****************************************************************
    Function Scrivi_ka_M2_RIB() As String

        ' Pairs the M2 angles and the static ka_D2 with the overturning seismic arrays
        ' RIB_ka_SisUp_D2 and RIB_ka_SisDw_D2. The row code otherwise repeats that of
        ' Scrivi_ka_M2, so a column width changed in one active table must be changed in all three
        ' to stay aligned with their shared heading text.
        Dim j As Integer
        Dim Stringa As String
        Dim S As String = ""

        S = S + "===============================================================================================" + vbCrLf
        S = S + "COEFFICIENTI DI SPINTA ATTIVA (Coeff. parziali M2)   " + vbCrLf
        S = S + "PER LE SOLE VERIFICHE A RIBALTAMENTO IN CONDIZIONI SISMICHE (NTC18 - 7.11.6.2.1) " + vbCrLf
        S = S + "===============================================================================================" + vbCrLf
        S = S + "Tratto   da z    a z   Strato    Phi_d   Delta_d   Beta     Csi   ka_Stat  ka_sis_Up  ka_sis_Dw" + vbCrLf
        S = S + "  n.      [m]    [m]     n.       [°]      [°]      [°]     [°]     [-]       [-]       [-]    " + vbCrLf
        S = S + "-----------------------------------------------------------------------------------------------" + vbCrLf

        Dim Nstr As Integer
        For j = 1 To N_Segmenti
            '- Indice Strato
            Nstr = N_terreno_Segm(j)

            '- N. Tratto
            Stringa = Format(j, "  ##")
            If (j < 10) Then Stringa = " " + Stringa
            ' The marker rule is the same as in the other tables: both segment ends at or below
            ' Hw.
            If (y2_Segm(j) <= Hw And y1_Segm(j) <= Hw) Then Mid(Stringa, 1, 2) = "**"
            S = S + Stringa

            '- y1
            Stringa = Format(y1_Segm(j), "#####0.00")
            If (Len(Stringa) < 9) Then Stringa = StrDup(9 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            '- y2
            Stringa = Format(y2_Segm(j), "###0.00")
            If (Len(Stringa) < 7) Then Stringa = StrDup(7 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            '- NStrato
            Stringa = Format(Nstr, "######")
            If (Len(Stringa) < 6) Then Stringa = StrDup(6 - Len(Stringa), " ") + Stringa
            S = S + Stringa

            Stringa = Format(Phi_Strato_D2(Nstr), "########0.00")
            If (Len(Stringa) < 12) Then Stringa = StrDup(12 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            Stringa = Format(f_attr_V * Phi_Strato_D2(Nstr), "#####0.00")
            If (Len(Stringa) < 9) Then Stringa = StrDup(9 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            Stringa = Format(Alpha_Strato(Nstr), "#####0.00")
            If (Len(Stringa) < 9) Then Stringa = StrDup(9 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa

            Stringa = Format(Csi_Segm(j), "####0.00")
            If (Len(Stringa) < 8) Then Stringa = StrDup(8 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 2, 1) = "."
            S = S + Stringa


            Stringa = Format(ka_D2(j), "###0.000")
            If (Len(Stringa) < 8) Then Stringa = StrDup(8 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 3, 1) = "."
            S = S + Stringa

            ' The only arrays that set this table apart from Scrivi_ka_M2 are read here, for the
            ' two seismic columns.
            Stringa = Format(RIB_ka_SisUp_D2(j), "#####0.000")
            If (Len(Stringa) < 10) Then Stringa = StrDup(10 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 3, 1) = "."
            S = S + Stringa

            Stringa = Format(RIB_ka_SisDw_D2(j), "#####0.000")
            If (Len(Stringa) < 10) Then Stringa = StrDup(10 - Len(Stringa), " ") + Stringa
            Mid(Stringa, Len(Stringa) - 3, 1) = "."
            S = S + Stringa
            S = S + vbCrLf
        Next
        S = S + "-----------------------------------------------------------------------------------------------" + vbCrLf

        Return S

    End Function

    '****************************************************************
    '*      AGGIUNTA CALCOLO M1- ED.01 del 02_21 - REV.00 - Par. 2  *
    '****************************************************************
    Function Scrivi_ko_M1() As String
        ' Builds the at-rest coefficient tables for the M1 set. The first table has one row per
        ' wall layer from 1 to Numstrati. A second table, for the layers beside the foundation
        ' from 1 to Numstrati_Ant, is added only when both Considera_Terreno_Anteriore and
        ' Considera_Resistenza_Passiva are true. Rows here are indexed by layer, not by segment.
        Dim S As String
        Dim j As Integer

        S = ""
        S = S + "===============================================" + vbCrLf
        S = S + "COEFFICIENTI DI SPINTA Ko (Coeff. parziali M1) " + vbCrLf
        S = S + "===============================================" + vbCrLf
        S = S + "STRATI LUNGO L'ELEVAZIONE MURO                 " + vbCrLf
        S = S + "-----------------------------------------------" + vbCrLf
        S = S + "Strato    Phi_d     ko    " + vbCrLf
        S = S + "  n.       [°]      [-]   " + vbCrLf
        S = S + "--------------------------" + vbCrLf

        Dim kk As String
        Dim ko1 As String
        For j = 1 To Numstrati
            ' The pattern "  00" gives two literal spaces and at least two digits, so layer 3
            ' prints as "  03", four characters with no padding step needed.
            kk = Format(j, "  00")
            S = S + kk

            ' The friction angle takes an eleven-character field; the character three from the end
            ' is forced to a dot.
            ko1 = Format(Phi_Strato_D1(j), "#######0.00")
            If (Len(ko1) < 11) Then ko1 = StrDup(11 - Len(ko1), " ") + ko1
            Mid(ko1, Len(ko1) - 2, 1) = "."
            S = S + ko1

            ' ko has three decimals in a nine-character field, so the separator replaced is at Len
            ' - 3; the row's widths 4, 11 and 9 total 24 characters.
            ko1 = Format(ko_D1(j), "####0.000")
            If (Len(ko1) < 9) Then ko1 = StrDup(9 - Len(ko1), " ") + ko1
            Mid(ko1, Len(ko1) - 3, 1) = "."
            S = S + ko1 + vbCrLf
        Next
        S = S + "--------------------------" + vbCrLf


        ' Both flags must be true; otherwise the function returns after the first table, and
        ' Phi_StratoA_D1 and koA_D1 are never read.
        If (Considera_Terreno_Anteriore And Considera_Resistenza_Passiva) Then
            S = S + vbCrLf
            S = S + vbCrLf

            S = S + "===============================================" + vbCrLf
            S = S + "STRATI IN AFFIANCAMENTO ALLA FONDAZIONE        " + vbCrLf
            S = S + "-----------------------------------------------" + vbCrLf
            S = S + "Strato    Phi_d     ko    " + vbCrLf
            S = S + "  n.       [°]      [-]   " + vbCrLf
            S = S + "--------------------------" + vbCrLf

            ' The second table reuses the same field widths but reads the arrays of the
            ' foundation-side layers, counted by Numstrati_Ant.
            For j = 1 To Numstrati_Ant
                kk = Format(j, "  00")
                S = S + kk

                ko1 = Format(Phi_StratoA_D1(j), "#######0.00")
                If (Len(ko1) < 11) Then ko1 = StrDup(11 - Len(ko1), " ") + ko1
                Mid(ko1, Len(ko1) - 2, 1) = "."
                S = S + ko1

                ko1 = Format(koA_D1(j), "####0.000")
                If (Len(ko1) < 9) Then ko1 = StrDup(9 - Len(ko1), " ") + ko1
                Mid(ko1, Len(ko1) - 3, 1) = "."
                S = S + ko1 + vbCrLf

            Next
            S = S + "--------------------------" + vbCrLf
        End If

        Return S
    End Function

    ''' <summary>
    ''' Mirrors Scrivi_ko_M1 line for line but reads the M2 arrays Phi_Strato_D2, ko_D2,
    ''' Phi_StratoA_D2 and koA_D2, so the two functions must be kept in step when the layout
    ''' changes.
    ''' </summary>
    Function Scrivi_ko_M2() As String
        Dim S As String
        Dim j As Integer

        S = ""
        S = S + "===============================================" + vbCrLf
        S = S + "COEFFICIENTI DI SPINTA Ko (Coeff. parziali M2) " + vbCrLf
        S = S + "===============================================" + vbCrLf
        S = S + "STRATI LUNGO L'ELEVAZIONE MURO                 " + vbCrLf
        S = S + "-----------------------------------------------" + vbCrLf
        S = S + "Strato    Phi_d     ko    " + vbCrLf
        S = S + "  n.       [°]      [-]   " + vbCrLf
        S = S + "--------------------------" + vbCrLf

        Dim kk As String
        Dim ko1 As String
        For j = 1 To Numstrati
            kk = Format(j, "  00")
            S = S + kk

            ko1 = Format(Phi_Strato_D2(j), "#######0.00")
            If (Len(ko1) < 11) Then ko1 = StrDup(11 - Len(ko1), " ") + ko1
            Mid(ko1, Len(ko1) - 2, 1) = "."
            S = S + ko1

            ' Same three-decimal handling as the M1 version: pad to nine characters, then replace
            ' the fourth character from the end.
            ko1 = Format(ko_D2(j), "####0.000")
            If (Len(ko1) < 9) Then ko1 = StrDup(9 - Len(ko1), " ") + ko1
            Mid(ko1, Len(ko1) - 3, 1) = "."
            S = S + ko1 + vbCrLf
        Next
        S = S + "--------------------------" + vbCrLf

        ' The same two-flag condition as in the M1 version controls the foundation-side table.
        If (Considera_Terreno_Anteriore And Considera_Resistenza_Passiva) Then
            S = S + vbCrLf
            S = S + vbCrLf

            S = S + "===============================================" + vbCrLf
            S = S + "STRATI IN AFFIANCAMENTO ALLA FONDAZIONE        " + vbCrLf
            S = S + "-----------------------------------------------" + vbCrLf
            S = S + "Strato    Phi_d     ko    " + vbCrLf
            S = S + "  n.       [°]      [-]   " + vbCrLf
            S = S + "--------------------------" + vbCrLf

            ' Rows run from 1 to Numstrati_Ant; with zero foundation-side layers only the headings
            ' and the closing rule of this table are written.
            For j = 1 To Numstrati_Ant
                kk = Format(j, "  00")
                S = S + kk

                ko1 = Format(Phi_StratoA_D2(j), "#######0.00")
                If (Len(ko1) < 11) Then ko1 = StrDup(11 - Len(ko1), " ") + ko1
                Mid(ko1, Len(ko1) - 2, 1) = "."
                S = S + ko1

                ko1 = Format(koA_D2(j), "####0.000")
                If (Len(ko1) < 9) Then ko1 = StrDup(9 - Len(ko1), " ") + ko1
                Mid(ko1, Len(ko1) - 3, 1) = "."
                S = S + ko1 + vbCrLf

            Next
            S = S + "--------------------------" + vbCrLf
        End If

        Return S
    End Function

    ''' <summary>
    ''' Returns only the title and legend of the passive coefficient section, preceded by two blank
    ''' lines. No rows or column headings are written here, and no module-level value is read.
    ''' </summary>
    Function Scrivi_intestazione_kp() As String
        Dim S As String

        'Header
        S = ""
        S = S + vbCrLf
        S = S + vbCrLf
        S = S + "********* COEFFICIENTI DI SPINTA PASSIVA STRATI DI VALLE *********" + vbCrLf
        S = S + "                         ( MONONOBE - OKABE )                     " + vbCrLf
        S = S + "------------------------------------------------------------------" + vbCrLf
        S = S + "Legenda:  " + vbCrLf
        S = S + "z          = Quote a partire dal piano fondazione" + vbCrLf
        S = S + "Phi_d      = Angolo di attrito del terreno (di calcolo)" + vbCrLf
        S = S + "Delta_d    = Angolo di attrito al contatto (di calcolo)" + vbCrLf
        S = S + "Beta       = Inclinazione dello strato" + vbCrLf
        S = S + "Csi        = Inclinazione parete di spinta" + vbCrLf
        S = S + "kp_Stat    = Coeff. di spinta passiva Statica     " + vbCrLf
        S = S + "kp_sis_Up  = Coeff. di spinta passiva Sismica (Sisma SU)" + vbCrLf
        S = S + "kp_sis_Dw  = Coeff. di spinta passiva Sismica (Sisma GIU')" + vbCrLf
        ' This legend entry explains the ** marker that the active tables write in the segment
        ' number field when both ends of a segment lie at or below Hw.
        S = S + "**         = Tratto sotto falda           " + vbCrLf
        S = S + vbCrLf

        Return S
    End Function

End Module
