''' <summary>
''' Builds factored stress rows for every segment under each load combination and passes each row to
''' the thrust routines. Calcola_Spinte_ko first resets the static result arrays and walks segments
''' 1 to N_Segmenti. In that pass it fills combination rows 1 and 2 and, when Normativa is NTC08 or
''' NTC18, row 3. It then resets the seismic arrays and fills rows 4 to 7 in a second pass. Each row
''' adds a Sig_eff stress scaled by one factor to a surcharge stress scaled by a factor chosen from
''' Tipo_Sovra and the sign of Sovra. Both variants, ris1 and ris2, are stored before
''' Calcola_spinte_statiche or Calcola_spinte_sismiche is called with the same row and segment.
''' </summary>
Module Module3

    ''' <summary>
    ''' Rows up to 7 are written, so N_Comb must be at least 7 or the array indexing fails. With
    ''' N_Segmenti = 0 both loops are skipped and every result array keeps its default values.
    ''' </summary>
    Public Sub Calcola_Spinte_ko()

        ' ReDim without Preserve discards results from any earlier call. Bounds are 0..N_Comb by
        ' 0..N_Segmenti, and index 0 in either dimension is never written here.
        ReDim Sigma_Stat_ris1(N_Comb, N_Segmenti)
        ReDim Sigma_Stat_ris2(N_Comb, N_Segmenti)
        ReDim y_Sigma_0(N_Comb, N_Segmenti)
        ReDim S_Stat_FT(N_Comb, N_Segmenti)
        ReDim S_Stat_FX(N_Comb, N_Segmenti)
        ReDim S_Stat_FY(N_Comb, N_Segmenti)
        ReDim S_Stat_Px(N_Comb, N_Segmenti)
        ReDim S_Stat_Py(N_Comb, N_Segmenti)

        Dim Stato_Limite As Integer
        Dim Solletic_strut As Integer
        Dim Coeff_Sovra As Single
        Dim X1 As Single
        Dim Y1 As Single
        Dim X2 As Single
        Dim Y2 As Single
        Dim N_ter As Integer
        Dim Csi_spin As Single
        Dim Delta_fi As Single
        Dim teta_spin As Single

        'Condizione ST STATICA

        For Solletic_strut = 1 To N_Segmenti

            ' The segment arrays are read at indices 1 to N_Segmenti, so they must hold at least
            ' that many entries.
            X1 = x1_Segm(Solletic_strut)
            Y1 = y1_Segm(Solletic_strut)
            X2 = x2_Segm(Solletic_strut)
            Y2 = y2_Segm(Solletic_strut)
            Csi_spin = Csi_Segm(Solletic_strut)
            N_ter = N_terreno_Segm(Solletic_strut)

            Stato_Limite = 1 'Ko1
            Delta_fi = 0 'Variazione angolo attrito terreno-struttura
            ' Delta_fi is always 0, so the angle reduces to 90 - Csi_spin; for example Csi_spin =
            ' 10 gives teta_spin = 80.
            teta_spin = 90.0 - Csi_spin + Delta_fi   'Angolo tra la direzione della spinta e l'orizzontale
            ' A1_6 is the fallback when Tipo_Sovra matches none of Tipo_Forza(1) to Tipo_Forza(4).
            ' The eight tests are independent Ifs, so if two Tipo_Forza entries were equal, the
            ' later matching test would set the factor.
            Coeff_Sovra = A1_6
            If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Coeff_Sovra = A1_2
            If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Coeff_Sovra = A1_4
            If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Coeff_Sovra = A1_6
            If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Coeff_Sovra = A1_8
            If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Coeff_Sovra = A1_1
            If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Coeff_Sovra = A1_3
            If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Coeff_Sovra = A1_5
            If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Coeff_Sovra = A1_7
            ' Example with assumed values A1_2 = 1.3, Sig_eff_ko1_D1 = 20, Coeff_Sovra = 1.5 and
            ' Sig_q_ko_D1 = 4 gives 1.3*20 + 1.5*4 = 32. Both ris1 and ris2 use the same factors
            ' and surcharge stress; only the Sig_eff array differs.
            Sigma_Stat_ris1(Stato_Limite, Solletic_strut) = A1_2 * Sig_eff_ko1_D1(Solletic_strut) + Coeff_Sovra * Sig_q_ko_D1(Solletic_strut)
            Sigma_Stat_ris2(Stato_Limite, Solletic_strut) = A1_2 * Sig_eff_ko2_D1(Solletic_strut) + Coeff_Sovra * Sig_q_ko_D1(Solletic_strut)
            ' Called only after both stresses of this row and segment are stored, and with the
            ' same indices.
            Calcola_spinte_statiche(Stato_Limite, Solletic_strut, X1, Y1, X2, Y2, teta_spin)

            ' Row 2 repeats row 1 with the A2_* factors and the D2 stress arrays.
            Stato_Limite = 2 'Ko2
            Delta_fi = 0 'Variazione angolo attrito terreno-struttura
            teta_spin = 90.0 - Csi_spin + Delta_fi   'Angolo tra la direzione della spinta e l'orizzontale
            Coeff_Sovra = A2_6
            If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Coeff_Sovra = A2_2
            If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Coeff_Sovra = A2_4
            If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Coeff_Sovra = A2_6
            If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Coeff_Sovra = A2_8
            If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Coeff_Sovra = A2_1
            If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Coeff_Sovra = A2_3
            If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Coeff_Sovra = A2_5
            If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Coeff_Sovra = A2_7
            Sigma_Stat_ris1(Stato_Limite, Solletic_strut) = A2_2 * Sig_eff_ko1_D2(Solletic_strut) + Coeff_Sovra * Sig_q_ko_D2(Solletic_strut)
            Sigma_Stat_ris2(Stato_Limite, Solletic_strut) = A2_2 * Sig_eff_ko2_D2(Solletic_strut) + Coeff_Sovra * Sig_q_ko_D2(Solletic_strut)
            Calcola_spinte_statiche(Stato_Limite, Solletic_strut, X1, Y1, X2, Y2, teta_spin)

            ' Row 3 is filled only for NTC08 or NTC18; any other Normativa value leaves it at its
            ' default and makes no third call. This branch reads the D2 stresses.
            If Normativa = "NTC08" Then
                Stato_Limite = 3 'Equ
                Delta_fi = 0 'Variazione angolo attrito terreno-struttura
                teta_spin = 90.0 - Csi_spin + Delta_fi   'Angolo tra la direzione della spinta e l'orizzontale
                Coeff_Sovra = EQU_6
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Coeff_Sovra = EQU_2
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Coeff_Sovra = EQU_4
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Coeff_Sovra = EQU_6
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Coeff_Sovra = EQU_8
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Coeff_Sovra = EQU_1
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Coeff_Sovra = EQU_3
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Coeff_Sovra = EQU_5
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Coeff_Sovra = EQU_7
                Sigma_Stat_ris1(Stato_Limite, Solletic_strut) = EQU_2 * Sig_eff_ko1_D2(Solletic_strut) + Coeff_Sovra * Sig_q_ko_D2(Solletic_strut)
                Sigma_Stat_ris2(Stato_Limite, Solletic_strut) = EQU_2 * Sig_eff_ko2_D2(Solletic_strut) + Coeff_Sovra * Sig_q_ko_D2(Solletic_strut)
                Calcola_spinte_statiche(Stato_Limite, Solletic_strut, X1, Y1, X2, Y2, teta_spin)
            End If

            ' Uses the same EQU factors as the NTC08 branch but reads the D1 stress arrays. The
            ' two string tests cannot both hold, so row 3 is written at most once per segment.
            If Normativa = "NTC18" Then

                Stato_Limite = 3 'Equ
                Delta_fi = 0 'Variazione angolo attrito terreno-struttura
                teta_spin = 90.0 - Csi_spin + Delta_fi   'Angolo tra la direzione della spinta e l'orizzontale
                Coeff_Sovra = EQU_6
                If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Coeff_Sovra = EQU_2
                If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Coeff_Sovra = EQU_4
                If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Coeff_Sovra = EQU_6
                If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Coeff_Sovra = EQU_8
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Coeff_Sovra = EQU_1
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Coeff_Sovra = EQU_3
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Coeff_Sovra = EQU_5
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Coeff_Sovra = EQU_7
                Sigma_Stat_ris1(Stato_Limite, Solletic_strut) = EQU_2 * Sig_eff_ko1_D1(Solletic_strut) + Coeff_Sovra * Sig_q_ko_D1(Solletic_strut)
                Sigma_Stat_ris2(Stato_Limite, Solletic_strut) = EQU_2 * Sig_eff_ko2_D1(Solletic_strut) + Coeff_Sovra * Sig_q_ko_D1(Solletic_strut)
                Calcola_spinte_statiche(Stato_Limite, Solletic_strut, X1, Y1, X2, Y2, teta_spin)
            End If

        Next Solletic_strut

        'Condizione SISMICA

        ReDim Sigma_Sism_ris1(N_Comb, N_Segmenti)
        ' Sized with the same N_Comb rows as the static arrays, but only rows 4 to 7 are written
        ' below, so rows 1 to 3 keep their defaults.
        ReDim Sigma_Sism_ris2(N_Comb, N_Segmenti)
        ReDim S_Sism_FT(N_Comb, N_Segmenti)
        ReDim S_Sism_FX(N_Comb, N_Segmenti)
        ReDim S_Sism_FY(N_Comb, N_Segmenti)
        ReDim S_Sism_Px(N_Comb, N_Segmenti)
        ReDim S_Sism_Py(N_Comb, N_Segmenti)

        For Solletic_strut = 1 To N_Segmenti

            X1 = x1_Segm(Solletic_strut)
            Y1 = y1_Segm(Solletic_strut)
            X2 = x2_Segm(Solletic_strut)
            Y2 = y2_Segm(Solletic_strut)
            Csi_spin = Csi_Segm(Solletic_strut)
            N_ter = N_terreno_Segm(Solletic_strut)

            Stato_Limite = 4 'Sisma_UP
            Delta_fi = 0 'Variazione angolo attrito terreno-struttura
            teta_spin = 90.0 - Csi_spin + Delta_fi   'Angolo tra la direzione della spinta e l'orizzontale
            ' In the seismic rows CSI2(3) applies only when Tipo_Sovra matches no Tipo_Forza
            ' entry. Every match gives Csi2_Sovra, except Tipo_Forza(3) with Sovra < 0, which sets
            ' the surcharge term to 0.
            Coeff_Sovra = CSI2(3)
            If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Coeff_Sovra = 0
            If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Coeff_Sovra = Csi2_Sovra
            ' The seismic increment of the Sig_eff stress is added unfactored, while Coeff_Sovra
            ' multiplies the surcharge stress plus its own increment. Example with assumed values
            ' CSI2(1) = 1, Sig_eff = 20, Delta_Sig_eff = 3, Coeff_Sovra = 0.2, Sig_q = 4 and
            ' Delta_Sig_q = 1 gives 20 + 3 + 0.2*5 = 24.
            Sigma_Sism_ris1(Stato_Limite, Solletic_strut) = CSI2(1) * Sig_eff_ko1_D1(Solletic_strut) + Delta_Sig_eff_SisUp_ko_D1(Solletic_strut) + Coeff_Sovra * (Sig_q_ko_D1(Solletic_strut) + Delta_Sig_q_ko_SisUp_D1(Solletic_strut))
            Sigma_Sism_ris2(Stato_Limite, Solletic_strut) = CSI2(1) * Sig_eff_ko2_D1(Solletic_strut) + Delta_Sig_eff_SisUp_ko_D1(Solletic_strut) + Coeff_Sovra * (Sig_q_ko_D1(Solletic_strut) + Delta_Sig_q_ko_SisUp_D1(Solletic_strut))
            ' Receives the same row and segment indices as the two seismic stresses just stored.
            Calcola_spinte_sismiche(Stato_Limite, Solletic_strut, X1, Y1, X2, Y2, teta_spin)

            ' Row 5 differs from row 4 only in reading the SisDw increments instead of the SisUp
            ' ones.
            Stato_Limite = 5 'Sisma_DW
            Delta_fi = 0 'Variazione angolo attrito terreno-struttura
            teta_spin = 90.0 - Csi_spin + Delta_fi   'Angolo tra la direzione della spinta e l'orizzontale
            Coeff_Sovra = CSI2(3)
            If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Coeff_Sovra = 0
            If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Coeff_Sovra = Csi2_Sovra
            ' Again the same factors feed ris1 and ris2; only the Sig_eff array differs.
            Sigma_Sism_ris1(Stato_Limite, Solletic_strut) = CSI2(1) * Sig_eff_ko1_D1(Solletic_strut) + Delta_Sig_eff_SisDw_ko_D1(Solletic_strut) + Coeff_Sovra * (Sig_q_ko_D1(Solletic_strut) + Delta_Sig_q_ko_SisDw_D1(Solletic_strut))
            Sigma_Sism_ris2(Stato_Limite, Solletic_strut) = CSI2(1) * Sig_eff_ko2_D1(Solletic_strut) + Delta_Sig_eff_SisDw_ko_D1(Solletic_strut) + Coeff_Sovra * (Sig_q_ko_D1(Solletic_strut) + Delta_Sig_q_ko_SisDw_D1(Solletic_strut))
            Calcola_spinte_sismiche(Stato_Limite, Solletic_strut, X1, Y1, X2, Y2, teta_spin)

            ' Rows 6 and 7 repeat rows 4 and 5 with the D2 stress and increment arrays in place of
            ' D1.
            Stato_Limite = 6 'Sisma_UP
            Delta_fi = 0 'Variazione angolo attrito terreno-struttura
            teta_spin = 90.0 - Csi_spin + Delta_fi   'Angolo tra la direzione della spinta e l'orizzontale
            Coeff_Sovra = CSI2(3)
            If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Coeff_Sovra = 0
            If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Coeff_Sovra = Csi2_Sovra
            ' Example with assumed values CSI2(1) = 1, Sig_eff_ko1_D2 = 18, increment 2,
            ' Coeff_Sovra = 0 and any surcharge gives 18 + 2 = 20.
            Sigma_Sism_ris1(Stato_Limite, Solletic_strut) = CSI2(1) * Sig_eff_ko1_D2(Solletic_strut) + Delta_Sig_eff_SisUp_ko_D2(Solletic_strut) + Coeff_Sovra * (Sig_q_ko_D2(Solletic_strut) + Delta_Sig_q_ko_SisUp_D2(Solletic_strut))
            Sigma_Sism_ris2(Stato_Limite, Solletic_strut) = CSI2(1) * Sig_eff_ko2_D2(Solletic_strut) + Delta_Sig_eff_SisUp_ko_D2(Solletic_strut) + Coeff_Sovra * (Sig_q_ko_D2(Solletic_strut) + Delta_Sig_q_ko_SisUp_D2(Solletic_strut))
            Calcola_spinte_sismiche(Stato_Limite, Solletic_strut, X1, Y1, X2, Y2, teta_spin)

            Stato_Limite = 7 'Sisma_DW
            Delta_fi = 0 'Variazione angolo attrito terreno-struttura
            teta_spin = 90.0 - Csi_spin + Delta_fi   'Angolo tra la direzione della spinta e l'orizzontale
            Coeff_Sovra = CSI2(3)
            If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Coeff_Sovra = Csi2_Sovra
            If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Coeff_Sovra = 0
            If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Coeff_Sovra = Csi2_Sovra
            ' Uses the D2 arrays with the SisDw increments, which completes the four seismic rows
            ' for this segment.
            Sigma_Sism_ris1(Stato_Limite, Solletic_strut) = CSI2(1) * Sig_eff_ko1_D2(Solletic_strut) + Delta_Sig_eff_SisDw_ko_D2(Solletic_strut) + Coeff_Sovra * (Sig_q_ko_D2(Solletic_strut) + Delta_Sig_q_ko_SisDw_D2(Solletic_strut))
            Sigma_Sism_ris2(Stato_Limite, Solletic_strut) = CSI2(1) * Sig_eff_ko2_D2(Solletic_strut) + Delta_Sig_eff_SisDw_ko_D2(Solletic_strut) + Coeff_Sovra * (Sig_q_ko_D2(Solletic_strut) + Delta_Sig_q_ko_SisDw_D2(Solletic_strut))
            ' This is the last call for the segment; the loop then moves on to the next segment
            ' with the same seven-row pattern.
            Calcola_spinte_sismiche(Stato_Limite, Solletic_strut, X1, Y1, X2, Y2, teta_spin)

        Next Solletic_strut

    End Sub

End Module
