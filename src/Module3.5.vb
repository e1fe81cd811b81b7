' Builds horizontal stress arrays for each soil segment by scaling stored vertical stresses with
' the per-soil coefficients ko_D1 and ko_D2, then adds the matching surcharge terms and seismic
' increments. Seismic values come in pairs, SisUp with (1 - k_sism_V) and SisDw with (1 +
' k_sism_V), each for both the D1 and D2 sets. When there are front layers and both front-side
' options are on, the same steps run over the A segments using koA, QValle and negated seismic
' terms. Every result array is re-created on each call, and the input arrays must already be
' filled for indices 1 through the segment count.
Partial Module Module3

    Sub Calcola_Tensioni_Efficaci_ko()

        ' ReDim discards earlier results and gives N_Segmenti + 1 slots; index 0 stays zero
        ' because every loop starts at 1.
        ReDim Sig_eff_ko1_D1(N_Segmenti)
        ReDim Sig_eff_ko2_D1(N_Segmenti)

        ReDim Sig_eff_ko1_D2(N_Segmenti)
        ReDim Sig_eff_ko2_D2(N_Segmenti)

        Dim i As Integer
        Dim iTer As Integer
        Dim y1 As Single
        Dim y2 As Single
        ' Both vertical values of a segment are scaled by the same coefficient of that segment's
        ' soil, e.g. ko 0.5 with v1 = 20 and v2 = 40 gives 10 and 20.
        For i = 1 To N_Segmenti
            iTer = N_terreno_Segm(i)
            Sig_eff_ko1_D1(i) = ko_D1(iTer) * SigmaT_v1_D1(i)
            Sig_eff_ko2_D1(i) = ko_D1(iTer) * SigmaT_v2_D1(i)

            Sig_eff_ko1_D2(i) = ko_D2(iTer) * SigmaT_v1_D2(i)
            Sig_eff_ko2_D2(i) = ko_D2(iTer) * SigmaT_v2_D2(i)
        Next

        ReDim Sig_q_ko_D1(N_Segmenti)
        ReDim Sig_q_ko_D2(N_Segmenti)
        ' Sovra is one uniform value, so its horizontal share changes only where the soil index,
        ' and thus ko, changes.
        For i = 1 To N_Segmenti
            iTer = N_terreno_Segm(i)
            Sig_q_ko_D1(i) = ko_D1(iTer) * Sovra
            Sig_q_ko_D2(i) = ko_D2(iTer) * Sovra
        Next

        '------------------------------------------------
        ReDim Delta_Sig_eff_SisUp_ko_D1(N_Segmenti)
        ReDim Delta_Sig_eff_SisDw_ko_D1(N_Segmenti)

        ReDim Delta_Sig_eff_SisUp_ko_D2(N_Segmenti)
        ReDim Delta_Sig_eff_SisDw_ko_D2(N_Segmenti)

        Dim y01 As Single
        ' y02 is the lower y of the last segment and is used for every segment, so within one soil
        ' the seismic increment is constant. For example, k_sism_H 0.1, k_sism_V 0.05, Gamma 18
        ' and y02 6 give Up = 0.1*18*0.95*6 = 10.26 and Dw = 0.1*18*1.05*6 = 11.34.
        Dim y02 As Single = y2_Segm(N_Segmenti)

        For i = 1 To N_Segmenti
            iTer = N_terreno_Segm(i)
            y1 = y1_Segm(i)
            y2 = y2_Segm(i)

            Delta_Sig_eff_SisUp_ko_D1(i) = k_sism_H * (Gamma_Strato_D1(iTer) * (1 - k_sism_V)) * (y02)
            Delta_Sig_eff_SisDw_ko_D1(i) = k_sism_H * (Gamma_Strato_D1(iTer) * (1 + k_sism_V)) * (y02)

            Delta_Sig_eff_SisUp_ko_D2(i) = k_sism_H * (Gamma_Strato_D2(iTer) * (1 - k_sism_V)) * (y02)
            Delta_Sig_eff_SisDw_ko_D2(i) = k_sism_H * (Gamma_Strato_D2(iTer) * (1 + k_sism_V)) * (y02)
        Next
        '***************
        ReDim Delta_Sig_q_ko_SisUp_D1(N_Segmenti)
        ReDim Delta_Sig_q_ko_SisDw_D1(N_Segmenti)

        ReDim Delta_Sig_q_ko_SisUp_D2(N_Segmenti)
        ReDim Delta_Sig_q_ko_SisDw_D2(N_Segmenti)

        ' These surcharge increments depend only on Sovra and the seismic factors, so D1 and D2
        ' get equal values in every segment.
        For i = 1 To N_Segmenti
            iTer = N_terreno_Segm(i)
            Delta_Sig_q_ko_SisUp_D1(i) = k_sism_H * Sovra * (1 - k_sism_V)
            Delta_Sig_q_ko_SisDw_D1(i) = k_sism_H * Sovra * (1 + k_sism_V)

            Delta_Sig_q_ko_SisUp_D2(i) = k_sism_H * Sovra * (1 - k_sism_V)
            Delta_Sig_q_ko_SisDw_D2(i) = k_sism_H * Sovra * (1 + k_sism_V)
        Next

        '******DI VALLE********************************************************
        If Numstrati_Ant = 0 Then Return

        ' The front-side arrays are rebuilt only when both options are set together.
        If Considera_Terreno_Anteriore = True And _
            Considera_Resistenza_Passiva = True Then

            ReDim Sig_effA_ko1_D1(Nro_SegmA)
            ReDim Sig_effA_ko2_D1(Nro_SegmA)

            ReDim Sig_effA_ko1_D2(Nro_SegmA)
            ReDim Sig_effA_ko2_D2(Nro_SegmA)

            For i = 1 To Nro_SegmA
                iTer = N_terreno_SegmA(i)
                Sig_effA_ko1_D1(i) = koA_D1(iTer) * SigmaTA_v1_D1(i)
                Sig_effA_ko2_D1(i) = koA_D1(iTer) * SigmaTA_v2_D1(i)

                Sig_effA_ko1_D2(i) = koA_D2(iTer) * SigmaTA_v1_D2(i)
                Sig_effA_ko2_D2(i) = koA_D2(iTer) * SigmaTA_v2_D2(i)
            Next

            ReDim Sig_qV_ko_D1(Nro_SegmA)
            ReDim Sig_qV_ko_D2(Nro_SegmA)
            For i = 1 To Nro_SegmA
                iTer = N_terreno_SegmA(i)
                Sig_qV_ko_D1(i) = koA_D1(iTer) * QValle
                Sig_qV_ko_D2(i) = koA_D2(iTer) * QValle
            Next

            '------------------------------------------------
            ReDim Delta_Sig_effA_SisUp_ko_D1(Nro_SegmA)
            ReDim Delta_Sig_effA_SisDw_ko_D1(Nro_SegmA)

            ReDim Delta_Sig_effA_SisUp_ko_D2(Nro_SegmA)
            ReDim Delta_Sig_effA_SisDw_ko_D2(Nro_SegmA)

            ' y02 is reset to the lower y of the last front segment, so the front increments use
            ' the front depth.
            y02 = y2_SegmA(Nro_SegmA)

            For i = 1 To Nro_SegmA
                iTer = N_terreno_SegmA(i)
                y1 = y1_SegmA(i)
                y2 = y2_SegmA(i)
                ' On the front side the increments carry the opposite sign to the matching
                ' back-side values.
                Delta_Sig_effA_SisUp_ko_D1(i) = -k_sism_H * _
                   (Gamma_StratoA_D1(iTer) * (1 - k_sism_V)) * (y02)
                Delta_Sig_effA_SisDw_ko_D1(i) = -k_sism_H * _
                        (Gamma_StratoA_D1(iTer) * (1 + k_sism_V)) * (y02)

                Delta_Sig_effA_SisUp_ko_D2(i) = -k_sism_H * _
                                (Gamma_StratoA_D2(iTer) * (1 - k_sism_V)) * (y02)
                Delta_Sig_effA_SisDw_ko_D2(i) = -k_sism_H * _
                      (Gamma_StratoA_D2(iTer) * (1 + k_sism_V)) * (y02)
            Next
            '***************
            ReDim Delta_Sig_qV_ko_SisUp_D1(Nro_SegmA)
            ReDim Delta_Sig_qV_ko_SisDw_D1(Nro_SegmA)

            ReDim Delta_Sig_qV_ko_SisUp_D2(Nro_SegmA)
            ReDim Delta_Sig_qV_ko_SisDw_D2(Nro_SegmA)

            ' QValle plays the same part here that Sovra plays for the back-side segments, with
            ' the sign reversed.
            For i = 1 To Nro_SegmA
                iTer = N_terreno_SegmA(i)
                Delta_Sig_qV_ko_SisUp_D1(i) = -k_sism_H * _
                  QValle * (1 - k_sism_V)

                Delta_Sig_qV_ko_SisDw_D1(i) = -k_sism_H * _
                   QValle * (1 + k_sism_V)

                Delta_Sig_qV_ko_SisUp_D2(i) = -k_sism_H * _
                 QValle * (1 - k_sism_V)

                Delta_Sig_qV_ko_SisDw_D2(i) = -k_sism_H * _
                   QValle * (1 + k_sism_V)
            Next
        End If
    End Sub

End Module
