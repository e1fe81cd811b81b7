Partial Module Module3
#Region "Calcolo Qlim Fondazione"
    Public Function Qlim_Fondazione(ByVal NC As Integer, ByVal L_B As Single, ByVal Carico_V As Single, ByVal Carico_H As Single, ByVal Ecc As Single, ByVal Gamma_B As Single, ByVal Phi_B As Single, ByVal Coe_B As Single) As Single
        Dim N1q As Single, N1c As Single, N1g As Single, B1q As Single, B1c As Single, B1g As Single, Incl_carico_q As Single, Incl_carico_c As Single, Incl_carico_g As Single
        Dim D_Base_q As Single, D_Base_c As Single, D_Pendio_q As Single, D_Pendio_c As Single, D_Pendio_g As Single, S_q As Single, S_c As Single, S_g As Single
        Dim M_Incl As Single, Qlim As Single

        Dim Base_Calcolo As Single

        ' Effective width B' = L_B - 2*Ecc, e.g. L_B = 3, Ecc = 0.25 gives 2.5; an eccentricity of
        ' L_B/2 or more makes it zero or negative, and so does the returned load.
        Base_Calcolo = L_B - 2 * Ecc
        Rem Esponente dei fattori di inclinazione del carico
        M_Incl = 2
        Rem Fattore della capacità portante
        N1q = System.Math.Exp(System.Math.PI * System.Math.Tan(Phi_B))
        ' Phi_B is in radians, and 0.7853981633974483 is pi/4, so this is Nq = e^(pi*tan phi) *
        ' tan^2(45° + phi/2); for phi = 30° it is 6.13 * 3 = 18.4, giving Nc = 30.1 and Ng = 22.4.
        N1q = N1q * System.Math.Pow((System.Math.Tan(0.7853981633974483 + (Phi_B / 2))), 2.0)
        ' Phi_B must be nonzero: at zero this is 0/0, and cot phi also divides by zero in the
        ' inclination factors.
        N1c = (N1q - 1) / System.Math.Tan(Phi_B)
        N1g = 2 * (N1q + 1) * System.Math.Tan(Phi_B)
        Rem Fattori di appoggio
        B1q = 1
        B1c = 1
        B1g = 1
        D_Base_q = 1
        D_Base_c = 1
        Rem Fattori di Inclinazione del carico
        Incl_carico_g = System.Math.Pow(1 - (Carico_H / (Carico_V + (Base_Calcolo * 1.0 * Coe_B / System.Math.Tan(Phi_B)))), (M_Incl + 1))
        ' The odd exponent (M_Incl + 1 = 3) keeps the sign of a negative base, so a horizontal
        ' load above the denominator would give a negative factor.
        If Incl_carico_g < 0 Then Incl_carico_g = 0
        Incl_carico_q = System.Math.Pow(System.Math.Max(0.0, 1 - (Carico_H / (Carico_V + (Base_Calcolo * 1.0 * Coe_B / System.Math.Tan(Phi_B))))), M_Incl)
        Incl_carico_c = Incl_carico_q - ((1 - Incl_carico_q) / (N1c * System.Math.Tan(Phi_B)))
        If Incl_carico_c < 0 Then Incl_carico_c = 0
        Rem Fattori connessi alla presenza della falda - Nenglitura
        S_q = 1
        S_c = 1
        S_g = 1
        Rem Controlli a chiamata
        If Alpha_Valle_Base >= 0 Then
            Rem Base senza inclinazione
            D_Pendio_g = 1
            D_Pendio_q = 1
            D_Pendio_c = 1
        Else
            Dim Alfa_1 As Single
            Alfa_1 = System.Math.Abs((Alpha_Valle_Base * System.Math.PI) / 180)
            D_Pendio_g = System.Math.Pow((1 - System.Math.Tan(Alfa_1)), 2)
            ' Past 45° tan exceeds 1 and (1 - tan)^2 would grow again, so the factor is held at
            ' zero there.
            If Alpha_Valle_Base <= -45 Then D_Pendio_g = 0
            D_Pendio_q = D_Pendio_g
            D_Pendio_c = D_Pendio_g - ((1 - D_Pendio_g) / (N1c * System.Math.Tan(Phi_B)))
            If D_Pendio_c < 0 Then D_Pendio_c = 0
        End If
        Dim Coeff_Rid_Gamma As Single
        Dim Coeff_Rid As Single
        Dim X1 As Single
        Coeff_Rid_Gamma = 1
        Coeff_Rid = 1
        X1 = 1
        Rem fattori per analisi sismica
        If NC = 4 Or NC = 5 Or NC = 6 Or NC = 7 Then
            Dim X3 As Single
            X3 = Ss * St * Ag_su_G
            Coeff_Rid = 1 - 0.32 * X3
            If Coeff_Rid < 0 Then Coeff_Rid = 0
            ' Pow of a negative base with exponent 0.35 returns NaN, so a negative base is sent to
            ' zero instead.
            If (1 - (X3 / System.Math.Tan(Phi_B))) < 0 Then
                X1 = 0
            Else
                ' Example: X3 = 0.2, tan phi = 0.577 gives (0.653)^0.35 = 0.86 on the gamma and
                ' surcharge terms, and Coeff_Rid = 1 - 0.064 = 0.936 on the cohesion term.
                X1 = System.Math.Pow((1 - (X3 / System.Math.Tan(Phi_B))), 0.35)
            End If
            Coeff_Rid_Gamma = X1
        End If
        Rem valori particolari introdotti con le NTC08
        If NC = 8 Or NC = 9 Then
            Dim X3 As Single
            ' Same reductions as the seismic branch above, with X3 raised by Incr_Coeff_Betam
            ' percent, e.g. 20 gives 1.2 times.
            X3 = Ss * St * Ag_su_G * (1 + Incr_Coeff_Betam / 100)
            Coeff_Rid = 1 - 0.32 * X3
            If Coeff_Rid < 0 Then Coeff_Rid = 0
            If (1 - (X3 / System.Math.Tan(Phi_B))) < 0 Then
                X1 = 0
            Else
                X1 = System.Math.Pow((1 - (X3 / System.Math.Tan(Phi_B))), 0.35)
            End If
            Coeff_Rid_Gamma = X1
        End If
        Rem inserimento componente di presenza falda a Valle
        Dim QValle_Custom As Single
        Dim Aggiunta_QValle As Single
        Rem Calcolo Forza
        Aggiunta_QValle = 0
        ' With QValle = 0 the factor stays 0 and no surcharge enters. Otherwise NC picks the set
        ' (1 = A1, 2 = A2, 3 = EQU, above 3 = CSI2), the sign picks odd (positive) or even
        ' (negative) entries, and an unmatched Tipo_QValle keeps the set's default.
        If QValle <> 0 Then
            Rem Scelta Coeff_S
            If NC = 1 Then
                Aggiunta_QValle = A1_5
                If QValle < 0 Then
                    If (Tipo_QValle = Tipo_Forza(1)) Then Aggiunta_QValle = A1_2
                    If (Tipo_QValle = Tipo_Forza(2)) Then Aggiunta_QValle = A1_4
                    If (Tipo_QValle = Tipo_Forza(3)) Then Aggiunta_QValle = A1_6
                    If (Tipo_QValle = Tipo_Forza(4)) Then Aggiunta_QValle = A1_8
                End If
                If QValle > 0 Then
                    If (Tipo_QValle = Tipo_Forza(1)) Then Aggiunta_QValle = A1_1
                    If (Tipo_QValle = Tipo_Forza(2)) Then Aggiunta_QValle = A1_3
                    If (Tipo_QValle = Tipo_Forza(3)) Then Aggiunta_QValle = A1_5
                    If (Tipo_QValle = Tipo_Forza(4)) Then Aggiunta_QValle = A1_7
                End If
            End If
            If NC = 2 Then
                Aggiunta_QValle = A2_5
                If QValle < 0 Then
                    If (Tipo_QValle = Tipo_Forza(1)) Then Aggiunta_QValle = A2_2
                    If (Tipo_QValle = Tipo_Forza(2)) Then Aggiunta_QValle = A2_4
                    If (Tipo_QValle = Tipo_Forza(3)) Then Aggiunta_QValle = A2_6
                    If (Tipo_QValle = Tipo_Forza(4)) Then Aggiunta_QValle = A2_8
                End If
                If QValle > 0 Then
                    If (Tipo_QValle = Tipo_Forza(1)) Then Aggiunta_QValle = A2_1
                    If (Tipo_QValle = Tipo_Forza(2)) Then Aggiunta_QValle = A2_3
                    If (Tipo_QValle = Tipo_Forza(3)) Then Aggiunta_QValle = A2_5
                    If (Tipo_QValle = Tipo_Forza(4)) Then Aggiunta_QValle = A2_7
                End If
            End If
            If NC = 3 Then
                Aggiunta_QValle = EQU_5
                If QValle < 0 Then
                    If (Tipo_QValle = Tipo_Forza(1)) Then Aggiunta_QValle = EQU_2
                    If (Tipo_QValle = Tipo_Forza(2)) Then Aggiunta_QValle = EQU_4
                    If (Tipo_QValle = Tipo_Forza(3)) Then Aggiunta_QValle = EQU_6
                    If (Tipo_QValle = Tipo_Forza(4)) Then Aggiunta_QValle = EQU_8
                End If
                If QValle > 0 Then
                    If (Tipo_QValle = Tipo_Forza(1)) Then Aggiunta_QValle = EQU_1
                    If (Tipo_QValle = Tipo_Forza(2)) Then Aggiunta_QValle = EQU_3
                    If (Tipo_QValle = Tipo_Forza(3)) Then Aggiunta_QValle = EQU_5
                    If (Tipo_QValle = Tipo_Forza(4)) Then Aggiunta_QValle = EQU_7
                End If
            End If
            If NC > 3 Then
                Aggiunta_QValle = CSI2(3)
                If QValle < 0 Then
                    If (Tipo_QValle = Tipo_Forza(1)) Then Aggiunta_QValle = Csi2_QValle
                    If (Tipo_QValle = Tipo_Forza(2)) Then Aggiunta_QValle = Csi2_QValle
                    If (Tipo_QValle = Tipo_Forza(3)) Then Aggiunta_QValle = Csi2_QValle
                    If (Tipo_QValle = Tipo_Forza(4)) Then Aggiunta_QValle = Csi2_QValle
                End If
                If QValle > 0 Then
                    If (Tipo_QValle = Tipo_Forza(1)) Then Aggiunta_QValle = Csi2_QValle
                    If (Tipo_QValle = Tipo_Forza(2)) Then Aggiunta_QValle = Csi2_QValle
                    If (Tipo_QValle = Tipo_Forza(3)) Then Aggiunta_QValle = 0
                    If (Tipo_QValle = Tipo_Forza(4)) Then Aggiunta_QValle = Csi2_QValle
                End If
            End If
            Rem Simula la condizione contraria... in pratica si inverte il segno della falda
            If NC = 4 Or NC = 6 Then
                Rem Terremoto Verticale Positivo Aumenta carico
                If QValle > 0 Then Aggiunta_QValle = Aggiunta_QValle * (1 - k_sism_V)
                If QValle < 0 Then Aggiunta_QValle = Aggiunta_QValle * (1 + k_sism_V)
            End If
            If NC = 5 Or NC = 7 Then
                Rem Terremoto Verticale Negativo Diminuisce carico
                If QValle > 0 Then Aggiunta_QValle = Aggiunta_QValle * (1 + k_sism_V)
                If QValle < 0 Then Aggiunta_QValle = Aggiunta_QValle * (1 - k_sism_V)
            End If
            Rem Inseriti valori particolari previsti con le NTC08
            If NC = 8 Then
                If QValle > 0 Then Aggiunta_QValle = Aggiunta_QValle * (1 - RIB_k_sism_V)
                If QValle < 0 Then Aggiunta_QValle = Aggiunta_QValle * (1 + RIB_k_sism_V)
            End If
            If NC = 9 Then
                If QValle > 0 Then Aggiunta_QValle = Aggiunta_QValle * (1 + RIB_k_sism_V)
                If QValle < 0 Then Aggiunta_QValle = Aggiunta_QValle * (1 - RIB_k_sism_V)
            End If
        End If
        QValle_Custom = QValle * Aggiunta_QValle
        Dim X As Single
        ' Overburden of the front soil is added to the surcharge; which stress array is read
        ' depends on NC and, for NC = 3, on the Normativa string.
        If Considera_Terreno_Anteriore Then
            If Nro_SegmA > 0 Then
                If NC = 1 Or NC = 4 Or NC = 5 Or NC = 8 Or NC = 9 Then
                    X = SigmaTA_v1_D1(1)
                End If
                If NC = 3 Then
                    If Normativa = "NTC08" Then X = SigmaTA_v1_D2(1)
                    If Normativa = "NTC18" Then X = SigmaTA_v1_D1(1)
                End If
                If NC = 2 Or NC = 6 Or NC = 7 Then
                    X = SigmaTA_v1_D2(1)
                End If
                Rem Simula la condizione contraria... in pratica si inverte il segno della terra anteriore
                If NC = 4 Or NC = 6 Then
                    Rem Terremoto Verticale Positivo Aumenta carico
                    X = X * (1 - k_sism_V)
                End If
                If NC = 5 Or NC = 7 Then
                    Rem Terremoto Verticale Negativo Diminuisce carico
                    X = X * (1 + k_sism_V)
                End If
                If NC = 8 Then
                    X = X * (1 - RIB_k_sism_V)
                End If
                If NC = 9 Then
                    X = X * (1 + RIB_k_sism_V)
                End If
                QValle_Custom = QValle_Custom + X
            End If
        End If
        Rem Resistenza Dispersa
        Dim RD_1 As Single, RD_2 As Single, RD_3 As Single, Qlim_Final As Single
        RD_1 = 0.5 * Gamma_B * Base_Calcolo * N1g * B1g * Incl_carico_g * S_g * D_Pendio_q * Coeff_Rid_Gamma
        RD_2 = Coe_B * N1c * B1c * D_Base_c * Incl_carico_c * S_c * D_Pendio_c * Coeff_Rid
        RD_3 = QValle_Custom * N1q * B1q * D_Base_q * Incl_carico_q * S_q * D_Pendio_g * X1
        Qlim = RD_1 + RD_2 + RD_3
        ' Qlim is a pressure; multiplying by B' returns the limit load on the effective width, not
        ' a pressure.
        Qlim_Final = Qlim * Base_Calcolo
        Qlim_Fondazione = Qlim_Final
    End Function


