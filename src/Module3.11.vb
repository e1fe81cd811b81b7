' Computes at-rest (K0) thrust on the Valle side of the wall, segment by segment, for up to seven
' load combinations: three static ones resolved here and four seismic ones handed to
' Calcola_spinteK0_sismiche. For each segment and combination the caller builds the stress at both
' ends from effective-stress and surcharge arrays times combination factors, stores them in
' SigmaV_Stat_ris1/2 or SigmaV_Sism_ris1/2, then calls the thrust routine. The thrust routine
' reads those module-level arrays, cuts off negative stress and writes the resultant force, its
' components and its application point into the SV_ arrays. Stresses and results pass between the
' routines only through arrays indexed by combination NC and segment. After each call the caller
' copies the stresses into the SigmaVR_ arrays, so the copy must come after the call to capture
' any clipping.
Partial Module Module3

    ''' <summary>
    ''' Nothing is computed when Numstrati_Ant is zero: the jump to the label also skips every
    ''' ReDim, so all these arrays keep their earlier size and contents.
    ''' </summary>
    Sub Calcola_SpinteValle_ko()

        Dim j As Integer
        Dim NC As Integer
        Dim XR_Terr, YR_Terr_1, YR_Terr_2 As Single
        Dim YR_Falda As Single
        Dim N_Terr As Integer
        Dim angolo As Single
        Dim delta_Val As Single
        Dim beta2 As Single
        Dim CSI_SEG As Single

        'VALLE
        If Numstrati_Ant = 0 Then GoTo Salta_Spinte_Lato_Valle_Diafr
        ' ReDim without Preserve zeroes these arrays. Any combination left uncomputed, such as NC
        ' = 3 when Normativa is neither NTC08 nor NTC18, keeps zero force, as does any segment
        ' skipped by the tolerance check. N_Comb must be at least 7, because NC reaches 7 in the
        ' seismic loop.
        ReDim SigmaV_Stat_ris1(N_Comb, Nro_SegmA)
        ReDim SigmaV_Stat_ris2(N_Comb, Nro_SegmA)
        ReDim y_SigmaV_0(N_Comb, Nro_SegmA)
        ReDim SigmaVR_Stat_ris1(N_Comb, Nro_SegmA)
        ReDim SigmaVR_Stat_ris2(N_Comb, Nro_SegmA)
        ReDim y_SigmaVR_0(N_Comb, Nro_SegmA)
        ReDim SV_Stat_FT(N_Comb, Nro_SegmA)
        ReDim SV_Stat_FX(N_Comb, Nro_SegmA)
        ReDim SV_Stat_FY(N_Comb, Nro_SegmA)
        ReDim SV_Stat_Px(N_Comb, Nro_SegmA)
        ReDim SV_Stat_Py(N_Comb, Nro_SegmA)
        For j = 1 To Nro_SegmA

            ' Each segment is passed as the vertical line from (XminMuro, y1_SegmA(j)) to
            ' (XminMuro, y2_SegmA(j)), because YR_Terr_2 is filled with XminMuro and YR_Falda with
            ' y2_SegmA(j).
            XR_Terr = XminMuro
            YR_Terr_1 = y1_SegmA(j)
            YR_Terr_2 = XminMuro
            YR_Falda = y2_SegmA(j)
            angolo = 90.0#
            N_Terr = N_terreno_SegmA(j)
            NC = 1
            delta_Val = 0.0#
            ' With angolo = 90 and delta_Val = 0, beta2 is 0, so the thrust routine puts the whole
            ' force into FX and none into FY.
            beta2 = 90.0# - angolo + delta_Val
            ' A1_5 stays as the surcharge factor when Tipo_QValle matches none of the four
            ' Tipo_Forza entries. Otherwise the matched entry and the sign of QValle pick the
            ' factor: Tipo_Forza(2) with QValle = -5 gives A1_4, and with QValle = 0 gives A1_3.
            CSI_SEG = A1_5
            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then CSI_SEG = A1_2
            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then CSI_SEG = A1_4
            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then CSI_SEG = A1_6
            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then CSI_SEG = A1_8
            If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then CSI_SEG = A1_1
            If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then CSI_SEG = A1_3
            If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then CSI_SEG = A1_5
            If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then CSI_SEG = A1_7
            ' ris1 uses the ko1 effective stress and ris2 the ko2 one, both scaled by A1_1. The
            ' same surcharge stress, scaled by CSI_SEG, is added at both ends.
            SigmaV_Stat_ris1(NC, j) = A1_1 * Sig_effA_ko1_D1(j) + CSI_SEG * Sig_qV_ko_D1(j)
            SigmaV_Stat_ris2(NC, j) = A1_1 * Sig_effA_ko2_D1(j) + CSI_SEG * Sig_qV_ko_D1(j)
            ' The call reads the two stresses just stored and may overwrite a negative end with
            ' zero, so the copy below records the clipped values.
            Call Calcola_spinteK0_statiche(NC, j, XR_Terr, YR_Terr_1, YR_Terr_2, YR_Falda, beta2)
            'copia su SigmaVR_Stat_ris...
            SigmaVR_Stat_ris1(NC, j) = SigmaV_Stat_ris1(NC, j)
            SigmaVR_Stat_ris2(NC, j) = SigmaV_Stat_ris2(NC, j)

            ' Combination 2 repeats the scheme with the A2 factors and the D2 stress arrays.
            NC = 2
            delta_Val = 0.0#
            beta2 = 90.0# - angolo + delta_Val
            CSI_SEG = A2_5
            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then CSI_SEG = A2_2
            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then CSI_SEG = A2_4
            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then CSI_SEG = A2_6
            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then CSI_SEG = A2_8
            If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then CSI_SEG = A2_1
            If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then CSI_SEG = A2_3
            If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then CSI_SEG = A2_5
            If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then CSI_SEG = A2_7
            SigmaV_Stat_ris1(NC, j) = A2_1 * Sig_effA_ko1_D2(j) + CSI_SEG * Sig_qV_ko_D2(j)
            SigmaV_Stat_ris2(NC, j) = A2_1 * Sig_effA_ko2_D2(j) + CSI_SEG * Sig_qV_ko_D2(j)
            Call Calcola_spinteK0_statiche(NC, j, XR_Terr, YR_Terr_1, YR_Terr_2, YR_Falda, beta2)
            'copia su SigmaVR_Stat_ris...
            SigmaVR_Stat_ris1(NC, j) = SigmaV_Stat_ris1(NC, j)
            SigmaVR_Stat_ris2(NC, j) = SigmaV_Stat_ris2(NC, j)
            ' Both codes fill combination 3 with the EQU factors. NTC08 takes the D2 stress arrays
            ' and NTC18 the D1 arrays.
            If Normativa = "NTC08" Then
                NC = 3
                delta_Val = 0.0#
                beta2 = 90.0# - angolo + delta_Val
                CSI_SEG = EQU_5
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then CSI_SEG = EQU_2
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then CSI_SEG = EQU_4
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then CSI_SEG = EQU_6
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then CSI_SEG = EQU_8
                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then CSI_SEG = EQU_1
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then CSI_SEG = EQU_3
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then CSI_SEG = EQU_5
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then CSI_SEG = EQU_7
                SigmaV_Stat_ris1(NC, j) = EQU_1 * Sig_effA_ko1_D2(j) + CSI_SEG * Sig_qV_ko_D2(j)
                SigmaV_Stat_ris2(NC, j) = EQU_1 * Sig_effA_ko2_D2(j) + CSI_SEG * Sig_qV_ko_D2(j)
                Call Calcola_spinteK0_statiche(NC, j, XR_Terr, YR_Terr_1, YR_Terr_2, YR_Falda, beta2)
                'copia su SigmaVR_Stat_ris...
                SigmaVR_Stat_ris1(NC, j) = SigmaV_Stat_ris1(NC, j)
                SigmaVR_Stat_ris2(NC, j) = SigmaV_Stat_ris2(NC, j)
            End If

            If Normativa = "NTC18" Then
                NC = 3
                delta_Val = 0.0#
                beta2 = 90.0# - angolo + delta_Val
                CSI_SEG = EQU_5
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then CSI_SEG = EQU_2
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then CSI_SEG = EQU_4
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then CSI_SEG = EQU_6
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then CSI_SEG = EQU_8
                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then CSI_SEG = EQU_1
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then CSI_SEG = EQU_3
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then CSI_SEG = EQU_5
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then CSI_SEG = EQU_7
                ' Identical to the NTC08 branch except that the stresses come from the D1 arrays.
                SigmaV_Stat_ris1(NC, j) = EQU_1 * Sig_effA_ko1_D1(j) + CSI_SEG * Sig_qV_ko_D1(j)
                SigmaV_Stat_ris2(NC, j) = EQU_1 * Sig_effA_ko2_D1(j) + CSI_SEG * Sig_qV_ko_D1(j)
                Call Calcola_spinteK0_statiche(NC, j, XR_Terr, YR_Terr_1, YR_Terr_2, YR_Falda, beta2)
                'copia su SigmaVR_Stat_ris...
                SigmaVR_Stat_ris1(NC, j) = SigmaV_Stat_ris1(NC, j)
                SigmaVR_Stat_ris2(NC, j) = SigmaV_Stat_ris2(NC, j)
            End If


        Next j

        ' The seismic arrays are zeroed the same way as the static ones. y_SigmaV_0 and
        ' y_SigmaVR_0 are not resized again.
        ReDim SigmaV_Sism_ris1(N_Comb, Nro_SegmA)
        ReDim SigmaV_Sism_ris2(N_Comb, Nro_SegmA)
        ReDim SV_Sism_FT(N_Comb, Nro_SegmA)
        ReDim SigmaVR_Sism_ris1(N_Comb, Nro_SegmA)
        ReDim SigmaVR_Sism_ris2(N_Comb, Nro_SegmA)

        ReDim SV_Sism_FX(N_Comb, Nro_SegmA)
        ReDim SV_Sism_FY(N_Comb, Nro_SegmA)
        ReDim SV_Sism_Px(N_Comb, Nro_SegmA)
        ReDim SV_Sism_Py(N_Comb, Nro_SegmA)
        For j = 1 To Nro_SegmA

            XR_Terr = XminMuro
            YR_Terr_1 = y1_SegmA(j)
            YR_Terr_2 = XminMuro
            YR_Falda = y2_SegmA(j)
            angolo = 90.0#
            N_Terr = N_terreno_SegmA(j)
            ' NC 4 and 5 use the D1 arrays with the SisUp and SisDw increments, and NC 6 and 7 use
            ' the D2 arrays with the same pair.
            NC = 4
            delta_Val = 0.0#
            beta2 = 90.0# - angolo + delta_Val
            ' CSI2(3) is kept when Tipo_QValle matches no Tipo_Forza entry. Tipo_Forza(3) with
            ' QValle >= 0 gives zero, and every other match gives Csi2_QValle, so the sign of
            ' QValle matters only for type 3.
            CSI_SEG = CSI2(3)
            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then CSI_SEG = 0.0#
            If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then CSI_SEG = Csi2_QValle
            ' CSI2(1) scales only the base effective stress, and its seismic increment is added
            ' unscaled. CSI_SEG scales the surcharge stress together with its increment. For
            ' example, CSI2(1) = 1, effective 10, increment 2, CSI_SEG = 0.3, surcharge 5 plus
            ' increment 1 gives 10 + 2 + 1.8 = 13.8.
            SigmaV_Sism_ris1(NC, j) = CSI2(1) * Sig_effA_ko1_D1(j) + Delta_Sig_effA_SisUp_ko_D1(j) + CSI_SEG * (Sig_qV_ko_D1(j) + Delta_Sig_qV_ko_SisUp_D1(j))
            SigmaV_Sism_ris2(NC, j) = CSI2(1) * Sig_effA_ko2_D1(j) + Delta_Sig_effA_SisUp_ko_D1(j) + CSI_SEG * (Sig_qV_ko_D1(j) + Delta_Sig_qV_ko_SisUp_D1(j))
            ' The copy into SigmaVR_Sism follows the call, so it records whatever that routine
            ' leaves in SigmaV_Sism.
            Call Calcola_spinteK0_sismiche(NC, j, XR_Terr, YR_Terr_1, YR_Terr_2, YR_Falda, beta2)
            'copia su SigmaVR_Sism_ris...
            SigmaVR_Sism_ris1(NC, j) = SigmaV_Sism_ris1(NC, j)
            SigmaVR_Sism_ris2(NC, j) = SigmaV_Sism_ris2(NC, j)

            ' NC 5 is the same as NC 4 but uses the SisDw increments.
            NC = 5
            delta_Val = 0.0#
            beta2 = 90.0# - angolo + delta_Val
            CSI_SEG = CSI2(3)
            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then CSI_SEG = 0.0#
            If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then CSI_SEG = Csi2_QValle
            SigmaV_Sism_ris1(NC, j) = CSI2(1) * Sig_effA_ko1_D1(j) + Delta_Sig_effA_SisDw_ko_D1(j) + CSI_SEG * (Sig_qV_ko_D1(j) + Delta_Sig_qV_ko_SisDw_D1(j))
            SigmaV_Sism_ris2(NC, j) = CSI2(1) * Sig_effA_ko2_D1(j) + Delta_Sig_effA_SisDw_ko_D1(j) + CSI_SEG * (Sig_qV_ko_D1(j) + Delta_Sig_qV_ko_SisDw_D1(j))
            Call Calcola_spinteK0_sismiche(NC, j, XR_Terr, YR_Terr_1, YR_Terr_2, YR_Falda, beta2)
            'copia su SigmaVR_Sism_ris...
            SigmaVR_Sism_ris1(NC, j) = SigmaV_Sism_ris1(NC, j)
            SigmaVR_Sism_ris2(NC, j) = SigmaV_Sism_ris2(NC, j)

            ' NC 6 repeats NC 4 with the D2 arrays.
            NC = 6
            delta_Val = 0.0#
            beta2 = 90.0# - angolo + delta_Val
            CSI_SEG = CSI2(3)
            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then CSI_SEG = 0.0#
            If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then CSI_SEG = Csi2_QValle
            SigmaV_Sism_ris1(NC, j) = CSI2(1) * Sig_effA_ko1_D2(j) + Delta_Sig_effA_SisUp_ko_D2(j) + CSI_SEG * (Sig_qV_ko_D2(j) + Delta_Sig_qV_ko_SisUp_D2(j))
            SigmaV_Sism_ris2(NC, j) = CSI2(1) * Sig_effA_ko2_D2(j) + Delta_Sig_effA_SisUp_ko_D2(j) + CSI_SEG * (Sig_qV_ko_D2(j) + Delta_Sig_qV_ko_SisUp_D2(j))
            Call Calcola_spinteK0_sismiche(NC, j, XR_Terr, YR_Terr_1, YR_Terr_2, YR_Falda, beta2)
            'copia su SigmaVR_Sism_ris...
            SigmaVR_Sism_ris1(NC, j) = SigmaV_Sism_ris1(NC, j)
            SigmaVR_Sism_ris2(NC, j) = SigmaV_Sism_ris2(NC, j)

            ' NC 7 repeats NC 5 with the D2 arrays.
            NC = 7
            delta_Val = 0.0#
            beta2 = 90.0# - angolo + delta_Val
            CSI_SEG = CSI2(3)
            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then CSI_SEG = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then CSI_SEG = 0.0#
            If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then CSI_SEG = Csi2_QValle
            SigmaV_Sism_ris1(NC, j) = CSI2(1) * Sig_effA_ko1_D2(j) + Delta_Sig_effA_SisDw_ko_D2(j) + CSI_SEG * (Sig_qV_ko_D2(j) + Delta_Sig_qV_ko_SisDw_D2(j))
            SigmaV_Sism_ris2(NC, j) = CSI2(1) * Sig_effA_ko2_D2(j) + Delta_Sig_effA_SisDw_ko_D2(j) + CSI_SEG * (Sig_qV_ko_D2(j) + Delta_Sig_qV_ko_SisDw_D2(j))
            Call Calcola_spinteK0_sismiche(NC, j, XR_Terr, YR_Terr_1, YR_Terr_2, YR_Falda, beta2)
            'copia su SigmaVR_Sism_ris...
            SigmaVR_Sism_ris1(NC, j) = SigmaV_Sism_ris1(NC, j)
            SigmaVR_Sism_ris2(NC, j) = SigmaV_Sism_ris2(NC, j)

        Next j

