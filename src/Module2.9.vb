Partial Module Module2

    ''' <summary>
    ''' Writes the default File_ini when it is missing or empty, using the same Append and LOF test
    ''' as Leggi_File_ini, so an existing file (also one the user edited) is left as it is. The
    ''' lines follow the reader's fixed positions: lines 1-3 by their last character, lines 4-6 and
    ''' the passive share by their last five, coefficients at columns 36, 43 and 51 (the M rows at
    ''' 36 and 44), the global stability factor at 43, then the load types and Normativa.
    ''' </summary>
    Sub Verifica_File_Ini()

        FileOpen(5, File_ini, OpenMode.Append)
        If LOF(5) = 0 Then
            ' Defaults: kN, ka, approach 2, NTC18; NTC08 and NTC18 Tab. 6.2.I, 6.2.II, 6.5.I,
            ' 7.11.III and 6.8.I. The norm sets neither the "Speciale" load type nor the friction
            ' and adhesion shares, so they take the plainest values: 0.00 favourable and 1.00
            ' unfavourable for the special load, psi2 0.00 (it does not enter the seismic
            ' combination), and 1.00 (no reduction) for the three shares. psi2 0.30 of the variable
            ' load is the Tab. 2.5.I value of categories A and G. Type 1 keeps psi2 1.00 because
            ' the self weights use CSI2(1).
            PrintLine(5, "Unita' di misura (1=t, 2=kg, 3=kN)                : 3")
            PrintLine(5, "Spinte (0=ka, 1=ko)                               : 0")
            PrintLine(5, "Approccio di calcolo (1, 2)                       : 2")
            PrintLine(5, "Aliquota attrito terra-muro (delta/phi)           : 1.00")
            PrintLine(5, "Aliquota attrito in fondazione                    : 1.00")
            PrintLine(5, "Aliquota coesione in fondazione                   : 1.00")
            PrintLine(5, "COEFFICIENTI PARZIALI NTC08")
            PrintLine(5, "Azioni (Tab. 6.2.I)                EQU    A1      A2")
            PrintLine(5, "G1 Permanente Favorevole           0.90   1.00    1.00")
            PrintLine(5, "G1 Permanente Sfavorevole          1.10   1.30    1.00")
            PrintLine(5, "G2 Perm. Non Strutt. Favorevole    0.00   0.00    0.00")
            PrintLine(5, "G2 Perm. Non Strutt. Sfavorevole   1.50   1.50    1.30")
            PrintLine(5, "Q  Variabile Favorevole            0.00   0.00    0.00")
            PrintLine(5, "Q  Variabile Sfavorevole           1.50   1.50    1.30")
            PrintLine(5, "Speciale Favorevole                0.00   0.00    0.00")
            PrintLine(5, "Speciale Sfavorevole               1.00   1.00    1.00")
            PrintLine(5, "Parametri terreno (Tab. 6.2.II)    M1      M2")
            PrintLine(5, "Tangente angolo di attrito         1.00    1.25")
            PrintLine(5, "Coesione efficace                  1.00    1.25")
            PrintLine(5, "Resistenza non drenata             1.00    1.40")
            PrintLine(5, "Peso unita' di volume              1.00    1.00")
            PrintLine(5, "Resistenze (Tab. 6.5.I)            R1     R2      R3")
            PrintLine(5, "Capacita' portante                 1.00   1.00    1.40")
            PrintLine(5, "Scorrimento                        1.00   1.00    1.10")
            PrintLine(5, "Ribaltamento                       1.00   1.00    1.00")
            PrintLine(5, "Resistenza terreno di valle        1.00   1.00    1.40")
            PrintLine(5, "Stabilita' globale (Tab. 6.8.I)           1.10")
            PrintLine(5, "COEFFICIENTI PARZIALI NTC18")
            PrintLine(5, "Azioni (Tab. 6.2.I)                EQU    A1      A2")
            PrintLine(5, "G1 Permanente Favorevole           0.90   1.00    1.00")
            PrintLine(5, "G1 Permanente Sfavorevole          1.10   1.30    1.00")
            PrintLine(5, "G2 Perm. Non Strutt. Favorevole    0.80   0.80    0.80")
            PrintLine(5, "G2 Perm. Non Strutt. Sfavorevole   1.50   1.50    1.30")
            PrintLine(5, "Q  Variabile Favorevole            0.00   0.00    0.00")
            PrintLine(5, "Q  Variabile Sfavorevole           1.50   1.50    1.30")
            PrintLine(5, "Speciale Favorevole                0.00   0.00    0.00")
            PrintLine(5, "Speciale Sfavorevole               1.00   1.00    1.00")
            PrintLine(5, "Parametri terreno (Tab. 6.2.II)    M1      M2")
            PrintLine(5, "Tangente angolo di attrito         1.00    1.25")
            PrintLine(5, "Coesione efficace                  1.00    1.25")
            PrintLine(5, "Resistenza non drenata             1.00    1.40")
            PrintLine(5, "Peso unita' di volume              1.00    1.00")
            PrintLine(5, "Resistenze (Tab. 6.5.I)            R1     R2      R3")
            PrintLine(5, "Capacita' portante                 1.00   1.00    1.40")
            PrintLine(5, "Scorrimento                        1.00   1.00    1.10")
            PrintLine(5, "Ribaltamento                       1.00   1.00    1.15")
            PrintLine(5, "Resistenza terreno di valle        1.00   1.00    1.40")
            PrintLine(5, "Sismiche (Tab. 7.11.III)           R3")
            PrintLine(5, "Capacita' portante                 1.20")
            PrintLine(5, "Scorrimento                        1.00")
            PrintLine(5, "Ribaltamento                       1.00")
            PrintLine(5, "Resistenza terreno di valle        1.20")
            PrintLine(5, "Stabilita' globale (Tab. 6.8.I)           1.10")
            PrintLine(5, "Tipologie di carico: numero, poi psi2 e nome di ciascuna")
            PrintLine(5, "4")
            PrintLine(5, "1.00, Perm. Strutturale")
            PrintLine(5, "1.00, Perm. Non Strutturale")
            PrintLine(5, "0.30, Variabile")
            PrintLine(5, "0.00, Speciale")
            PrintLine(5, "Aliquota max resistenza passiva                   : 0.50")
            PrintLine(5, "Normativa (NTC08, NTC18)                          : NTC18")
        End If
        FileClose(5)

    End Sub

    ''' <summary>
    ''' Writes the default File_SIS_ini when it is missing or empty, in the layout Leggi_File_SIS_ini
    ''' reads: each beta range ends with its upper limit of ag/g in the last three characters, in
    ''' ascending order.
    ''' </summary>
    Sub Verifica_File_SIS_Ini()

        FileOpen(5, File_SIS_ini, OpenMode.Append)
        If LOF(5) = 0 Then
            PrintLine(5, "Categorie di sottosuolo (Tab. 3.2.II): numero e nomi")
            PrintLine(5, "5, A, B, C, D, E")
            PrintLine(5, "Coefficiente Beta_m muri NTC08 (Tab. 7.11.II)")
            PrintLine(5, "numero di intervalli, poi: intervallo di ag/g, Beta_m per categoria")
            PrintLine(5, "3")
            PrintLine(5, "ag/g <= 0.1, 0.20, 0.18, 0.18, 0.18, 0.18")
            PrintLine(5, "0.1 < ag/g <= 0.2, 0.29, 0.24, 0.24, 0.24, 0.24")
            PrintLine(5, "0.2 < ag/g <= 0.4, 0.31, 0.31, 0.31, 0.31, 0.31")
            PrintLine(5, "Coefficiente Beta_s stabilita' globale (Tab. 7.11.I)")
            PrintLine(5, "3")
            PrintLine(5, "ag/g <= 0.1, 0.20, 0.20, 0.20, 0.20, 0.20")
            PrintLine(5, "0.1 < ag/g <= 0.2, 0.27, 0.24, 0.24, 0.24, 0.24")
            PrintLine(5, "0.2 < ag/g <= 0.4, 0.30, 0.28, 0.28, 0.28, 0.28")
            PrintLine(5, "Beta_m NTC18 (7.11.6.2.1) e suo incremento % per il ribaltamento")
            PrintLine(5, "0.38, 50")
        End If
        FileClose(5)

    End Sub

    ''' <summary>
    ''' Writes the default File_PT_ini (piles and anchors) when it is missing or empty, in the
    ''' layout Leggi_File_PT_ini reads: a description line before each table, one row per entry.
    ''' </summary>
    Sub Verifica_File_PT_Ini()

        FileOpen(5, File_PT_ini, OpenMode.Append)
        If LOF(5) = 0 Then
            PrintLine(5, "Pali (Tab. 6.4.II): tipologia, R1 R2 R3 base, R1 R2 R3 laterale compr., R1 R2 R3 laterale traz.")
            PrintLine(5, "Infissi, 1.00, 1.45, 1.15, 1.00, 1.45, 1.15, 1.00, 1.60, 1.25")
            PrintLine(5, "Trivellati, 1.00, 1.70, 1.35, 1.00, 1.45, 1.15, 1.00, 1.60, 1.25")
            PrintLine(5, "Elica continua, 1.00, 1.60, 1.30, 1.00, 1.45, 1.15, 1.00, 1.60, 1.25")
            PrintLine(5, "Pali, carichi trasversali (Tab. 6.4.VI): R1, R2, R3")
            PrintLine(5, "1.00, 1.60, 1.30")
            PrintLine(5, "Pali, fattori di correlazione (Tab. 6.4.IV): xi, numero di verticali indagate")
            PrintLine(5, "1.70, 1 verticale")
            PrintLine(5, "1.65, 2 verticali")
            PrintLine(5, "1.60, 3 verticali")
            PrintLine(5, "1.55, 4 verticali")
            PrintLine(5, "1.50, 5 verticali")
            PrintLine(5, "1.45, 7 verticali")
            PrintLine(5, "1.40, >= 10 verticali")
            PrintLine(5, "Tiranti (Tab. 6.6.I): tipologia, gamma_R")
            PrintLine(5, "Provvisori, 1.10")
            PrintLine(5, "Permanenti, 1.20")
            PrintLine(5, "Tiranti, fattori di correlazione (Tab. 6.6.III): xi_a, numero di profili di indagine")
            PrintLine(5, "1.80, 1 profilo")
            PrintLine(5, "1.75, 2 profili")
            PrintLine(5, "1.70, 3 profili")
            PrintLine(5, "1.65, 4 profili")
            PrintLine(5, "1.60, >= 5 profili")
        End If
        FileClose(5)

    End Sub

    ''' <summary>
    ''' Writes the default File_CB_ini when it is missing or empty: the N_Comb_Totali = 13 combination
    ''' captions, one a line. Lines 1-7 and 12-13 are combinations 1-9; lines 8-10 are the approach 2
    ''' captions of combinations 1, 4 and 5, line 11 the NTC18 caption of combination 3.
    ''' </summary>
    Sub Verifica_File_CB_Ini()

        FileOpen(5, File_CB_ini, OpenMode.Append)
        If LOF(5) = 0 Then
            PrintLine(5, "Statica       STR     (A1 + M1)")
            PrintLine(5, "Statica       GEO    (A2 + M2)")
            PrintLine(5, "Statica       EQU  (EQU + M2)")
            PrintLine(5, "Sisma Su    STR   (1.0 + M1)")
            PrintLine(5, "Sisma Giù   STR   (1.0 + M1)")
            PrintLine(5, "Sisma Su    GEO   (1.0 + M2)")
            PrintLine(5, "Sisma Giù   GEO   (1.0 + M2)")
            PrintLine(5, "Statica       STR-GEO (A1 + M1)")
            PrintLine(5, "Sisma Su    STR-GEO (1.0 + M1)")
            PrintLine(5, "Sisma Giù   STR-GEO (1.0 + M1)")
            PrintLine(5, "Statica       EQU  (EQU + M1)")
            PrintLine(5, "Sisma Su    RIB   (1.0 + M1)")
            PrintLine(5, "Sisma Giù   RIB   (1.0 + M1)")
        End If
        FileClose(5)

    End Sub

    ''' <summary>
    ''' Reads File_PT_ini into the pile and anchor tables. The counts are fixed by Form5, Form_PT and
    ''' Form_TIR: 3 pile types, 7 pile correlation factors, 2 anchor types, 5 anchor correlation
    ''' factors. As in the other readers, an empty or missing file leaves the tables as they are.
    ''' The factors go into the Object tables as Single, so that Form_PT and Form_TIR find them
    ''' equal to the Single Coeff_X and Coeff_XT.
    ''' </summary>
    Sub Leggi_File_PT_ini()

        Dim i, j, k As Integer
        Dim ricerca As String
        Dim x As Single
        Dim nn As Long

        FileOpen(5, File_PT_ini, OpenMode.Append)
        nn = LOF(5)
        If nn = 0 Then
            FileClose(5)
        Else
            FileClose(5)
            FileOpen(1, File_PT_ini, OpenMode.Input)
            Try

            ReDim Tipologie_Pali(3)
            ReDim R_Pali(3, 3, 3)
            ReDim Rlat_Pali(3)
            ReDim Correl_Pali(7, 2)
            ReDim Tipologie_Tiranti(2)
            ReDim R_Tiranti(2, 2)
            ReDim Correl_Tiranti(5, 2)

            ricerca = LineInput(1) ' legge descrizione
            ' R_Pali(type, row, column): row 1 base, 2 lateral in compression, 3 lateral in
            ' tension; column R1, R2, R3.
            For i = 1 To 3
                Input(1, Tipologie_Pali(i))
                For j = 1 To 3
                    For k = 1 To 3
                        Input(1, R_Pali(i, j, k))
                    Next
                Next
            Next

            ricerca = LineInput(1) ' legge descrizione
            For k = 1 To 3
                Input(1, Rlat_Pali(k))
            Next

            ricerca = LineInput(1) ' legge descrizione
            For i = 1 To 7
                Input(1, x)
                Correl_Pali(i, 1) = x
                Input(1, ricerca)
                Correl_Pali(i, 2) = ricerca
            Next

            ' Form5 lists R_Tiranti(i, 2) and compares the choice with Tipologie_Tiranti(i), so
            ' both hold the same name.
            ricerca = LineInput(1) ' legge descrizione
            For i = 1 To 2
                Input(1, Tipologie_Tiranti(i))
                Input(1, x)
                R_Tiranti(i, 1) = x
                R_Tiranti(i, 2) = Tipologie_Tiranti(i)
            Next

            ricerca = LineInput(1) ' legge descrizione
            For i = 1 To 5
                Input(1, x)
                Correl_Tiranti(i, 1) = x
                Input(1, ricerca)
                Correl_Tiranti(i, 2) = ricerca
            Next

            Finally
                FileClose(1)
            End Try
        End If

    End Sub

    ''' <summary>The Units that the strengths of Imposta_Materiali_CA were written in.</summary>
    Public Units_Materiali_CA As Integer

    ''' <summary>
    ''' Fills Form_CA's concrete and steel tables and starting values: NTC concrete classes with Rck
    ''' and fck, B450C plus "Altro" (entry 2, whose values the user types), covers in cm, gamma_c
    ''' 1.5, alfa_cc 0.85, gamma_s 1.15. Strengths are in the units Form_CA's labels show: kg/cm2
    ''' for Units 1 and 2, taken as 10 x MPa like Form_CA's fctm, and MPa otherwise. Units must be
    ''' read first.
    ''' </summary>
    Sub Imposta_Materiali_CA()

        Dim k As Single

        Units_Materiali_CA = Units
        k = 1
        If Units = 1 Or Units = 2 Then k = 10

        Num_Tipi_CLS = 7
        ReDim Tipo_CLS(Num_Tipi_CLS)
        ReDim Resistenze_CLS(Num_Tipi_CLS, 2)
        Tipo_CLS(1) = "C20/25" : Resistenze_CLS(1, 1) = 25 * k : Resistenze_CLS(1, 2) = 20 * k
        Tipo_CLS(2) = "C25/30" : Resistenze_CLS(2, 1) = 30 * k : Resistenze_CLS(2, 2) = 25 * k
        Tipo_CLS(3) = "C28/35" : Resistenze_CLS(3, 1) = 35 * k : Resistenze_CLS(3, 2) = 28 * k
        Tipo_CLS(4) = "C32/40" : Resistenze_CLS(4, 1) = 40 * k : Resistenze_CLS(4, 2) = 32 * k
        Tipo_CLS(5) = "C35/45" : Resistenze_CLS(5, 1) = 45 * k : Resistenze_CLS(5, 2) = 35 * k
        Tipo_CLS(6) = "C40/50" : Resistenze_CLS(6, 1) = 50 * k : Resistenze_CLS(6, 2) = 40 * k
        Tipo_CLS(7) = "C45/55" : Resistenze_CLS(7, 1) = 55 * k : Resistenze_CLS(7, 2) = 45 * k

        CLS_Fondazione = Tipo_CLS(2)
        Rck_Fond = Resistenze_CLS(2, 1)
        fck_Fond = Resistenze_CLS(2, 2)
        CLS_Elevazione = Tipo_CLS(2)
        Rck_Elev = Resistenze_CLS(2, 1)
        fck_Elev = Resistenze_CLS(2, 2)

        Num_Tipi_Acciaio = 2
        ReDim Tipo_Acciaio(Num_Tipi_Acciaio)
        ReDim Resistenze_Acciaio(Num_Tipi_Acciaio, 2)
        Tipo_Acciaio(1) = "B450C" : Resistenze_Acciaio(1, 1) = 540 * k : Resistenze_Acciaio(1, 2) = 450 * k
        Tipo_Acciaio(2) = "Altro" : Resistenze_Acciaio(2, 1) = 540 * k : Resistenze_Acciaio(2, 2) = 450 * k

        Acciaio = Tipo_Acciaio(1)
        ftk_Acciaio = Resistenze_Acciaio(1, 1)
        fyk_Acciaio = Resistenze_Acciaio(1, 2)

        c_fond = 4.0
        c_elev = 4.0
        gamma_c = 1.5
        alfa_cc = 0.85
        gamma_s = 1.15

        ' Bar spacings in cm, read by Form_CA to turn the area per metre into bars.
        Passo_Barre_Fond_inf = 20
        Passo_Barre_Fond_sup = 20
        Passo_Barre_Elev_Post = 20
        Passo_Barre_Elev_Ant = 20

    End Sub

End Module