#End Region

#Region "Calcolo Tensioni Equivalenti in Fondazione"
    Public Sub Calcola_Tensioni_in_Fondazione()
        Rem Bisogna calcolare le tensioni ipotizzando una base rettangolare*******
        If i_micro = 1 Then Exit Sub
        Dim I_Pos As Integer, X_Base As Single
        Dim Delta_X As Single
        Dim N_C As Integer
        Rem Calcolo dell'excursione fondazione
        Delta_X = X(1, 2) - X(1, 1)
        For N_C = 1 To N_Comb
            Rem Calcolo posizione della risultante
            X_RISULTANTE(N_C) = (MOM_STABILIZZANTE(N_C) - MOM_RIBALTANTE(N_C)) / RISULTANTE_V(N_C)
            Rem Calcolo della Risultante rispetto al Baricentro
            X_Base = Delta_X / 2 - X_RISULTANTE(N_C)
            Rem Qualora X_base sia negativa (escentrica verso valle) NON BISOGNA PIU' CONSIDERARE LA SPINTA PASSIVA SE ESISTENTE
            If Spinte_ko = 0 Then If Considera_Resistenza_Passiva And Considera_Terreno_Anteriore Then X_Base = X_Base - M_RP_USED(N_C) / RISULTANTE_V(N_C)
            ' Resultant at or outside the base edge: no compressed zone, so both stresses are set
            ' to zero.
            If Math.Abs(X_Base) >= Delta_X / 2 Then
                Rem Se la risultante è totalmente escentrica valle, le tensioni nei punti laterali sono 0
                X_SigmaT_Valle(N_C) = 0
                X_SigmaT_Monte(N_C) = Delta_X
                SigmaT_Valle(N_C) = 0
                SigmaT_Monte(N_C) = 0
            Else
                Rem Se la risultante è interna al nocciolo
                If Math.Abs(X_Base) <= Delta_X / 6 Then
                    Rem Le tensioni a valle e a monte hanno il medesimo segno
                    X_SigmaT_Valle(N_C) = 0
                    X_SigmaT_Monte(N_C) = Delta_X
                    ' Middle third: sigma = V/B * (1 ± 6e/B), e.g. V = 200, B = 3, e = 0.3 gives
                    ' 106.7 at valle and 26.7 at monte.
                    SigmaT_Valle(N_C) = RISULTANTE_V(N_C) / Delta_X + 6 * (RISULTANTE_V(N_C) * X_Base) / (Delta_X ^ 2)
                    SigmaT_Monte(N_C) = RISULTANTE_V(N_C) / Delta_X - 6 * (RISULTANTE_V(N_C) * X_Base) / (Delta_X ^ 2)
                Else
                    Rem Se la risultante è interna al triangolo di nocciolo ho 3 punti di cambio di segno
                    Rem Se esce su valle
                    If X_Base > 0 Then
                        X_SigmaT_Valle(N_C) = 0
                        ' Partial contact: compressed length is 3 * (B/2 - e) with a triangular
                        ' peak of 2V over that length, e.g. B = 3, e = 0.8 gives 2.1 and 190.5.
                        X_SigmaT_Monte(N_C) = 3 * (Delta_X / 2 - X_Base)
                        SigmaT_Valle(N_C) = 2 * RISULTANTE_V(N_C) / X_SigmaT_Monte(N_C)
                        SigmaT_Monte(N_C) = 0
                    Else
                        Rem Se esce su monte
                        X_SigmaT_Valle(N_C) = Delta_X - 3 * (Delta_X / 2 + X_Base)
                        X_SigmaT_Monte(N_C) = Delta_X
                        SigmaT_Valle(N_C) = 0
                        SigmaT_Monte(N_C) = 2 * RISULTANTE_V(N_C) / (Delta_X - X_SigmaT_Valle(N_C))
                    End If
                End If
            End If
        Next N_C
    End Sub