Salta_Spinte_Lato_Valle_Diafr:


    End Sub

    ''' <summary>
    ''' Turns the linear stress diagram of segment k for combination NC into a resultant FT, a point
    ''' (Px, Py) on the segment, and components FX and FY along Alpha1, given in degrees. The
    ''' diagram runs from ris1 at y1 to ris2 at y2. Negative stress is cut off, and the clipped
    ''' value is written back into SigmaV_Stat_ris1/2.
    ''' </summary>
    Sub Calcola_spinteK0_statiche(ByVal NC As Integer, ByVal k As Single, x1 As Single, y1 As Single, x2 As Single, y2 As Single, Alpha1 As Single)
        'segmenti di terreno piu corti della Tolleranza vengono saltati
        Const myPI As Double = 3.141592653589793

        ' Returning here leaves the force and point at the zeros set by the caller's ReDim and
        ' leaves the stresses unclipped. Past this check y2 - y1 is non-zero, which the divisions
        ' below rely on.
        If Math.Abs(y2 - y1) <= Tolleranza Then
            Exit Sub
        End If

        ' Alpha1 is passed by value, so converting it to radians does not change the caller's
        ' beta2.
        Alpha1 = Alpha1 * myPI / 180

        'Calcoli valle
        'condizioni: 2 neg, 2 di segno opposto, altri casi
        '2 neg
        If SigmaV_Stat_ris1(NC, k) <= 0 And SigmaV_Stat_ris2(NC, k) <= 0 Then
            ' With neither end positive there is no thrust: the stresses are zeroed and the zero
            ' force is placed at the segment midpoint.
            SigmaV_Stat_ris1(NC, k) = 0.0# : SigmaV_Stat_ris2(NC, k) = 0.0#
            SV_Stat_FT(NC, k) = 0.0# : SV_Stat_Py(NC, k) = (y1 + y2) / 2 : SV_Stat_Px(NC, k) = (x1 + x2) / 2
            SV_Stat_FX(NC, k) = 0.0# : SV_Stat_FY(NC, k) = 0.0#
            Exit Sub
        End If


        '2 di segno opposto
        If SigmaV_Stat_ris1(NC, k) > 0 And SigmaV_Stat_ris2(NC, k) < 0 Then
            ' With ris1 positive and ris2 negative, the zero lies at fraction s1/(s1 - s2) along
            ' the segment. For example, s1 = 10 and s2 = -30 give 0.25, so y1 = 0 and y2 = 4 put
            ' the zero at 1.
            y_SigmaV_0(NC, k) = SigmaV_Stat_ris1(NC, k) / (SigmaV_Stat_ris1(NC, k) - SigmaV_Stat_ris2(NC, k))
            y_SigmaV_0(NC, k) = y_SigmaV_0(NC, k) * (y2 - y1) + y1
            y_SigmaVR_0(NC, k) = y_SigmaV_0(NC, k)
            ' The cleared negative end is written back to the shared array, and the caller carries
            ' it into SigmaVR_Stat_ris2.
            SigmaV_Stat_ris2(NC, k) = 0.0#
            ' Only the triangle from y1 to the zero counts: 0.5 * 10 * 1 = 5 in the example,
            ' applied a third of the way from y1, at 0.333.
            SV_Stat_FT(NC, k) = 0.5 * SigmaV_Stat_ris1(NC, k) * (y_SigmaV_0(NC, k) - y1)
            SV_Stat_Py(NC, k) = y1 + (y_SigmaV_0(NC, k) - y1) / 3
            ' Px interpolates linearly along the segment at height Py, so for the caller's
            ' vertical segments it equals x1.
            SV_Stat_Px(NC, k) = x1 + (SV_Stat_Py(NC, k) - y1) / (y2 - y1) * (x2 - x1)
            SV_Stat_FX(NC, k) = SV_Stat_FT(NC, k) * Math.Cos(Alpha1)
            SV_Stat_FY(NC, k) = SV_Stat_FT(NC, k) * Math.Sin(Alpha1)
        ElseIf SigmaV_Stat_ris1(NC, k) < 0 And SigmaV_Stat_ris2(NC, k) > 0 Then
            ' Negative at y1 and positive at y2: only the triangle from the zero to y2 counts.
            y_SigmaV_0(NC, k) = SigmaV_Stat_ris1(NC, k) / (SigmaV_Stat_ris1(NC, k) - SigmaV_Stat_ris2(NC, k))
            y_SigmaV_0(NC, k) = y_SigmaV_0(NC, k) * (y2 - y1) + y1
            y_SigmaVR_0(NC, k) = y_SigmaV_0(NC, k)
            SigmaV_Stat_ris1(NC, k) = 0.0#
            SV_Stat_FT(NC, k) = 0.5 * SigmaV_Stat_ris2(NC, k) * (y2 - y_SigmaV_0(NC, k))
            ' The triangle's peak is at y2, so its centroid sits a third of its length from y2.
            SV_Stat_Py(NC, k) = y2 - (y2 - y_SigmaV_0(NC, k)) / 3
            SV_Stat_Px(NC, k) = x1 + (SV_Stat_Py(NC, k) - y1) / (y2 - y1) * (x2 - x1)
            SV_Stat_FX(NC, k) = SV_Stat_FT(NC, k) * Math.Cos(Alpha1)
            SV_Stat_FY(NC, k) = SV_Stat_FT(NC, k) * Math.Sin(Alpha1)
        Else
            'altri casi: diagramma trapezio
            SV_Stat_FT(NC, k) = 0.5 * (SigmaV_Stat_ris1(NC, k) + SigmaV_Stat_ris2(NC, k)) * (y2 - y1)
            ' Py first holds the moment of the diagram about y1, s2*L^2/3 + s1*L^2/6, written as
            ' 0.5*s2*L^2 + (s1 - s2)*L^2/6. For example, s1 = 10, s2 = 20 and L = 3 give 90 - 15 =
            ' 75. Dividing by FT = 45 gives 1.667 above y1, the centroid of the trapezoid.
            SV_Stat_Py(NC, k) = 0.5 * SigmaV_Stat_ris2(NC, k) * (y2 - y1) ^ 2
            SV_Stat_Py(NC, k) = SV_Stat_Py(NC, k) + 1 / 6 * (SigmaV_Stat_ris1(NC, k) - SigmaV_Stat_ris2(NC, k)) * (y2 - y1) ^ 2
            'Py diviso per SV_FT(NC,k)
            SV_Stat_Py(NC, k) = SV_Stat_Py(NC, k) / SV_Stat_FT(NC, k)
            SV_Stat_Py(NC, k) = y1 + SV_Stat_Py(NC, k)
            SV_Stat_Px(NC, k) = x1 + (SV_Stat_Py(NC, k) - y1) / (y2 - y1) * (x2 - x1)
            ' With the caller's beta2 of 0, FX equals FT and FY is zero.
            SV_Stat_FX(NC, k) = SV_Stat_FT(NC, k) * Math.Cos(Alpha1)
            SV_Stat_FY(NC, k) = SV_Stat_FT(NC, k) * Math.Sin(Alpha1)
        End If

    End Sub

End Module
