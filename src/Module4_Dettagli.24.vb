' Builds, for one load combination, a plain-text table of soil and surcharge pressures along the
' vertical segments. It only reads module-level arrays and factors that earlier calculation
' routines must already have filled. Scrivi_PRESSIONI_Combinazioni_ko uses NC to choose a
' surcharge partial factor and a set of stress arrays, then writes a header showing both factors
' and the units. It then writes two rows per segment: one at the top depth y1_Segm and one at the
' bottom depth y2_Segm. Cases 1 to 3 print static columns, cases 4 to 7 add two seismic increment
' columns, and any other NC returns an empty string.
Partial Module Module4_Dettagli
    '------------------------------------------------------------------------------------------------------------------------------------------------
    'INPUT per le Verifiche I dati sono gi calcolati ed  memorizzati nelle variabili delle funzioni gia eseguite di Verifica
    '------------------------------------------------------------------------------------------------------------------------------------------------
    Public Function Scrivi_PRESSIONI_Combinazioni_ko(ByVal NC As Integer) As String
        '------------------------------------------------------------------------------------------------------------------------------------------------
        'Nota la variabile globale ( modulo 2_Calcoli )    Comb_Description(i)  gi calcolata  nella      
        '------------------------------------------------------------------------------------------------------------------------------------------------
        'OUTPUT Stringa con il dettaglio dei Risultati (spinte + pressioni sui diaframmi), per una Combinazionr di Carico
        '------------------------------------------------------------------------------------------------------------------------------------------------
        Dim NS As Integer, cmt As String, ND As Integer
        ' cmt has two jobs. First it holds the " Sfav." or " Fav." suffix printed after the
        ' surcharge type in the header. Then the loop reuses it as a scratch buffer for each
        ' padded cell. Starting it at "" matters: if Tipo_Sovra equals none of Tipo_Forza(1) to
        ' Tipo_Forza(4), no branch sets it, and the header shows the surcharge type with no
        ' suffix.
        cmt = ""
        ' A1_Q holds the surcharge partial factor chosen inside each Case, despite its name, in
        ' every case including the A2, EQU and seismic ones. It is printed in the header and in
        ' every Gamma_Q cell. It multiplies the surcharge stress to give Sig_Qd, and in cases 4 to
        ' 7 it also multiplies the surcharge increment shown as DS_Q.
        Dim A1_Q As Single

        ' The return value is set to "" up front, and ss also starts empty. An NC matching no Case
        ' therefore yields "" rather than Nothing, and no header is written.
        Scrivi_PRESSIONI_Combinazioni_ko = ""
        Dim ss As String
        ss = ""
        ' The static combinations differ in their factor set and arrays: A1_* with the D1 arrays
        ' for NC 1, A2_* with the D2 arrays for NC 2, and EQU_* with D1 or D2 depending on
        ' Normativa for NC 3. The seismic combinations 4 to 7 use CSI2(1) and Csi2_Sovra, with Up
        ' or Dw increments on the D1 or D2 arrays. NC also indexes Comb_Description and the result
        ' arrays, so it must lie within their bounds.
        Select Case NC
            Case 1       'APPROCCIO 1 - COMBINAZIONE 1
                'L'Amplificatore della Spinta del sovraccarico dipende dalla sua Natura e dalla X del Sovraccarico 
                A1_Q = A1_6 'Spinta della Q Favorevole 
                ' These eight Ifs are independent statements, not an ElseIf chain. Each tests one
                ' pairing of Tipo_Sovra with a Tipo_Forza entry and one sign of Sovra, and a later
                ' match would overwrite an earlier one. A Sovra of exactly 0 falls in the >= 0
                ' group and is labelled Sfav. Example: Tipo_Sovra equal to Tipo_Forza(2) with
                ' Sovra = 10 gives A1_Q = A1_4 and the suffix " Sfav.". With no match, A1_Q keeps
                ' A1_6.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then A1_Q = A1_2 : cmt = " Sfav."  ' Permanente Sfav.
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then A1_Q = A1_4 : cmt = " Sfav."  ' Permanente amplificato Sfav.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then A1_Q = A1_6 : cmt = " Sfav."  ' Variabile Sfav.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then A1_Q = A1_8 : cmt = " Sfav."  ' Eccezionale Sfav.
                ' A negative Sovra selects the odd-numbered factor paired with each type, A1_1,
                ' A1_3, A1_5 or A1_7, and marks the header " Fav.". Only the sign of Sovra is
                ' tested; its magnitude plays no part in choosing the factor.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then A1_Q = A1_1 : cmt = " Fav."    ' Permanente Fav.
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then A1_Q = A1_3 : cmt = " Fav."    ' Permanente amplificato Fav.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then A1_Q = A1_5 : cmt = " Fav."    ' Variabile Fav.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then A1_Q = A1_7 : cmt = " Fav."    ' Eccezionale Fav.
                'Intestazione
                ss = ""
                ' Format(NC, "#") prints the combination number with no padding, a single digit
                ' for NC from 1 to 7, followed by the text held in Comb_Description(NC).
                ss = ss & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                ss = ss & "=======================================================================================" & vbCrLf
                ss = ss & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' The soil factor printed here is always A1_2 in this case, whatever the surcharge
                ' type. Its label is always Tipo_Forza(1) plus " Sfav. ", so only the surcharge
                ' line below reflects the selection made above.
                ss = ss & "Spinta del terreno:  Gamma_G1 = " & Format(A1_2, "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbCrLf
                ' cmt still holds the Sfav./Fav. suffix at this point. This line must stay ahead
                ' of the loop, which overwrites cmt with cell text for every segment.
                ss = ss & "Spinta del sovracc.: Gamma_Q  = " & Format(A1_Q, "0.00") & " (" & Tipo_Sovra & cmt & ")" & vbCrLf
                ss = ss & "---------------------------------------------------------------------------------------" & vbCrLf
                ' The headings are spaced to sit over the fixed-width cells built in the loop. The
                ' widths are 4 for the segment label, then 9, 10, 8, 10, 12, 7, 10 and 12 for the
                ' eight value columns, 82 characters in all. Changing a width in the loop needs
                ' the matching change in this text and in the unit rows.
                ss = ss & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " & vbCrLf
                ' Units selects one unit row: 3 prints kPa, 2 prints kg/m2 and 1 prints t/m2,
                ' while depth is always shown in m. Any other value silently omits the unit row,
                ' and the rule follows the headings directly.
                If Units = 3 Then ss = ss & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " & vbCrLf
                If Units = 2 Then ss = ss & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" & vbCrLf
                If Units = 1 Then ss = ss & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " & vbCrLf
                ss = ss & "=======================================================================================" & vbCrLf
                ' The loop runs from segment 1 to N_Segmenti. If N_Segmenti is below 1 the loop is
                ' skipped and only the header is returned. Each segment gives row 1 at its top
                ' depth and row 2 at its bottom depth, then a dashed separator.
                For NS = 1 To N_Segmenti
                    ND = N_terreno_Segm(NS)
                    ' The custom format "  ##" gives two spaces before the number, so 3 becomes "
                    ' 3" and 12 becomes "  12". The extra space added for NS below 10 brings both
                    ' to four characters, keeping the columns aligned for up to 99 segments.
                    cmt = Format(NS, "  ##")
                    If NS < 10 Then cmt = " " & cmt
                    ' When both the top and the bottom depth of a segment are at most Hw, the Mid$
                    ' statement overwrites the first two label characters in place with "**", so
                    ' segment 3 shows as "** 3". A segment with only one end within Hw keeps its
                    ' plain label. The label length does not change either way.
                    If y2_Segm(NS) <= Hw And y1_Segm(NS) <= Hw Then Mid$(cmt, 1, 2) = "**"
                    ss = ss & cmt 'Indica il segmento verticale (se uguale a 0 anche il terreno  uguale a O)
                    '-------------------------------------------------------------------
                    ' Riga 1
                    '-------------------------------------------------------------------
                    'Profondit z
                    cmt = Format(y1_Segm(NS), "#####0.00")
                    ' Every cell follows the same three steps: format to two decimals, left-pad
                    ' with spaces to the column width, then force the decimal separator. Example:
                    ' y1 = 3.5 under a culture using a comma formats as "3,50", is padded to "
                    ' 3,50", and becomes "     3.50". A value longer than the width is not cut and
                    ' shifts later columns to the right.
                    If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                    ' Every format string ends in ".00", so the third character from the end is
                    ' always the decimal separator. Writing "." there gives a period in any
                    ' current culture, and it changes nothing where the separator is already a
                    ' period.
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff_a monte T
                    If Sig_eff_ko1_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko1_D1(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(A1_2, "####0.00")
                    If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_Teriale Agente
                    If Sig_eff_ko1_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_2 * Sig_eff_ko1_D1(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q monte K
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D1(NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(A1_Q, "###0.00")
                    ' A1_Q is written in a seven-character cell, one narrower than the Gamma_G1
                    ' cell. A factor such as 1.5 becomes "   1.50", which keeps Gamma_Q under its
                    ' heading.
                    If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q Agente
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D1(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff
                    'SovraSpinta Statica -----------------
                    If Sigma_Stat_ris1(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Stat_ris1(NC, NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    ' This line break ends row 1. Row 2 has no segment label, and its wider depth
                    ' cell makes up for the missing label.
                    ss = ss & vbCrLf
                    '-------------------------------------------------------------------
                    ' Riga 2
                    '-------------------------------------------------------------------
                    'Profondit z
                    cmt = Format(y2_Segm(NS), "#########0.00")
                    If Len(cmt) < 13 Then cmt = StrDup(13 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff_a monte T
                    If Sig_eff_ko2_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko2_D1(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(A1_2, "####0.00")
                    If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_Teriale Agente
                    If Sig_eff_ko2_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_2 * Sig_eff_ko2_D1(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q monte K
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D1(NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(A1_Q, "###0.00")
                    If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q Agente
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D1(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff
                    'SovraSpinta Statica ------------------------------------
                    If Sigma_Stat_ris2(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Stat_ris2(NC, NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    ss = ss & vbCrLf
                    '--------------------------------------------------------------------------------------------------------------------------
                    ss = ss & "---------------------------------------------------------------------------------------" & vbCrLf
                Next NS
            ' Combination 2 produces the same layout as combination 1. The differences are that it
            ' takes its factors from the A2_* set and its stresses from the D2 arrays:
            ' Sig_eff_ko1_D2, Sig_eff_ko2_D2 and Sig_q_ko_D2. The total column still reads
            ' Sigma_Stat_ris1 and Sigma_Stat_ris2, here at index NC = 2.
            Case 2       'APPROCCIO 1 - COMBINAZIONE 2 
                'L'Amplificatore della Spinta del sovraccarico dipende dalla sua Natura e dalla X del Sovraccarico 
                A1_Q = A2_6 'Spinta della Q Favorevole 
                ' The selection scheme matches case 1. A non-negative Sovra gives A2_2, A2_4, A2_6
                ' or A2_8 for the four types, and a negative Sovra gives A2_1, A2_3, A2_5 or A2_7.
                ' With no matching type, A1_Q stays at A2_6 and the suffix stays empty.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then A1_Q = A2_2 : cmt = " Sfav."  ' Permanente Sfav.
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then A1_Q = A2_4 : cmt = " Sfav."  ' Permanente amplificato Sfav.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then A1_Q = A2_6 : cmt = " Sfav."  ' Variabile Sfav.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then A1_Q = A2_8 : cmt = " Sfav."  ' Eccezionale Sfav.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then A1_Q = A2_1 : cmt = " Fav."    ' Permanente Fav.
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then A1_Q = A2_3 : cmt = " Fav."    ' Permanente amplificato Fav.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then A1_Q = A2_5 : cmt = " Fav."    ' Variabile Fav.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then A1_Q = A2_7 : cmt = " Fav."    ' Eccezionale Fav.
                'Intestazione
                ss = ""
                ' The header lines are the same as in case 1 apart from the factor values. Any
                ' change to the header text has to be repeated in every Case.
                ss = ss & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                ss = ss & "=======================================================================================" & vbCrLf
                ss = ss & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' The soil factor is now A2_2. It is printed here and repeated in every Gamma_G1
                ' cell of this table, regardless of the surcharge type.
                ss = ss & "Spinta del terreno:  Gamma_G1 = " & Format(A2_2, "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbCrLf
                ss = ss & "Spinta del sovracc.: Gamma_Q  = " & Format(A1_Q, "0.00") & " (" & Tipo_Sovra & cmt & ")" & vbCrLf
                ss = ss & "---------------------------------------------------------------------------------------" & vbCrLf
                ss = ss & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " & vbCrLf
                If Units = 3 Then ss = ss & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " & vbCrLf
                If Units = 2 Then ss = ss & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" & vbCrLf
                If Units = 1 Then ss = ss & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " & vbCrLf
                ss = ss & "=======================================================================================" & vbCrLf
                ' Each iteration builds the same two rows as case 1. Only the source arrays and
                ' the soil factor change, so a cell-width change must be made in every Case's loop
                ' to keep the tables consistent.
                For NS = 1 To N_Segmenti
                    ND = N_terreno_Segm(NS)
                    cmt = Format(NS, "  ##")
                    If NS < 10 Then cmt = " " & cmt
                    ' The "**" marker uses the same Hw test as case 1. It depends only on the
                    ' segment depths, not on the combination.
                    If y2_Segm(NS) <= Hw And y1_Segm(NS) <= Hw Then Mid$(cmt, 1, 2) = "**"
                    ss = ss & cmt 'Indica il segmento verticale (se uguale a 0 anche il terreno  uguale a O)
                    '-------------------------------------------------------------------
                    ' Riga 1
                    '-------------------------------------------------------------------
                    'Profondit z
                    cmt = Format(y1_Segm(NS), "#####0.00")
                    If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff_a monte T
                    If Sig_eff_ko1_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko1_D2(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A2
                    cmt = Format(A2_2, "####0.00")
                    If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_Teriale Agente
                    If Sig_eff_ko1_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A2_2 * Sig_eff_ko1_D2(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q monte K
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D2(NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(A1_Q, "###0.00")
                    If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q Agente
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D2(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff
                    'SovraSpinta Statica --------------------------------
                    If Sigma_Stat_ris1(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Stat_ris1(NC, NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    ss = ss & vbCrLf
                    '-------------------------------------------------------------------
                    ' Riga 2
                    '-------------------------------------------------------------------
                    'Profondit z
                    cmt = Format(y2_Segm(NS), "#########0.00")
                    If Len(cmt) < 13 Then cmt = StrDup(13 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff_a monte T
                    If Sig_eff_ko2_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko2_D2(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A2
                    cmt = Format(A2_2, "####0.00")
                    If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_Teriale Agente
                    If Sig_eff_ko2_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A2_2 * Sig_eff_ko2_D2(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q monte K
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D2(NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(A1_Q, "###0.00")
                    If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q Agente
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D2(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff
                    'SovraSpinta Statica -------------------------------
                    If Sigma_Stat_ris2(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Stat_ris2(NC, NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    ss = ss & vbCrLf
                    '--------------------------------------------------------------------------------------------------------------------------
                    ss = ss & "---------------------------------------------------------------------------------------" & vbCrLf
                Next NS
            ' Case 3 uses the EQU_* set for both soil and surcharge. Which arrays it reads depends
            ' on Normativa: "NTC08" uses the D2 arrays and "NTC18" uses the D1 arrays. For any
            ' other value the header and unit rows are still written, but no segment rows follow.
            Case 3  'Approccio 2 con Ang. Attrito Critico
                'L'Amplificatore della Spinta del sovraccarico dipende dalla sua Natura e dalla X del Sovraccarico 
                A1_Q = EQU_6 'Spinta della Q Favorevole 
                ' The same eight-way choice draws on the EQU set. A non-negative Sovra gives
                ' EQU_2, EQU_4, EQU_6 or EQU_8, a negative Sovra gives the odd EQU factors, and
                ' the default is EQU_6 when no type matches.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then A1_Q = EQU_2 : cmt = " Sfav."  ' Permanente Sfav.
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then A1_Q = EQU_4 : cmt = " Sfav."  ' Permanente amplificato Sfav.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then A1_Q = EQU_6 : cmt = " Sfav."  ' Variabile Sfav.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then A1_Q = EQU_8 : cmt = " Sfav."  ' Eccezionale Sfav.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then A1_Q = EQU_1 : cmt = " Fav."    ' Permanente Fav.
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then A1_Q = EQU_3 : cmt = " Fav."    ' Permanente amplificato Fav.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then A1_Q = EQU_5 : cmt = " Fav."    ' Variabile Fav.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then A1_Q = EQU_7 : cmt = " Fav."    ' Eccezionale Fav.
                'Intestazione
                ss = ""
                ss = ss & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                ss = ss & "=======================================================================================" & vbCrLf
                ss = ss & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' The soil factor is EQU_2 under either Normativa. It is printed here and in every
                ' Gamma_G1 cell below.
                ss = ss & "Spinta del terreno:  Gamma_G1 = " & Format(EQU_2, "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbCrLf
                ss = ss & "Spinta del sovracc.: Gamma_Q  = " & Format(A1_Q, "0.00") & " (" & Tipo_Sovra & cmt & ")" & vbCrLf
                ss = ss & "---------------------------------------------------------------------------------------" & vbCrLf
                ss = ss & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd      Sig_eff    " & vbCrLf
                If Units = 3 Then ss = ss & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]       [kPa] " & vbCrLf
                If Units = 2 Then ss = ss & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]     [kg/m2]" & vbCrLf
                If Units = 1 Then ss = ss & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]      [t/m2] " & vbCrLf
                ss = ss & "=======================================================================================" & vbCrLf
                ' The Normativa tests are two separate If blocks, not If/ElseIf. Since the string
                ' cannot equal both literals at once, at most one of the two loops runs.
                If Normativa = "NTC08" Then
                    ' This loop matches case 2's loop, including its D2 arrays, except that every
                    ' soil factor cell and product uses EQU_2.
                    For NS = 1 To N_Segmenti
                        ND = N_terreno_Segm(NS)
                        cmt = Format(NS, "  ##")
                        If NS < 10 Then cmt = " " & cmt
                        If y2_Segm(NS) <= Hw And y1_Segm(NS) <= Hw Then Mid$(cmt, 1, 2) = "**"
                        ss = ss & cmt 'Indica il segmento verticale (se uguale a 0 anche il terreno  uguale a O)
                        '-------------------------------------------------------------------
                        ' Riga 1
                        '-------------------------------------------------------------------
                        'Profondit z
                        cmt = Format(y1_Segm(NS), "#####0.00")
                        If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_eff_a monte T
                        If Sig_eff_ko1_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko1_D2(NS), "######0.00")
                        If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Coeff. Parziale EQU
                        cmt = Format(EQU_2, "####0.00")
                        If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_Teriale Agente
                        If Sig_eff_ko1_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((EQU_2 * Sig_eff_ko1_D2(NS)), "######0.00")
                        If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_q monte K
                        If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D2(NS), "########0.00")
                        If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Coeff. Parziale A1
                        cmt = Format(A1_Q, "###0.00")
                        If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_q Agente
                        If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D2(NS)), "######0.00")
                        If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_eff
                        'SovraSpinta Statica ------------------------------------
                        If Sigma_Stat_ris1(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Stat_ris1(NC, NS), "########0.00")
                        If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        ss = ss & vbCrLf
                        '-------------------------------------------------------------------
                        ' Riga 2
                        '-------------------------------------------------------------------
                        'Profondit z
                        cmt = Format(y2_Segm(NS), "#########0.00")
                        If Len(cmt) < 13 Then cmt = StrDup(13 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_eff_a monte T
                        If Sig_eff_ko2_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko2_D2(NS), "######0.00")
                        If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Coeff. Parziale EQU
                        cmt = Format(EQU_2, "####0.00")
                        If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_Teriale Agente
                        If Sig_eff_ko2_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((EQU_2 * Sig_eff_ko2_D2(NS)), "######0.00")
                        If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_q monte K
                        If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D2(NS), "########0.00")
                        If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Coeff. Parziale A1
                        cmt = Format(A1_Q, "###0.00")
                        If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_q Agente
                        If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D2(NS)), "######0.00")
                        If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_eff
                        'SovraSpinta Statica -------------------------------
                        If Sigma_Stat_ris2(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Stat_ris2(NC, NS), "########0.00")
                        If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        ss = ss & vbCrLf
                        '--------------------------------------------------------------------------------------------------------------------------
                        ss = ss & "---------------------------------------------------------------------------------------" & vbCrLf
                    Next NS
                End If
                ' Under NTC18 the layout and the EQU_2 factor stay the same, but every stress is
                ' read from the D1 arrays, as in case 1.
                If Normativa = "NTC18" Then
                    For NS = 1 To N_Segmenti
                        ND = N_terreno_Segm(NS)
                        cmt = Format(NS, "  ##")
                        If NS < 10 Then cmt = " " & cmt
                        If y2_Segm(NS) <= Hw And y1_Segm(NS) <= Hw Then Mid$(cmt, 1, 2) = "**"
                        ss = ss & cmt 'Indica il segmento verticale (se uguale a 0 anche il terreno  uguale a O)
                        '-------------------------------------------------------------------
                        ' Riga 1
                        '-------------------------------------------------------------------
                        'Profondit z
                        cmt = Format(y1_Segm(NS), "#####0.00")
                        If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_eff_a monte T
                        If Sig_eff_ko1_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko1_D1(NS), "######0.00")
                        If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Coeff. Parziale EQU
                        cmt = Format(EQU_2, "####0.00")
                        If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_Teriale Agente
                        If Sig_eff_ko1_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((EQU_2 * Sig_eff_ko1_D1(NS)), "######0.00")
                        If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_q monte K
                        If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D1(NS), "########0.00")
                        If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Coeff. Parziale A1
                        cmt = Format(A1_Q, "###0.00")
                        If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_q Agente
                        If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D1(NS)), "######0.00")
                        If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_eff
                        'SovraSpinta Statica ------------------------------------
                        If Sigma_Stat_ris1(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Stat_ris1(NC, NS), "########0.00")
                        If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        ss = ss & vbCrLf
                        '-------------------------------------------------------------------
                        ' Riga 2
                        '-------------------------------------------------------------------
                        'Profondit z
                        cmt = Format(y2_Segm(NS), "#########0.00")
                        If Len(cmt) < 13 Then cmt = StrDup(13 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_eff_a monte T
                        If Sig_eff_ko2_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko2_D1(NS), "######0.00")
                        If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Coeff. Parziale EQU
                        cmt = Format(EQU_2, "####0.00")
                        If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_Teriale Agente
                        If Sig_eff_ko2_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((EQU_2 * Sig_eff_ko2_D1(NS)), "######0.00")
                        If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_q monte K
                        If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D1(NS), "########0.00")
                        If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Coeff. Parziale A1
                        cmt = Format(A1_Q, "###0.00")
                        If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_q Agente
                        If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D1(NS)), "######0.00")
                        If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        'Sigma_eff
                        'SovraSpinta Statica -------------------------------
                        If Sigma_Stat_ris2(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Stat_ris2(NC, NS), "########0.00")
                        If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                        Mid$(cmt, Len(cmt) - 2, 1) = "."
                        ss = ss & cmt
                        ss = ss & vbCrLf
                        '--------------------------------------------------------------------------------------------------------------------------
                        ss = ss & "---------------------------------------------------------------------------------------" & vbCrLf
                    Next NS
                End If
                '------------------------------------------------------------------------------------------------------------------------------------
            Case 4       'METODO DI MONONOBE OKABE - COMBINAZIONE SISMICA 1
                'L'Amplificatore della Spinta del sovraccarico dipende dalla sua Natura e dalla X del Sovraccarico 
                A1_Q = Csi2_Sovra 'Spinta della Q Favorevole  
                ' In the seismic cases every type and sign pairing gives Csi2_Sovra, except a
                ' Tipo_Forza(3) surcharge with negative Sovra, which gives 0. That zero removes
                ' the surcharge from both Sig_Qd and DS_Q. Example: Tipo_Sovra equal to
                ' Tipo_Forza(3) with Sovra = -5 prints Gamma_Q 0.00 and zero in both surcharge
                ' design columns. An unmatched type keeps Csi2_Sovra with no suffix.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Permanente Sfav.
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Permanente amplificato Sfav.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Variabile Sfav.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Eccezionale Sfav.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then A1_Q = Csi2_Sovra : cmt = " Fav."    ' Permanente Fav.
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then A1_Q = Csi2_Sovra : cmt = " Fav."    ' Permanente amplificato Fav.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then A1_Q = 0 : cmt = " Fav."             ' Variabile Fav.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then A1_Q = Csi2_Sovra : cmt = " Fav."    ' Eccezionale Fav.
                'Intestazione
                ss = ""
                ss = ss & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                ' The rules grow to 104 characters to cover the two extra increment columns. The
                ' rows themselves are 101 characters wide: the 82 characters of the static layout
                ' plus 9 for DS_T and 10 for DS_Q.
                ss = ss & "========================================================================================================" & vbCrLf
                ss = ss & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' The soil factor in every seismic case is CSI2(1), regardless of the surcharge
                ' type. It is printed here and in each Gamma_G1 cell.
                ss = ss & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbCrLf
                ss = ss & "Spinta del sovracc.: Gamma_Q  = " & Format(A1_Q, "0.00") & " (" & Tipo_Sovra & cmt & ")" & vbCrLf
                ss = ss & "--------------------------------------------------------------------------------------------------------" & vbCrLf
                ' DS_T and DS_Q sit between Sig_Qd and Sig_eff. The DS_T heading starts four
                ' characters after Sig_Qd's, matching its 9-character cell.
                ss = ss & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd    DS_T      DS_Q       Sig_eff  " & vbCrLf
                If Units = 3 Then ss = ss & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]    [kPa]     [kPa]       [kPa]   " & vbCrLf
                If Units = 2 Then ss = ss & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]  [kg/m2]   [kg/m2]     [kg/m2]  " & vbCrLf
                If Units = 1 Then ss = ss & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]   [t/m2]    [t/m2]      [t/m2]   " & vbCrLf
                ss = ss & "========================================================================================================" & vbCrLf
                ' Case 4 reads the D1 stress arrays and the SisUp increment arrays. The loop
                ' structure matches the static cases, with two cells inserted before the total.
                For NS = 1 To N_Segmenti
                    ND = N_terreno_Segm(NS)
                    cmt = Format(NS, "  ##")
                    If NS < 10 Then cmt = " " & cmt
                    If y2_Segm(NS) <= Hw And y1_Segm(NS) <= Hw Then Mid$(cmt, 1, 2) = "**"
                    ss = ss & cmt 'Indica il segmento verticale
                    '-------------------------------------------------------------------
                    ' Riga 1
                    '-------------------------------------------------------------------
                    'Profondit z
                    cmt = Format(y1_Segm(NS), "#####0.00")
                    If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff_a monte T
                    If Sig_eff_ko1_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko1_D1(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(CSI2(1), "####0.00")
                    If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_Teriale Agente
                    If Sig_eff_ko1_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(CSI2(1) * Sig_eff_ko1_D1(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q monte K
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D1(NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(A1_Q, "###0.00")
                    If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q Agente
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D1(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma TERRENO
                    cmt = Format(1 * Delta_Sig_eff_SisUp_ko_D1(NS), "#####0.00")
                    If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma Carico
                    'Sigma_q Agente
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Delta_Sig_q_ko_SisUp_D1(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff
                    'SovraSpinta Sismica
                    If Sigma_Sism_ris1(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Sism_ris1(NC, NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    ss = ss & vbCrLf
                    '-------------------------------------------------------------------
                    ' Riga 2
                    '-------------------------------------------------------------------
                    'Profondit z
                    cmt = Format(y2_Segm(NS), "#########0.00")
                    If Len(cmt) < 13 Then cmt = StrDup(13 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff_a monte T
                    If Sig_eff_ko2_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko2_D1(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(CSI2(1), "####0.00")
                    If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_Teriale Agente
                    If Sig_eff_ko2_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(CSI2(1) * Sig_eff_ko2_D1(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q monte K
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D1(NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(A1_Q, "###0.00")
                    If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q Agente
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D1(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma TERRENO
                    cmt = Format(1 * Delta_Sig_eff_SisUp_ko_D1(NS), "#####0.00")
                    If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma Carico ----------------------------------
                    'Sigma_q Agente
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Delta_Sig_q_ko_SisUp_D1(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff
                    'SovraSpinta Sismica ------------------------------------
                    If Sigma_Sism_ris2(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Sism_ris2(NC, NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    ss = ss & vbCrLf
                    '---------------------------------------------------------------------------------------------------------------------------------------
                    ss = ss & "--------------------------------------------------------------------------------------------------------" & vbCrLf
                Next NS
            ' Case 5 matches case 4 cell for cell but prints the SisDw increments,
            ' Delta_Sig_eff_SisDw_ko_D1 and Delta_Sig_q_ko_SisDw_D1, while still using the D1
            ' static arrays.
            Case 5  'Metodo di Mononobe Okabe - Combinazione Sismica 2
                'L'Amplificatore della Spinta del sovraccarico dipende dalla sua Natura e dalla X del Sovraccarico 
                A1_Q = Csi2_Sovra 'Spinta della Q Favorevole  
                ' The factor choice is identical to case 4: Csi2_Sovra everywhere, except 0 for a
                ' Tipo_Forza(3) surcharge with negative Sovra.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Permanente Sfav.
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Permanente amplificato Sfav.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Variabile Sfav.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Eccezionale Sfav.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then A1_Q = Csi2_Sovra : cmt = " Fav."    ' Permanente Fav.
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then A1_Q = Csi2_Sovra : cmt = " Fav."    ' Permanente amplificato Fav.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then A1_Q = 0 : cmt = " Fav."             ' Variabile Fav.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then A1_Q = Csi2_Sovra : cmt = " Fav."    ' Eccezionale Fav.
                'Intestazione
                ss = ""
                ss = ss & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                ss = ss & "========================================================================================================" & vbCrLf
                ss = ss & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ' The header shows CSI2(1) as Gamma_G1, exactly as in case 4.
                ss = ss & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbCrLf
                ss = ss & "Spinta del sovracc.: Gamma_Q  = " & Format(A1_Q, "0.00") & " (" & Tipo_Sovra & cmt & ")" & vbCrLf
                ss = ss & "--------------------------------------------------------------------------------------------------------" & vbCrLf
                ss = ss & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd    DS_T      DS_Q       Sig_eff  " & vbCrLf
                If Units = 3 Then ss = ss & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]    [kPa]     [kPa]       [kPa]   " & vbCrLf
                If Units = 2 Then ss = ss & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]  [kg/m2]   [kg/m2]     [kg/m2]  " & vbCrLf
                If Units = 1 Then ss = ss & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]   [t/m2]    [t/m2]      [t/m2]   " & vbCrLf
                ss = ss & "========================================================================================================" & vbCrLf
                ' Rows draw on the D1 arrays, with the Dw increments replacing case 4's Up
                ' increments in the two seismic columns.
                For NS = 1 To N_Segmenti
                    ND = N_terreno_Segm(NS)
                    cmt = Format(NS, "  ##")
                    If NS < 10 Then cmt = " " & cmt
                    If y2_Segm(NS) <= Hw And y1_Segm(NS) <= Hw Then Mid$(cmt, 1, 2) = "**"
                    ss = ss & cmt 'Indica il segmento verticale (se uguale a 0 anche il terreno  uguale a O)
                    '-------------------------------------------------------------------
                    ' Riga 1
                    '-------------------------------------------------------------------
                    'Profondit z
                    cmt = Format(y1_Segm(NS), "#####0.00")
                    If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff_a monte T
                    If Sig_eff_ko1_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko1_D1(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(CSI2(1), "####0.00")
                    If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_Teriale Agente
                    If Sig_eff_ko1_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(CSI2(1) * Sig_eff_ko1_D1(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q monte K
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D1(NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(A1_Q, "###0.00")
                    If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q Agente
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D1(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma TERRENO Down
                    cmt = Format(1 * Delta_Sig_eff_SisDw_ko_D1(NS), "#####0.00")
                    If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma Carico Down ----------------------------------------
                    'Sigma_q Agente
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Delta_Sig_q_ko_SisDw_D1(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff
                    'SovraSpinta Sismica --------------------------------------
                    If Sigma_Sism_ris1(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Sism_ris1(NC, NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    ss = ss & vbCrLf
                    '-------------------------------------------------------------------
                    ' Riga 2
                    '-------------------------------------------------------------------
                    'Profondit z
                    cmt = Format(y2_Segm(NS), "#########0.00")
                    If Len(cmt) < 13 Then cmt = StrDup(13 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff_a monte T
                    If Sig_eff_ko2_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko2_D1(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(CSI2(1), "####0.00")
                    If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_Teriale Agente
                    If Sig_eff_ko2_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(CSI2(1) * Sig_eff_ko2_D1(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q monte K
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D1(NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(A1_Q, "###0.00")
                    If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q Agente
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D1(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma TERRENO Down
                    cmt = Format(1 * Delta_Sig_eff_SisDw_ko_D1(NS), "#####0.00")
                    If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma Carico Down -------------------------------------------------------------
                    'Sigma_q Agente
                    If Sig_q_ko_D1(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Delta_Sig_q_ko_SisDw_D1(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff
                    'SovraSpinta Sismica -----------------------------
                    If Sigma_Sism_ris2(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Sism_ris2(NC, NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    ss = ss & vbCrLf
                    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                    ss = ss & "--------------------------------------------------------------------------------------------------------" & vbCrLf
                Next NS
            ' Case 6 uses the Up increments like case 4, but reads the D2 arrays for both the
            ' static stresses and the increments.
            Case 6  'Metodo di Wood - Combinazione Sismica 1
                'L'Amplificatore della Spinta del sovraccarico dipende dalla sua Natura e dalla X del Sovraccarico 
                A1_Q = Csi2_Sovra 'Spinta della Q Favorevole  
                ' The factor choice is identical to cases 4 and 5: only a Tipo_Forza(3) surcharge
                ' with negative Sovra gets 0.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Permanente Sfav.
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Permanente amplificato Sfav.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Variabile Sfav.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Eccezionale Sfav.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then A1_Q = Csi2_Sovra : cmt = " Fav."    ' Permanente Fav.
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then A1_Q = Csi2_Sovra : cmt = " Fav."    ' Permanente amplificato Fav.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then A1_Q = 0 : cmt = " Fav."             ' Variabile Fav.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then A1_Q = Csi2_Sovra : cmt = " Fav."    ' Eccezionale Fav.
                'Intestazione
                ss = ""
                ss = ss & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                ss = ss & "========================================================================================================" & vbCrLf
                ss = ss & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ss = ss & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbCrLf
                ss = ss & "Spinta del sovracc.: Gamma_Q  = " & Format(A1_Q, "0.00") & " (" & Tipo_Sovra & cmt & ")" & vbCrLf
                ss = ss & "--------------------------------------------------------------------------------------------------------" & vbCrLf
                ss = ss & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd    DS_T      DS_Q       Sig_eff  " & vbCrLf
                If Units = 3 Then ss = ss & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]    [kPa]     [kPa]       [kPa]   " & vbCrLf
                If Units = 2 Then ss = ss & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]  [kg/m2]   [kg/m2]     [kg/m2]  " & vbCrLf
                If Units = 1 Then ss = ss & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]   [t/m2]    [t/m2]      [t/m2]   " & vbCrLf
                ss = ss & "========================================================================================================" & vbCrLf
                ' In each row of this loop, every static stress comes from a D2 array and every
                ' increment from a SisUp_D2 array.
                For NS = 1 To N_Segmenti
                    ND = N_terreno_Segm(NS)
                    cmt = Format(NS, "  ##")
                    If NS < 10 Then cmt = " " & cmt
                    If y2_Segm(NS) <= Hw And y1_Segm(NS) <= Hw Then Mid$(cmt, 1, 2) = "**"
                    ss = ss & cmt 'Indica il segmento verticale (se uguale a 0 anche il terreno  uguale a O)
                    '-------------------------------------------------------------------
                    ' Riga 1
                    '-------------------------------------------------------------------
                    'Profondit z
                    cmt = Format(y1_Segm(NS), "#####0.00")
                    If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff_a monte T
                    If Sig_eff_ko1_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko1_D2(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(CSI2(1), "####0.00")
                    If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_Teriale Agente
                    If Sig_eff_ko1_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(CSI2(1) * Sig_eff_ko1_D2(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q monte K
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D2(NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(A1_Q, "###0.00")
                    If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q Agente
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D2(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma TERRENO ------------------------------------------------
                    cmt = Format(1 * Delta_Sig_eff_SisUp_ko_D2(NS), "#####0.00")
                    If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma Carico ----------------------------------------
                    'Sigma_q Agente
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Delta_Sig_q_ko_SisUp_D2(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff
                    'SovraSpinta Sismica
                    If Sigma_Sism_ris1(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Sism_ris1(NC, NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    ss = ss & vbCrLf
                    '-------------------------------------------------------------------
                    ' Riga 2
                    '-------------------------------------------------------------------
                    'Profondit z
                    cmt = Format(y2_Segm(NS), "#########0.00")
                    If Len(cmt) < 13 Then cmt = StrDup(13 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff_a monte T
                    If Sig_eff_ko2_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko2_D2(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(CSI2(1), "####0.00")
                    If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_Teriale Agente
                    If Sig_eff_ko2_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(CSI2(1) * Sig_eff_ko2_D2(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q monte K
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D2(NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(A1_Q, "###0.00")
                    If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q Agente
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D2(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma TERRENO
                    cmt = Format(1 * Delta_Sig_eff_SisUp_ko_D2(NS), "#####0.00")
                    If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma Carico
                    'Sigma_q Agente
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Delta_Sig_q_ko_SisUp_D2(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff
                    'SovraSpinta Sismica
                    If Sigma_Sism_ris2(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Sism_ris2(NC, NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    ss = ss & vbCrLf
                    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                    ss = ss & "--------------------------------------------------------------------------------------------------------" & vbCrLf
                Next NS
            ' Case 7 combines the D2 arrays of case 6 with the Dw increments of case 5:
            ' Delta_Sig_eff_SisDw_ko_D2 and Delta_Sig_q_ko_SisDw_D2.
            Case 7  'Metodo di Wood - Combinazione Sismica 2
                'L'Amplificatore della Spinta del sovraccarico dipende dalla sua Natura e dalla X del Sovraccarico 
                A1_Q = Csi2_Sovra 'Spinta della Q Favorevole  
                ' The factor choice is unchanged from the other seismic cases.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Permanente Sfav.
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Permanente amplificato Sfav.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Variabile Sfav.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then A1_Q = Csi2_Sovra : cmt = " Sfav."  ' Eccezionale Sfav.
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then A1_Q = Csi2_Sovra : cmt = " Fav."    ' Permanente Fav.
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then A1_Q = Csi2_Sovra : cmt = " Fav."    ' Permanente amplificato Fav.
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then A1_Q = 0 : cmt = " Fav."             ' Variabile Fav.
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then A1_Q = Csi2_Sovra : cmt = " Fav."    ' Eccezionale Fav.
                'Intestazione
                ss = ""
                ss = ss & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
                ss = ss & "========================================================================================================" & vbCrLf
                ss = ss & "Coefficienti parziali di combinazione delle azioni:" & vbCrLf
                ss = ss & "Spinta del terreno:  Gamma_G1 = " & Format(CSI2(1), "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbCrLf
                ss = ss & "Spinta del sovracc.: Gamma_Q  = " & Format(A1_Q, "0.00") & " (" & Tipo_Sovra & cmt & ")" & vbCrLf
                ss = ss & "--------------------------------------------------------------------------------------------------------" & vbCrLf
                ss = ss & "Tratto     z      Sig_T  Gamma_G1  Sig_Td       Sig_Q  Gamma_Q  Sig_Qd    DS_T      DS_Q       Sig_eff  " & vbCrLf
                If Units = 3 Then ss = ss & "  n.      [m]     [kPa]     [-]     [kPa]       [kPa]    [-]     [kPa]    [kPa]     [kPa]       [kPa]   " & vbCrLf
                If Units = 2 Then ss = ss & "  n.      [m]    [kg/m2]    [-]    [kg/m2]     [kg/m2]   [-]    [kg/m2]  [kg/m2]   [kg/m2]     [kg/m2]  " & vbCrLf
                If Units = 1 Then ss = ss & "  n.      [m]    [t/m2]     [-]    [t/m2]      [t/m2]    [-]    [t/m2]   [t/m2]    [t/m2]      [t/m2]   " & vbCrLf
                ss = ss & "========================================================================================================" & vbCrLf
                ' Each row follows the seismic layout, with the static stresses from the D2 arrays
                ' and the increments from the SisDw_D2 arrays.
                For NS = 1 To N_Segmenti
                    ND = N_terreno_Segm(NS)
                    cmt = Format(NS, "  ##")
                    If NS < 10 Then cmt = " " & cmt
                    If y2_Segm(NS) <= Hw And y1_Segm(NS) <= Hw Then Mid$(cmt, 1, 2) = "**"
                    ss = ss & cmt 'Indica il segmento verticale (se uguale a 0 anche il terreno  uguale a O)
                    '-------------------------------------------------------------------
                    ' Riga 1
                    '-------------------------------------------------------------------
                    'Profondit z
                    cmt = Format(y1_Segm(NS), "#####0.00")
                    If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff_a monte T
                    If Sig_eff_ko1_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko1_D2(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(CSI2(1), "####0.00")
                    If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_Teriale Agente
                    If Sig_eff_ko1_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(CSI2(1) * Sig_eff_ko1_D2(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q monte K
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D2(NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(A1_Q, "###0.00")
                    If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q Agente
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D2(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma TERRENO
                    cmt = Format(1 * Delta_Sig_eff_SisDw_ko_D2(NS), "#####0.00")
                    If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma Carico -----------------------------------------
                    'Sigma_q Agente
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Delta_Sig_q_ko_SisDw_D2(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff
                    'SovraSpinta Sismica
                    If Sigma_Sism_ris1(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Sism_ris1(NC, NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    ss = ss & vbCrLf
                    '-------------------------------------------------------------------
                    ' Riga 2
                    '-------------------------------------------------------------------
                    'Profondit z
                    cmt = Format(y2_Segm(NS), "#########0.00")
                    If Len(cmt) < 13 Then cmt = StrDup(13 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff_a monte T
                    If Sig_eff_ko2_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(Sig_eff_ko2_D2(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(CSI2(1), "####0.00")
                    If Len(cmt) < 8 Then cmt = StrDup(8 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_Teriale Agente
                    If Sig_eff_ko2_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format(CSI2(1) * Sig_eff_ko2_D2(NS), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q monte K
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sig_q_ko_D2(NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Coeff. Parziale A1
                    cmt = Format(A1_Q, "###0.00")
                    If Len(cmt) < 7 Then cmt = StrDup(7 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_q Agente
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Sig_q_ko_D2(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma TERRENO Down -----------------------------
                    cmt = Format(1 * Delta_Sig_eff_SisDw_ko_D2(NS), "#####0.00")
                    If Len(cmt) < 9 Then cmt = StrDup(9 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Delta Sisma Carico Down -------------------------------------
                    'Sigma_q Agente
                    If Sig_q_ko_D2(NS) < 0 Then cmt = Format(0, "######0.00") Else cmt = Format((A1_Q * Delta_Sig_q_ko_SisDw_D2(NS)), "######0.00")
                    If Len(cmt) < 10 Then cmt = StrDup(10 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    'Sigma_eff
                    'SovraSpinta Sismica -----------------------------
                    If Sigma_Sism_ris2(NC, NS) < 0 Then cmt = Format(0, "########0.00") Else cmt = Format(Sigma_Sism_ris2(NC, NS), "########0.00")
                    If Len(cmt) < 12 Then cmt = StrDup(12 - Len(cmt), " ") & cmt
                    Mid$(cmt, Len(cmt) - 2, 1) = "."
                    ss = ss & cmt
                    ss = ss & vbCrLf
                    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                    ss = ss & "--------------------------------------------------------------------------------------------------------" & vbCrLf
                Next NS
        End Select
        ' Every Case builds ss from empty, so the result holds only the selected combination. The
        ' text uses CRLF line ends and aligns its columns with spaces alone, so it lines up only
        ' when shown in a fixed-width font.
        Scrivi_PRESSIONI_Combinazioni_ko = ss
    End Function

End Module