#End Region

    Public Sub Calcola_MNT_Elevazione()
        Dim I_Sez As Integer, I_Pos As Integer, I_Comb As Integer
        Dim File1 As String
        Dim Spessore_Concio As Single, H_Elevazione As Single
        Dim Y_Max As Single
        Dim N_Strato As Integer

        ' Every per-section run overwrites module state, so the input is saved to this file and
        ' reloaded before each section and once at the end.
        File1 = Directory_Installazione & "\TMP_.txt"
        Rem Salvataggio Dati in Memoria
        Salva_Dati(File1)

        Rem Definizione dello spessore del concio
        Spessore_Concio = 0.1
        Rem ******************************************************
        Rem Calcoliamo la Y Massima (testa del muro)
        H_Elevazione = 0
        For N_Strato = 1 To Numstrati
            H_Elevazione = H_Elevazione + H_Strato(N_Strato)
        Next N_Strato
        Rem Calcoliamo la Y massima del retro del muro
        Y_Max = 0
        For I_Pos = 1 To Numnp(1)
            If Y(1, I_Pos) > Y_Max Then Y_Max = Y(1, I_Pos)
        Next I_Pos
        Rem Calcolo del numero di sezioni da esaminare
        Rem Questo numero di sezioni va dalla testa del muro fino al livello della fondazione
        N_Tot_Sezioni = Int((H_Elevazione - H_Fond) / Spessore_Concio) - 1
        Rem Dimensionamento Vettori( per ora solo la Y)
        For I_Sez = 0 To N_Tot_Sezioni
            Y_Sez(I_Sez) = H_Fond + I_Sez * Spessore_Concio
        Next I_Sez
        Rem Ricerca della sezione coincidente con lo spiccato di fondazione
        N_Sez_Spiccato = 0
        Rem Aggiunta Tirante******************************************

        N_Sez_Tirante = 0

        If i_tiranti = 1 Then
            For I_Sez = 0 To N_Tot_Sezioni
                If Y_Sez(I_Sez) >= yo_Tir - Tolleranza And Y_Sez(I_Sez) <= yo_Tir + Tolleranza Then
                    Rem Siamo nella sessione del tirante
                    N_Sez_Tirante = I_Sez
                    Rem Usciamo
                    Exit For
                End If
            Next I_Sez
            ' No section lies within Tolleranza of the tie, so one is inserted: the count grows by
            ' one and Y_Sez needs room for it.
            If N_Sez_Tirante = 0 Then
                Rem Tirante non coincidente con una sezione... occorre trovare la sezione esatta
                N_Tot_Sezioni = N_Tot_Sezioni + 1
                ' Walking down from the top, each section above the tie shifts up one slot, and
                ' the first one not above it receives yo_Tir in the freed slot.
                For I_Sez = N_Tot_Sezioni - 1 To 0 Step -1
                    If Y_Sez(I_Sez) > yo_Tir + Tolleranza Then
                        Rem Siamo sopra la sezione del tirante
                        Y_Sez(I_Sez + 1) = Y_Sez(I_Sez)
                        Rem Posizionamento Spiccato
                        If I_Sez = N_Sez_Spiccato Then N_Sez_Spiccato = N_Sez_Spiccato + 1
                    Else
                        N_Sez_Tirante = I_Sez + 1
                        Y_Sez(I_Sez + 1) = yo_Tir
                        Exit For
                    End If
                Next I_Sez
            End If
        End If
        Rem Calcolo a ritroso
        For I_Sez = 0 To N_Tot_Sezioni
            Rem Definizione della posizione del concio
            Dim Y_Asse As Single
            Y_Asse = Y_Sez(I_Sez)
            Rem Lettura dati in ingresso
            Leggi_Dati_Input(File1)
            Calcola_MNT_Elevazione_Singola_Sezione(Y_Asse, X1_Sez(I_Sez), X2_Sez(I_Sez))
            Rem Salvataggio dei dati di momento minimo e normale alla sezione di calcolo
            For I_Comb = 1 To N_Comb
                MOM_Sez(I_Sez, I_Comb) = M_Singola(I_Comb)
                N_Sez(I_Sez, I_Comb) = N_Singola(I_Comb)
                TGL_Sez(I_Sez, I_Comb) = T_Singola(I_Comb)
            Next I_Comb
        Next I_Sez
        Rem Rimettere i risultati
        Leggi_Dati_Input(File1)
        Kill(File1)
        Rem Flag Progettazione
        MNT_Elevazione_Calcolati = True
    End Sub

End Module
