' Computes, for every segment, factored stresses for each load combination and hands each result
' to a static or seismic force routine. A first loop over the segments fills combinations 1 to 3.
' A second loop fills combinations 4 to 7. Both loops read per-segment stress arrays and partial
' factors held at module level, and they write into module-level arrays indexed (combination,
' segment). Each combination adds a factored soil term to a factored surcharge term and scales the
' sum by f_Rp over a resistance factor. It then calls Calcola_spinteKP_statiche or
' Calcola_spinteKP_sismiche with that same combination and segment index.
Option Strict Off
Option Explicit On

Partial Module Module3
    ''' <summary>
    ''' Segments are numbered from 1, so row 0 and column 0 of every result array stay at zero here.
    ''' Combination slots 1 to 7 are written, so N_Comb must be at least 7.
    ''' </summary>
    Public Sub Calcola_SpinteValle_kp()

        ' This return comes before any ReDim, so arrays from an earlier run keep their old
        ' contents.
        If Numstrati_Ant = 0 Then Exit Sub ' se non ci sono tratti di terreno disponibili mi fermo !!!


        ' ReDim without Preserve throws away the old contents and zero-fills the array. A
        ' combination that is not written below therefore reads as zero; for example, slot 3 stays
        ' zero when Normativa is neither NTC08 nor NTC18.
        ReDim SigmaV_Stat_ris1(N_Comb, Nro_SegmA) '..............................STATICO
        ReDim SigmaV_Stat_ris2(N_Comb, Nro_SegmA)
        ReDim y_SigmaV_0(N_Comb, Nro_SegmA)

        ReDim SigmaVR_Stat_ris1(N_Comb, Nro_SegmA)
        ReDim SigmaVR_Stat_ris2(N_Comb, Nro_SegmA)
        ReDim y_SigmaVR_0(N_Comb, Nro_SegmA)

        ' These arrays are only sized and zeroed here, with the same bounds as the stress arrays;
        ' nothing in this method writes to them.
        ReDim SV_Stat_FT(N_Comb, Nro_SegmA)
        ReDim SV_Stat_FX(N_Comb, Nro_SegmA)
        ReDim SV_Stat_FY(N_Comb, Nro_SegmA)
        ReDim SV_Stat_Px(N_Comb, Nro_SegmA)
        ReDim SV_Stat_Py(N_Comb, Nro_SegmA)

        ' ----------------------------------------------------------------------------------------------------

        Dim Dis_XY_1, Dis_XY_2, Dis_XY_3, Dis_XY_4 As Single
        ' R1R_Rp is declared once for the whole method. When none of the conditions that set it
        ' match, it keeps the last value assigned, which starts at zero.
        Dim Beta_circ, K, alfa_1, Del_Prec As Single
        Dim R1R_Rp As Single
        Dim i_terreno As Integer
        Dim i_comb, i_Segm As Integer
        ' ----------------------------------------------------------------------------------------------
        For i_Segm = 1 To Nro_SegmA

            ' Both end points share the X coordinate XminMuro, so the segment passed on is
            ' vertical and runs from y1_SegmA to y2_SegmA.
            Dis_XY_1 = XminMuro
            Dis_XY_2 = y1_SegmA(i_Segm)
            Dis_XY_3 = XminMuro
            Dis_XY_4 = y2_SegmA(i_Segm)

            ' Beta_circ is fixed at 90 and Del_Prec at 0, so every K computed in this method is 90
            ' - 90 + 0 = 0.
            Beta_circ = 90

            i_terreno = N_terreno_SegmA(i_Segm)
            ' --------------------------------

            i_comb = 1
            '---------------------------------
            ' ARRAY i_comb PER CALCOLARE A STATICO APPROCCIO 1 COMB 1
            ' ARRAY i_comb PER CALCOLARE A STATICO APPROCCIO 1 COMB 2
            ' ARRAY i_comb PER CALCOLARE A STATICO SLU EQUAZIONE 
            '---------------------------------
            '---------------------------------
            ' STATICO approccio 1 - combinazione 1 

            Del_Prec = 0
            K = 90.0 - Beta_circ + Del_Prec

            ' ARRAY per approccio 1
            alfa_1 = A1_5
            ' The surcharge factor depends on which Tipo_Forza entry matches Tipo_QValle and on
            ' the sign of QValle. The two tests for each entry exclude each other on sign, and if
            ' no entry matches the default A1_5 stays. Example: when Tipo_QValle equals
            ' Tipo_Forza(2), QValle = -5 gives A1_4 and QValle = 0 gives A1_3.
            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then alfa_1 = A1_2
            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then alfa_1 = A1_4
            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then alfa_1 = A1_6
            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then alfa_1 = A1_8
            If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then alfa_1 = A1_1
            If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then alfa_1 = A1_3
            If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then alfa_1 = A1_5
            If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then alfa_1 = A1_7

            ' The soil term always uses the first factor of the set (A1_1), whatever the surcharge
            ' type; only the surcharge term uses alfa_1. ris1 and ris2 get the same surcharge
            ' contribution and differ only in the soil profile they read (kp1 or kp2).
            SigmaV_Stat_ris1(i_comb, i_Segm) = A1_1 * Sig_effA_kp1_D1(i_Segm) + alfa_1 * Sig_qV_kp_D1(i_Segm)
            SigmaV_Stat_ris2(i_comb, i_Segm) = A1_1 * Sig_effA_kp2_D1(i_Segm) + alfa_1 * Sig_qV_kp_D1(i_Segm)

            ' Only combination 1 depends on Approccio_Calcolo: approach 1 takes R1_Rp and approach
            ' 2 takes R3_Rp.
            If Approccio_Calcolo = 1 Then R1R_Rp = R1_Rp
            If Approccio_Calcolo = 2 Then R1R_Rp = R3_Rp

            ' Each stress is scaled by f_Rp / R1R_Rp. For example, a stress of 100 with f_Rp = 1
            ' and R1R_Rp = 1.4 gives about 71.4.
            SigmaVR_Stat_ris1(i_comb, i_Segm) = SigmaV_Stat_ris1(i_comb, i_Segm) * f_Rp / R1R_Rp
            SigmaVR_Stat_ris2(i_comb, i_Segm) = SigmaV_Stat_ris2(i_comb, i_Segm) * f_Rp / R1R_Rp

            ' The routine gets the indices, the vertical segment's end points and K = 0, but not
            ' the stress values themselves.
            Call Calcola_spinteKP_statiche(i_comb, i_Segm, Dis_XY_1, Dis_XY_2, Dis_XY_3, Dis_XY_4, K)

            '---------------------------------
            ' STATICO approccio 1 - combinazione 2
            i_comb = 2

            Del_Prec = 0
            K = 90.0 - Beta_circ + Del_Prec

            ' ARRAY per approccio 1
            alfa_1 = A2_5
            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then alfa_1 = A2_2
            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then alfa_1 = A2_4
            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then alfa_1 = A2_6
            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then alfa_1 = A2_8
            If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then alfa_1 = A2_1
            If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then alfa_1 = A2_3
            If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then alfa_1 = A2_5
            If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then alfa_1 = A2_7

            ' Combination 2 follows the same pattern with the A2 factors and reads the D2 stress
            ' arrays instead of D1.
            SigmaV_Stat_ris1(i_comb, i_Segm) = A2_1 * Sig_effA_kp1_D2(i_Segm) + alfa_1 * Sig_qV_kp_D2(i_Segm)
            SigmaV_Stat_ris2(i_comb, i_Segm) = A2_1 * Sig_effA_kp2_D2(i_Segm) + alfa_1 * Sig_qV_kp_D2(i_Segm)

            ' The resistance factor is always R2_Rp here, so Approccio_Calcolo has no effect on
            ' combination 2.
            SigmaVR_Stat_ris1(i_comb, i_Segm) = SigmaV_Stat_ris1(i_comb, i_Segm) * f_Rp / R2_Rp
            SigmaVR_Stat_ris2(i_comb, i_Segm) = SigmaV_Stat_ris2(i_comb, i_Segm) * f_Rp / R2_Rp

            Call Calcola_spinteKP_statiche(i_comb, i_Segm, Dis_XY_1, Dis_XY_2, Dis_XY_3, Dis_XY_4, K)


            ' Slot 3 depends on Normativa, and the two string tests cannot both be true. Under
            ' NTC08 it uses the EQU factors, and the surcharge factor is chosen with the same
            ' rules as above.
            If Normativa = "NTC08" Then
                '---------------------------------
                ' STATICO SLU - approccio 1 - combinazione EQU
                i_comb = 3

                Del_Prec = 0
                K = 90.0 - Beta_circ + Del_Prec

                ' ARRAY per EQUAZIONE

                alfa_1 = EQU_5
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then alfa_1 = EQU_2
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then alfa_1 = EQU_4
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then alfa_1 = EQU_6
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then alfa_1 = EQU_8
                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then alfa_1 = EQU_1
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then alfa_1 = EQU_3
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then alfa_1 = EQU_5
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then alfa_1 = EQU_7


                ' Under NTC08 the EQU set is applied to the D2 profiles, as in combination 2.
                ' EQU_1 is fixed on the soil term, and the result is divided by R2_Rp.
                SigmaV_Stat_ris1(i_comb, i_Segm) = EQU_1 * Sig_effA_kp1_D2(i_Segm) + alfa_1 * Sig_qV_kp_D2(i_Segm)
                SigmaV_Stat_ris2(i_comb, i_Segm) = EQU_1 * Sig_effA_kp2_D2(i_Segm) + alfa_1 * Sig_qV_kp_D2(i_Segm)

                SigmaVR_Stat_ris1(i_comb, i_Segm) = SigmaV_Stat_ris1(i_comb, i_Segm) * f_Rp / R2_Rp
                SigmaVR_Stat_ris2(i_comb, i_Segm) = SigmaV_Stat_ris2(i_comb, i_Segm) * f_Rp / R2_Rp

                Call Calcola_spinteKP_statiche(i_comb, i_Segm, Dis_XY_1, Dis_XY_2, Dis_XY_3, Dis_XY_4, K)
            End If
            ' Under NTC18 the same slot 3 is filled, again with the EQU factors.
            If Normativa = "NTC18" Then
                ' STATICO SLE
                i_comb = 3

                Del_Prec = 0
                K = 90.0 - Beta_circ + Del_Prec

                ' ARRAY per EQUAZIONE

                alfa_1 = EQU_5
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then alfa_1 = EQU_2
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then alfa_1 = EQU_4
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then alfa_1 = EQU_6
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then alfa_1 = EQU_8
                If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then alfa_1 = EQU_1
                If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then alfa_1 = EQU_3
                If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then alfa_1 = EQU_5
                If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then alfa_1 = EQU_7


                ' Here the D1 profiles are read instead, as in combination 1.
                SigmaV_Stat_ris1(i_comb, i_Segm) = EQU_1 * Sig_effA_kp1_D1(i_Segm) + alfa_1 * Sig_qV_kp_D1(i_Segm)
                SigmaV_Stat_ris2(i_comb, i_Segm) = EQU_1 * Sig_effA_kp2_D1(i_Segm) + alfa_1 * Sig_qV_kp_D1(i_Segm)

                ' Under NTC18 the divisor is R3_Rp, whichever approach is selected.
                SigmaVR_Stat_ris1(i_comb, i_Segm) = SigmaV_Stat_ris1(i_comb, i_Segm) * f_Rp / R3_Rp
                SigmaVR_Stat_ris2(i_comb, i_Segm) = SigmaV_Stat_ris2(i_comb, i_Segm) * f_Rp / R3_Rp


                Call Calcola_spinteKP_statiche(i_comb, i_Segm, Dis_XY_1, Dis_XY_2, Dis_XY_3, Dis_XY_4, K)
            End If
        Next i_Segm

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' SISMICO
        ReDim SigmaV_Sism_ris1(N_Comb, Nro_SegmA)
        ' The seismic arrays are zeroed only after the whole static loop has run, in the same way
        ' as the static ones.
        ReDim SigmaV_Sism_ris2(N_Comb, Nro_SegmA)
        ReDim SigmaVR_Sism_ris1(N_Comb, Nro_SegmA)
        ReDim SigmaVR_Sism_ris2(N_Comb, Nro_SegmA)

        ReDim SV_Sism_FT(N_Comb, Nro_SegmA)
        ReDim SV_Sism_FX(N_Comb, Nro_SegmA)
        ReDim SV_Sism_FY(N_Comb, Nro_SegmA)
        ReDim SV_Sism_Px(N_Comb, Nro_SegmA)
        ReDim SV_Sism_Py(N_Comb, Nro_SegmA)

        ' This second pass rebuilds the same vertical geometry and K = 0 for each segment before
        ' filling slots 4 to 7.
        For i_Segm = 1 To Nro_SegmA

            Dis_XY_1 = XminMuro
            Dis_XY_2 = y1_SegmA(i_Segm)
            Dis_XY_3 = XminMuro
            Dis_XY_4 = y2_SegmA(i_Segm)

            Beta_circ = 90

            i_terreno = N_terreno_SegmA(i_Segm)

            ' Slots 4 and 5 read the D1 profiles, and slots 6 and 7 read the D2 profiles.
            i_comb = 4

            Del_Prec = 0
            K = 90.0 - Beta_circ + Del_Prec

            ' For seismic combinations the surcharge factor starts at CSI2(3). It becomes
            ' Csi2_QValle when Tipo_QValle matches any Tipo_Forza entry, with one exception: a
            ' Tipo_Forza(3) surcharge with QValle >= 0 gets factor 0. Example: Tipo_Forza(3) with
            ' QValle = -2 still gives Csi2_QValle.
            alfa_1 = CSI2(3)

            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then alfa_1 = Csi2_QValle

            If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then alfa_1 = Csi2_QValle
            ' This is the only case in these blocks where the surcharge term is removed entirely.
            If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then alfa_1 = 0
            If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then alfa_1 = Csi2_QValle


            ' The soil term uses CSI2(1) on the SisUp profiles. Combinations 4 to 7 differ only in
            ' which Sig_effA and Sig_qV arrays they read (SisUp or SisDw, D1 or D2) and in the
            ' resistance factor.
            SigmaV_Sism_ris1(i_comb, i_Segm) = CSI2(1) * Sig_effA_SisUp1_D1(i_Segm) + alfa_1 * Sig_qV_SisUp_D1(i_Segm)
            SigmaV_Sism_ris2(i_comb, i_Segm) = CSI2(1) * Sig_effA_SisUp2_D1(i_Segm) + alfa_1 * Sig_qV_SisUp_D1(i_Segm)

            ' Under NTC08 the factor is R1_Rp or R3_Rp, depending on Approccio_Calcolo; under
            ' NTC18 it is R4_Rp. In any other case R1R_Rp keeps its last value, which may come
            ' from the static pass.
            If Normativa = "NTC08" And Approccio_Calcolo = 1 Then R1R_Rp = R1_Rp
            If Normativa = "NTC08" And Approccio_Calcolo = 2 Then R1R_Rp = R3_Rp
            If Normativa = "NTC18" Then R1R_Rp = R4_Rp

            SigmaVR_Sism_ris1(i_comb, i_Segm) = SigmaV_Sism_ris1(i_comb, i_Segm) * f_Rp / R1R_Rp
            SigmaVR_Sism_ris2(i_comb, i_Segm) = SigmaV_Sism_ris2(i_comb, i_Segm) * f_Rp / R1R_Rp

            ' The seismic routine gets the same kind of arguments as the static one, so slot 4 of
            ' the seismic arrays lines up with i_comb = 4.
            Call Calcola_spinteKP_sismiche(i_comb, i_Segm, Dis_XY_1, Dis_XY_2, Dis_XY_3, Dis_XY_4, K)


            ' ------------------------------------------------------------------------------------------------
            ' SISMICO 
            i_comb = 5

            Del_Prec = 0
            K = 90.0 - Beta_circ + Del_Prec

            alfa_1 = CSI2(3)
            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then alfa_1 = 0
            If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then alfa_1 = Csi2_QValle

            ' Combination 5 reads the SisDw profiles on D1, with the same surcharge and resistance
            ' rules as combination 4.
            SigmaV_Sism_ris1(i_comb, i_Segm) = CSI2(1) * Sig_effA_SisDw1_D1(i_Segm) + alfa_1 * Sig_qV_SisDw_D1(i_Segm)
            SigmaV_Sism_ris2(i_comb, i_Segm) = CSI2(1) * Sig_effA_SisDw2_D1(i_Segm) + alfa_1 * Sig_qV_SisDw_D1(i_Segm)


            If Normativa = "NTC08" And Approccio_Calcolo = 1 Then R1R_Rp = R1_Rp
            If Normativa = "NTC08" And Approccio_Calcolo = 2 Then R1R_Rp = R3_Rp
            If Normativa = "NTC18" Then R1R_Rp = R4_Rp

            SigmaVR_Sism_ris1(i_comb, i_Segm) = SigmaV_Sism_ris1(i_comb, i_Segm) * f_Rp / R1R_Rp
            SigmaVR_Sism_ris2(i_comb, i_Segm) = SigmaV_Sism_ris2(i_comb, i_Segm) * f_Rp / R1R_Rp

            Call Calcola_spinteKP_sismiche(i_comb, i_Segm, Dis_XY_1, Dis_XY_2, Dis_XY_3, Dis_XY_4, K)

            ' ------------------------------------------------------------------------------------------------
            ' SISMICO SUPERIORE
            i_comb = 6

            Del_Prec = 0
            K = 90.0 - Beta_circ + Del_Prec

            ' ARRAY per approccio 1

            alfa_1 = CSI2(3)
            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then alfa_1 = 0
            If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then alfa_1 = Csi2_QValle

            ' Combination 6 reads the SisUp profiles on D2.
            SigmaV_Sism_ris1(i_comb, i_Segm) = CSI2(1) * Sig_effA_SisUp1_D2(i_Segm) + alfa_1 * Sig_qV_SisUp_D2(i_Segm)
            SigmaV_Sism_ris2(i_comb, i_Segm) = CSI2(1) * Sig_effA_SisUp2_D2(i_Segm) + alfa_1 * Sig_qV_SisUp_D2(i_Segm)

            ' Unlike slots 4 and 5, slot 6 always divides by R2_Rp, whatever Normativa or
            ' Approccio_Calcolo is set to.
            SigmaVR_Sism_ris1(i_comb, i_Segm) = SigmaV_Sism_ris1(i_comb, i_Segm) * f_Rp / R2_Rp
            SigmaVR_Sism_ris2(i_comb, i_Segm) = SigmaV_Sism_ris2(i_comb, i_Segm) * f_Rp / R2_Rp

            Call Calcola_spinteKP_sismiche(i_comb, i_Segm, Dis_XY_1, Dis_XY_2, Dis_XY_3, Dis_XY_4, K)


            ' ------------------------------------------------------------------------------------------------
            ' SISMICO SOMMERSO

            i_comb = 7

            Del_Prec = 0
            K = 90.0 - Beta_circ + Del_Prec

            ' ARRAY per SISMICO SLU

            alfa_1 = CSI2(3)
            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then alfa_1 = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then alfa_1 = 0
            If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then alfa_1 = Csi2_QValle

            ' Combination 7 is the SisDw counterpart of slot 6 on D2 and also divides by R2_Rp. It
            ' is the highest slot written, so an N_Comb below 7 makes these assignments throw an
            ' IndexOutOfRangeException.
            SigmaV_Sism_ris1(i_comb, i_Segm) = CSI2(1) * Sig_effA_SisDw1_D2(i_Segm) + alfa_1 * Sig_qV_SisDw_D2(i_Segm)
            SigmaV_Sism_ris2(i_comb, i_Segm) = CSI2(1) * Sig_effA_SisDw2_D2(i_Segm) + alfa_1 * Sig_qV_SisDw_D2(i_Segm)

            SigmaVR_Sism_ris1(i_comb, i_Segm) = SigmaV_Sism_ris1(i_comb, i_Segm) * f_Rp / R2_Rp
            SigmaVR_Sism_ris2(i_comb, i_Segm) = SigmaV_Sism_ris2(i_comb, i_Segm) * f_Rp / R2_Rp

            ' Once the loop ends, every segment has slots 4 to 7 filled, while slot 3 depends on
            ' Normativa.
            Call Calcola_spinteKP_sismiche(i_comb, i_Segm, Dis_XY_1, Dis_XY_2, Dis_XY_3, Dis_XY_4, K)
        Next i_Segm

    End Sub
End Module
