' Computes earth-pressure coefficients and vertical soil stresses for the soil behind and in front
' of the wall, filling module-level arrays that are indexed by segment or by layer. The ka and kp
' routines walk the segments, choose the layer properties, build a seismic angle Theta and pass
' everything to Ka_Gen or Kp_Gen, which evaluate the closed-form coefficient. Each coefficient set
' exists in a D1 and a D2 version from the two parameter sets, and the seismic cases are computed
' for an upward and a downward vertical acceleration, each with the base coefficients and with
' coefficients scaled by Incr_Coeff_Betam (the RIB arrays). The ko routine works per layer, and
' the two stress routines add layer weights segment by segment, starting from index N_Segmenti or
' Nro_SegmA.
Partial Module Module3
    ''' <summary>
    ''' Fills the active coefficients for each segment 1..N_Segmenti: static, seismic-up and
    ''' seismic-down, each for D1 and D2, with the seismic ones in base and RIB variants; index 0 of
    ''' every array is allocated by ReDim but never written.
    ''' </summary>
    Sub Calcola_Coefficienti_Spinta_ka()
        'Memorizza Coefficienti di Spinta ka su %Hp (N_Segmeti+1)
        'Spinta sul Muro in condizioni statiche ed attacco secondo Coulomb

        ReDim ka_D1(N_Segmenti)
        ' ReDim without Preserve discards the previous contents, so every array is rebuilt in full
        ' on each call.
        ReDim ka_D2(N_Segmenti)

        ' Theta arrays keep the seismic angle actually used for each segment, after any
        ' submerged-weight correction, alongside the coefficient it produced.
        ReDim Theta_SisUp_D1(N_Segmenti)
        ReDim ka_SisUp_D1(N_Segmenti)
        ReDim Theta_SisUp_D2(N_Segmenti)
        ReDim ka_SisUp_D2(N_Segmenti)
        ReDim Theta_SisDw_D1(N_Segmenti)
        ReDim ka_SisDw_D1(N_Segmenti)
        ReDim Theta_SisDw_D2(N_Segmenti)
        ReDim ka_SisDw_D2(N_Segmenti)

        ReDim RIB_Theta_SisUp_D1(N_Segmenti)
        ReDim RIB_ka_SisUp_D1(N_Segmenti)
        ReDim RIB_Theta_SisUp_D2(N_Segmenti)
        ReDim RIB_ka_SisUp_D2(N_Segmenti)
        ReDim RIB_Theta_SisDw_D1(N_Segmenti)
        ReDim RIB_ka_SisDw_D1(N_Segmenti)
        ReDim RIB_Theta_SisDw_D2(N_Segmenti)
        ReDim RIB_ka_SisDw_D2(N_Segmenti)

        Dim Beta As Single
        Dim delta As Single
        Dim Theta As Single
        Dim deltaP As Single
        Dim Alfa As Single
        Dim i As Integer
        Dim CSL As Integer

        ' Static pass: Theta is 0, and the wall friction deltaP is f_attr_V times the layer
        ' friction angle; for example phi = 30 and f_attr_V = 0.5 give deltaP = 15 degrees.
        For i = 1 To N_Segmenti
            Beta = Csi_Segm(i)
            CSL = N_terreno_Segm(i)
            Alfa = Alpha_Strato(CSL)

            'Condizioni Statiche
            Theta = 0
            '-Verifica con angolo di attrito Terreno
            delta = Phi_Strato_D1(CSL)
            ' Ka_Gen takes degrees in the order (wall angle Beta, soil friction, seismic angle,
            ' wall friction, backfill slope Alfa) and converts them to radians itself.
            deltaP = (f_attr_V * delta)
            ka_D1(i) = Ka_Gen(Beta, delta, Theta, deltaP, Alfa)

            Theta = 0
            '-Verifica con angolo di attrito Terreno
            delta = Phi_Strato_D2(CSL)
            deltaP = (f_attr_V * delta)
            ka_D2(i) = Ka_Gen(Beta, delta, Theta, deltaP, Alfa)
        Next

        ' Scaled seismic coefficients: with Incr_Coeff_Betam = 20, k_sism_H = 0.1 becomes 0.12;
        ' the same globals are recomputed identically in the kp routine.
        RIB_k_sism_H = k_sism_H * (1 + Incr_Coeff_Betam / 100)
        RIB_k_sism_V = k_sism_V * (1 + Incr_Coeff_Betam / 100)
        ' Upward vertical acceleration reduces gravity, so the angle is atan(kh / (1 - kv)); kh =
        ' 0.1 and kv = 0.05 give atan(0.1053) = 6.01 degrees.
        For i = 1 To N_Segmenti
            Beta = Csi_Segm(i)
            CSL = N_terreno_Segm(i)
            Alfa = Alpha_Strato(CSL)

            '-Sisma Verso l'Alto
            '--coeff.k
            Theta = Math.Atan(k_sism_H / (1 - k_sism_V)) * (180 / Math.PI)
            ' A segment counts as submerged only when both of its ends y1 and y2 are at or below
            ' Hw; the angle is then scaled by gamma / (gamma - Gw), so gamma = 19 and Gw = 10 turn
            ' 6.01 degrees into about 12.69.
            If y2_Segm(i) <= Hw And y1_Segm(i) <= Hw Then
                Theta = Theta * Gamma_Strato_D1(CSL) / (Gamma_Strato_D1(CSL) - Gw)
            End If
            Theta_SisUp_D1(i) = Theta
            '-Verifica con angolo di attrito Terreno
            delta = Phi_Strato_D1(CSL)
            deltaP = (f_attr_V * delta)
            ka_SisUp_D1(i) = Ka_Gen(Beta, delta, Theta, deltaP, Alfa)

            ' Same steps with the RIB-scaled coefficients, stored in the RIB arrays so the base
            ' and scaled results can be read side by side.
            Theta = Math.Atan(RIB_k_sism_H / (1 - RIB_k_sism_V)) * (180 / Math.PI)
            If y2_Segm(i) <= Hw And y1_Segm(i) <= Hw Then
                Theta = Theta * Gamma_Strato_D1(CSL) / (Gamma_Strato_D1(CSL) - Gw)
            End If
            RIB_Theta_SisUp_D1(i) = Theta
            '-Verifica con angolo di attrito Terreno
            delta = Phi_Strato_D1(CSL)
            deltaP = (f_attr_V * delta)
            RIB_ka_SisUp_D1(i) = Ka_Gen(Beta, delta, Theta, deltaP, Alfa)

            '-DS2
            Theta = Math.Atan(k_sism_H / (1 - k_sism_V)) * (180 / Math.PI)
            ' The D2 variant repeats the calculation with the D2 unit weight and D2 friction angle
            ' of the same layer CSL.
            If y2_Segm(i) <= Hw And y1_Segm(i) <= Hw Then
                Theta = Theta * Gamma_Strato_D2(CSL) / (Gamma_Strato_D2(CSL) - Gw)
            End If
            Theta_SisUp_D2(i) = Theta
            '-Verifica con angolo di attrito Terreno
            delta = Phi_Strato_D2(CSL)
            deltaP = (f_attr_V * delta)
            ka_SisUp_D2(i) = Ka_Gen(Beta, delta, Theta, deltaP, Alfa)

            Theta = Math.Atan(RIB_k_sism_H / (1 - RIB_k_sism_V)) * (180 / Math.PI)
            If y2_Segm(i) <= Hw And y1_Segm(i) <= Hw Then
                Theta = Theta * Gamma_Strato_D2(CSL) / (Gamma_Strato_D2(CSL) - Gw)
            End If
            RIB_Theta_SisUp_D2(i) = Theta
            '-Verifica con angolo di attrito Terreno
            delta = Phi_Strato_D2(CSL)
            deltaP = (f_attr_V * delta)
            RIB_ka_SisUp_D2(i) = Ka_Gen(Beta, delta, Theta, deltaP, Alfa)

        Next

        ' Downward vertical acceleration adds to gravity, so the denominator becomes 1 + kv; kh =
        ' 0.1 and kv = 0.05 give atan(0.0952) = 5.44 degrees, smaller than the upward case.
        For i = 1 To N_Segmenti
            Beta = Csi_Segm(i)
            CSL = N_terreno_Segm(i)
            Alfa = Alpha_Strato(CSL)

            '-Sisma Verso il BAsso
            '--coeff.k
            Theta = Math.Atan(k_sism_H / (1 + k_sism_V)) * (180 / Math.PI)
            ' Same submerged test as the upward pass, requiring both segment ends at or below Hw.
            If y2_Segm(i) <= Hw And y1_Segm(i) <= Hw Then
                Theta = Theta * Gamma_Strato_D1(CSL) / (Gamma_Strato_D1(CSL) - Gw)
            End If
            Theta_SisDw_D1(i) = Theta
            '-Verifica con angolo di attrito Terreno
            delta = Phi_Strato_D1(CSL)
            deltaP = (f_attr_V * delta)
            ka_SisDw_D1(i) = Ka_Gen(Beta, delta, Theta, deltaP, Alfa)

            Theta = Math.Atan(RIB_k_sism_H / (1 + RIB_k_sism_V)) * (180 / Math.PI)
            If y2_Segm(i) <= Hw And y1_Segm(i) <= Hw Then
                Theta = Theta * Gamma_Strato_D1(CSL) / (Gamma_Strato_D1(CSL) - Gw)
            End If
            RIB_Theta_SisDw_D1(i) = Theta
            '-Verifica con angolo di attrito Terreno
            delta = Phi_Strato_D1(CSL)
            deltaP = (f_attr_V * delta)
            RIB_ka_SisDw_D1(i) = Ka_Gen(Beta, delta, Theta, deltaP, Alfa)

            '-DS2
            Theta = Math.Atan(k_sism_H / (1 + k_sism_V)) * (180 / Math.PI)
            If y2_Segm(i) <= Hw And y1_Segm(i) <= Hw Then
                Theta = Theta * Gamma_Strato_D2(CSL) / (Gamma_Strato_D2(CSL) - Gw)
            End If
            Theta_SisDw_D2(i) = Theta
            '-Verifica con angolo di attrito Terreno
            delta = Phi_Strato_D2(CSL)
            deltaP = (f_attr_V * delta)
            ka_SisDw_D2(i) = Ka_Gen(Beta, delta, Theta, deltaP, Alfa)

            Theta = Math.Atan(RIB_k_sism_H / (1 + RIB_k_sism_V)) * (180 / Math.PI)
            If y2_Segm(i) <= Hw And y1_Segm(i) <= Hw Then
                Theta = Theta * Gamma_Strato_D2(CSL) / (Gamma_Strato_D2(CSL) - Gw)
            End If
            RIB_Theta_SisDw_D2(i) = Theta
            '-Verifica con angolo di attrito Terreno
            delta = Phi_Strato_D2(CSL)
            deltaP = (f_attr_V * delta)
            RIB_ka_SisDw_D2(i) = Ka_Gen(Beta, delta, Theta, deltaP, Alfa)

        Next


    End Sub

    ''' <summary>
    ''' Closed-form Coulomb-type active coefficient with the seismic angle T1 subtracted from the
    ''' friction and wall terms; for Beta = 90, phi = 30, no wall friction, no slope and T1 = 0 it
    ''' gives 0.75 / 2.25 = 0.333.
    ''' </summary>
    Function Ka_Gen(ByVal C1 As Single, ByVal P1 As Single, ByVal T1 As Single, ByVal D1 As Single, ByVal B1 As Single) As Single

        ' Every argument arrives in degrees and is turned into radians here, because Math.Sin
        ' works in radians.
        C1 = C1 * Math.PI / 180
        P1 = P1 * Math.PI / 180
        T1 = T1 * Math.PI / 180
        D1 = D1 * Math.PI / 180
        B1 = B1 * Math.PI / 180

        Dim Temp_1 As Single
        Dim Temp_2 As Single
        Dim Temp_3 As Single
        Dim Temp_4 As Single

        ' Temp_1 is the numerator sine, Temp_2 the wall-geometry denominator, and Temp_3 / Temp_4
        ' the ratio whose square root enters the bracket (1 + sqrt)^2.
        Temp_1 = Math.Sin(C1 + P1 - T1)
        Temp_2 = Math.Cos(T1) * (Math.Sin(C1) ^ 2) * Math.Sin(C1 - T1 - D1)
        Temp_3 = Math.Sin(P1 + D1) * Math.Sin(P1 - B1 - T1)
        Temp_4 = Math.Sin(C1 - T1 - D1) * Math.Sin(C1 + B1)

        ' The bracket term is used only when the slope B1 does not exceed P1 - T1, which keeps
        ' sin(P1 - B1 - T1) in Temp_3 from going negative under the square root.
        If B1 <= (P1 - T1) Then
            Temp_1 = Temp_1 ^ 2
            Temp_2 = Temp_2 * (1 + Math.Sqrt(Temp_3 / Temp_4)) ^ 2
            Ka_Gen = Temp_1 / Temp_2
        Else
            ' In this branch the square-root factor is left out entirely, and the result is sin^2
            ' divided by the bare Temp_2.
            Temp_1 = Temp_1 ^ 2
            Ka_Gen = Temp_1 / Temp_2
        End If


    End Function

    ''' <summary>
    ''' Passive coefficients for the soil in front of the wall, per front segment 1..Nro_SegmA; it
    ''' returns at once with no front layers and leaves the kp arrays as they were.
    ''' </summary>
    Sub Calcola_Coefficienti_Spinta_kp()
        'Memorizza Coefficienti di Spinta kp su %Hp (N_Segmeti+1)
        'Spinta sul Muro in condizioni statiche ed attacco secondo Coulomb

        If Numstrati_Ant = 0 Then Exit Sub

        'Diagramma Spinta Passiva
        Calcola_Profilo_di_Spinta_Passiva()

        ' The arrays are sized from Nro_SegmA only after Calcola_Profilo_di_Spinta_Passiva has
        ' run.
        ReDim kpA_D1(Nro_SegmA)
        ReDim kpA_D2(Nro_SegmA)

        ReDim Theta_SisUpA_D1(Nro_SegmA)
        ReDim kp_SisUpA_D1(Nro_SegmA)
        ReDim Theta_SisUpA_D2(Nro_SegmA)
        ReDim kp_SisUpA_D2(Nro_SegmA)
        ReDim Theta_SisDwA_D1(Nro_SegmA)
        ReDim kp_SisDwA_D1(Nro_SegmA)
        ReDim Theta_SisDwA_D2(Nro_SegmA)
        ReDim kp_SisDwA_D2(Nro_SegmA)

        ReDim RIB_Theta_SisUpA_D1(Nro_SegmA)
        ReDim RIB_kp_SisUpA_D1(Nro_SegmA)
        ReDim RIB_Theta_SisUpA_D2(Nro_SegmA)
        ReDim RIB_kp_SisUpA_D2(Nro_SegmA)
        ReDim RIB_Theta_SisDwA_D1(Nro_SegmA)
        ReDim RIB_kp_SisDwA_D1(Nro_SegmA)
        ReDim RIB_Theta_SisDwA_D2(Nro_SegmA)
        ReDim RIB_kp_SisDwA_D2(Nro_SegmA)

        Dim Beta As Single
        Dim delta As Single
        Dim Theta As Single
        Dim deltaP As Single
        Dim Alfa As Single
        Dim i As Integer
        Dim CSL As Integer

        ' The front face is always taken as vertical (Beta = 90), and wall friction is set to 0
        ' for every case, as the inline comments state.
        For i = 1 To Nro_SegmA
            ' For the static case with Beta = 90, phi = 30, slope 0 and T = 0, Kp_Gen gives
            ' cos^2(30) / (1 - sin 30)^2 = 0.75 / 0.25 = 3.
            Beta = 90

            CSL = N_terreno_SegmA(i)
            Alfa = Alpha_Strato_Ant(CSL)

            'Condizioni Statiche
            Theta = 0
            '-Verifica con angolo di attrito Terreno
            deltaP = Phi_StratoA_D1(CSL)
            ' Kp_Gen receives the soil friction angle in its second slot and this zero in its
            ' fourth slot, unlike the ka call, which passes the scaled wall friction there.
            delta = 0                                           'Attrito Terreno-Muro sempre nullo
            kpA_D1(i) = Kp_Gen(Beta, deltaP, Theta, delta, Alfa)

            Theta = 0
            '-Verifica con angolo di attrito Terreno
            deltaP = Phi_StratoA_D2(CSL)
            delta = 0                                           'Attrito Terreno-Muro sempre nullo
            kpA_D2(i) = Kp_Gen(Beta, deltaP, Theta, delta, Alfa)
        Next

        RIB_k_sism_H = k_sism_H * (1 + Incr_Coeff_Betam / 100)
        RIB_k_sism_V = k_sism_V * (1 + Incr_Coeff_Betam / 100)
        For i = 1 To Nro_SegmA
            Beta = 90
            CSL = N_terreno_SegmA(i)
            Alfa = Alpha_Strato_Ant(CSL)

            '-Sisma Verso l'Alto
            '--coeff.k
            Theta = Math.Atan(k_sism_H / (1 - k_sism_V)) * (180 / Math.PI)
            ' On the front side the submerged test checks only y2 against HwA, while
            ' Calcola_Tensioni_VERTICALI_VALLE checks both ends.
            If y2_SegmA(i) <= HwA Then
                Theta = Theta * Gamma_StratoA_D1(CSL) / (Gamma_StratoA_D1(CSL) - Gw)
            End If
            Theta_SisUpA_D1(i) = Theta
            '-Verifica con angolo di attrito Terreno
            deltaP = Phi_StratoA_D1(CSL)
            delta = 0
            kp_SisUpA_D1(i) = Kp_Gen(Beta, deltaP, Theta, delta, Alfa)

            Theta = Math.Atan(RIB_k_sism_H / (1 - RIB_k_sism_V)) * (180 / Math.PI)
            If y2_SegmA(i) <= HwA Then
                Theta = Theta * Gamma_StratoA_D1(CSL) / (Gamma_StratoA_D1(CSL) - Gw)
            End If
            RIB_Theta_SisUpA_D1(i) = Theta
            '-Verifica con angolo di attrito Terreno
            deltaP = Phi_StratoA_D1(CSL)
            delta = 0
            RIB_kp_SisUpA_D1(i) = Kp_Gen(Beta, deltaP, Theta, delta, Alfa)

            '-DS2
            '--coeff.k
            Theta = Math.Atan(k_sism_H / (1 - k_sism_V)) * (180 / Math.PI)
            If y2_SegmA(i) <= HwA Then
                Theta = Theta * Gamma_StratoA_D2(CSL) / (Gamma_StratoA_D2(CSL) - Gw)
            End If
            Theta_SisUpA_D2(i) = Theta
            '-Verifica con angolo di attrito Terreno
            deltaP = Phi_StratoA_D2(CSL)
            delta = 0
            kp_SisUpA_D2(i) = Kp_Gen(Beta, deltaP, Theta, delta, Alfa)

            Theta = Math.Atan(RIB_k_sism_H / (1 - RIB_k_sism_V)) * (180 / Math.PI)
            If y2_SegmA(i) <= HwA Then
                Theta = Theta * Gamma_StratoA_D2(CSL) / (Gamma_StratoA_D2(CSL) - Gw)
            End If
            RIB_Theta_SisUpA_D2(i) = Theta
            '-Verifica con angolo di attrito Terreno
            deltaP = Phi_StratoA_D2(CSL)
            delta = 0
            RIB_kp_SisUpA_D2(i) = Kp_Gen(Beta, deltaP, Theta, delta, Alfa)

        Next

        ' Downward-acceleration pass for the front soil, with 1 + kv in the denominator and the
        ' same HwA test and D1/D2 and base/RIB split.
        For i = 1 To Nro_SegmA
            Beta = 90

            CSL = N_terreno_SegmA(i)
            Alfa = Alpha_Strato_Ant(CSL)

            '-Sisma Verso il Basso
            '--coeff.k
            Theta = Math.Atan(k_sism_H / (1 + k_sism_V)) * (180 / Math.PI)
            If y2_SegmA(i) <= HwA Then
                Theta = Theta * Gamma_StratoA_D1(CSL) / (Gamma_StratoA_D1(CSL) - Gw)
            End If
            Theta_SisDwA_D1(i) = Theta
            '-Verifica con angolo di attrito Terreno
            deltaP = Phi_StratoA_D1(CSL)
            delta = 0
            kp_SisDwA_D1(i) = Kp_Gen(Beta, deltaP, Theta, delta, Alfa)

            Theta = Math.Atan(RIB_k_sism_H / (1 + RIB_k_sism_V)) * (180 / Math.PI)
            If y2_SegmA(i) <= HwA Then
                Theta = Theta * Gamma_StratoA_D1(CSL) / (Gamma_StratoA_D1(CSL) - Gw)
            End If
            RIB_Theta_SisDwA_D1(i) = Theta
            '-Verifica con angolo di attrito Terreno
            deltaP = Phi_StratoA_D1(CSL)
            delta = 0
            RIB_kp_SisDwA_D1(i) = Kp_Gen(Beta, deltaP, Theta, delta, Alfa)

            '-DS2
            '--coeff.k
            Theta = Math.Atan(k_sism_H / (1 + k_sism_V)) * (180 / Math.PI)
            If y2_SegmA(i) <= HwA Then
                Theta = Theta * Gamma_StratoA_D2(CSL) / (Gamma_StratoA_D2(CSL) - Gw)
            End If
            Theta_SisDwA_D2(i) = Theta
            '-Verifica con angolo di attrito Terreno
            deltaP = Phi_StratoA_D2(CSL)
            delta = 0
            kp_SisDwA_D2(i) = Kp_Gen(Beta, deltaP, Theta, delta, Alfa)
            Theta = Math.Atan(RIB_k_sism_H / (1 + RIB_k_sism_V)) * (180 / Math.PI)
            If y2_SegmA(i) <= HwA Then
                Theta = Theta * Gamma_StratoA_D2(CSL) / (Gamma_StratoA_D2(CSL) - Gw)
            End If
            RIB_Theta_SisDwA_D2(i) = Theta
            '-Verifica con angolo di attrito Terreno
            deltaP = Phi_StratoA_D2(CSL)
            delta = 0
            RIB_kp_SisDwA_D2(i) = Kp_Gen(Beta, deltaP, Theta, delta, Alfa)

        Next

    End Sub

    ''' <summary>
    ''' Passive counterpart of Ka_Gen with the same argument order in degrees; the bracket is (1 -
    ''' sqrt)^2, and T1 enters with the opposite sign in several sine terms.
    ''' </summary>
    Function Kp_Gen(ByVal C1 As Single, ByVal P1 As Single, ByVal T1 As Single, ByVal D1 As Single, ByVal B1 As Single) As Single

        C1 = C1 * Math.PI / 180
        P1 = P1 * Math.PI / 180
        T1 = T1 * Math.PI / 180
        D1 = D1 * Math.PI / 180
        B1 = B1 * Math.PI / 180

        Dim Temp_1 As Single
        Dim Temp_2 As Single
        Dim Temp_3 As Single
        Dim Temp_4 As Single

        ' With C1 = 90, as every caller here passes, sin(C1)^2 is 1 and sin(C1 + T1) reduces to
        ' cos(T1).
        Temp_1 = Math.Sin(C1 + P1 - T1)
        Temp_2 = Math.Cos(T1) * (Math.Sin(C1) ^ 2) * Math.Sin(C1 + T1)
        Temp_3 = Math.Sin(P1 + D1) * Math.Sin(P1 + B1 - T1)
        Temp_4 = Math.Sin(C1 + B1) * Math.Sin(C1 + T1)

        Temp_1 = Temp_1 ^ 2

        ' A negative ratio would make the square root undefined, so the coefficient is set to the
        ' small value 0.000001 in place of a NaN.
        If Temp_3 / Temp_4 < 0 Then
            Kp_Gen = 0.000001
        Else
            ' When the ratio approaches 1, the bracket approaches 0 and the coefficient grows
            ' without bound; nothing here limits it.
            Temp_2 = Temp_2 * (1 - Math.Sqrt(Temp_3 / Temp_4)) ^ 2
            Kp_Gen = Temp_1 / Temp_2
        End If

    End Function

    ''' <summary>
    ''' At-rest coefficients are computed per layer, not per segment, as ko = 1 - sin(phi); phi = 30
    ''' gives 0.5.
    ''' </summary>
    Sub Calcola_Coefficienti_Spinta_ko()
        'Carichi AgenTI a Tergo del Muro: Calcolo i coefficienti di Spinta ko
        'Condizioni statiche ed attacco secondo Coulomb

        ReDim ko_D1(Numstrati)
        ReDim ko_D2(Numstrati)

        Dim i As Integer

        ' Back-soil layers are always processed, even when there are no front layers.
        For i = 1 To Numstrati
            ko_D1(i) = 1 - Math.Sin(Phi_Strato_D1(i) * Math.PI / 180)
            ko_D2(i) = 1 - Math.Sin(Phi_Strato_D2(i) * Math.PI / 180)
        Next

        ' koA arrays are rebuilt only when there are front layers and both front-soil flags are
        ' set; otherwise they keep whatever they held before.
        If Numstrati_Ant = 0 Then Exit Sub

        If Considera_Terreno_Anteriore = True And Considera_Resistenza_Passiva = True Then

            ReDim koA_D1(Numstrati_Ant)
            ReDim koA_D2(Numstrati_Ant)

            For i = 1 To Numstrati_Ant
                koA_D1(i) = 1 - Math.Sin(Phi_StratoA_D1(i) * Math.PI / 180)
                koA_D2(i) = 1 - Math.Sin(Phi_StratoA_D2(i) * Math.PI / 180)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Vertical effective stress at both ends of every back segment, built by adding the weight of
    ''' each segment to the value carried from the segment above it in index order.
    ''' </summary>
    Sub Calcola_Tensioni_VERTICALI()
        'Calcola le Tensioni Verticali AgenTI in direzione verticale 
        'in corrispondenza del Piano di Posa della Fondazione (xF,yF)
        ReDim SigmaT_v1_D1(N_Segmenti)
        ReDim SigmaT_v2_D1(N_Segmenti)
        ReDim SigmaT_v1_D2(N_Segmenti)
        ReDim SigmaT_v2_D2(N_Segmenti)
        Dim ua As Single
        Dim a As Single
        Dim ub As Single
        Dim b As Single
        Dim Sl As Integer
        Dim NS As Integer

        ' The loop runs downward from N_Segmenti, because each segment takes its starting value
        ' from segment NS + 1, which must already be filled.
        For NS = N_Segmenti To 1 Step -1
            Sl = N_terreno_Segm(NS)
            a = y1_Segm(NS)
            b = y2_Segm(NS)
            '-DS1
            If NS = N_Segmenti Then
                ' Segment N_Segmenti starts from zero stress; every other segment starts from the
                ' v1 value of segment NS + 1, so the stress is continuous across segments.
                SigmaT_v2_D1(NS) = 0
                SigmaT_v2_D2(NS) = 0
            Else
                SigmaT_v2_D1(NS) = SigmaT_v1_D1(NS + 1)
                SigmaT_v2_D2(NS) = SigmaT_v1_D2(NS + 1)
            End If
            ' Submerged segments use the buoyant weight gamma - Gw; for example 18 * 2 m gives 36,
            ' and a following submerged 1 m of gamma 19 with Gw = 10 adds 9, giving 45.
            If b <= Hw And a <= Hw Then
                SigmaT_v1_D1(NS) = SigmaT_v2_D1(NS) + (Gamma_Strato_D1(Sl) - Gw) * (b - a)
                '-DS2
                SigmaT_v1_D2(NS) = SigmaT_v2_D2(NS) + (Gamma_Strato_D2(Sl) - Gw) * (b - a)
            Else
                SigmaT_v1_D1(NS) = SigmaT_v2_D1(NS) + Gamma_Strato_D1(Sl) * (b - a)
                '-DS2
                SigmaT_v1_D2(NS) = SigmaT_v2_D2(NS) + Gamma_Strato_D2(Sl) * (b - a)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same accumulation for the front-soil segments using HwA, skipped entirely when there are no
    ''' front layers.
    ''' </summary>
    Sub Calcola_Tensioni_VERTICALI_VALLE()
        'Calcola le Tensioni Verticali AgenTI in direzione verticale 
        'in corrispondenza del Piano di Posa della Fondazione (xF,yF)

        If Numstrati_Ant = 0 Then Exit Sub

        ReDim SigmaTA_v1_D1(Nro_SegmA)
        ReDim SigmaTA_v2_D1(Nro_SegmA)
        ReDim SigmaTA_v1_D2(Nro_SegmA)
        ReDim SigmaTA_v2_D2(Nro_SegmA)
        Dim ua As Single
        Dim a As Single
        Dim ub As Single
        Dim b As Single
        Dim Sl As Integer
        Dim NS As Integer

        ' Runs from Nro_SegmA down to 1 so that SigmaTA_v1 of segment NS + 1 exists before segment
        ' NS reads it.
        For NS = Nro_SegmA To 1 Step -1
            Sl = N_terreno_SegmA(NS)
            a = y1_SegmA(NS)
            b = y2_SegmA(NS)
            '-DS1
            If NS = Nro_SegmA Then
                SigmaTA_v2_D1(NS) = 0
                SigmaTA_v2_D2(NS) = 0
            Else
                SigmaTA_v2_D1(NS) = SigmaTA_v1_D1(NS + 1)
                SigmaTA_v2_D2(NS) = SigmaTA_v1_D2(NS + 1)
            End If
            ' Here both ends must lie at or below HwA for the buoyant weight to apply.
            If b <= HwA And a <= HwA Then
                SigmaTA_v1_D1(NS) = SigmaTA_v2_D1(NS) + (Gamma_StratoA_D1(Sl) - Gw) * (b - a)
                SigmaTA_v1_D2(NS) = SigmaTA_v2_D2(NS) + (Gamma_StratoA_D2(Sl) - Gw) * (b - a)
            Else
                SigmaTA_v1_D1(NS) = SigmaTA_v2_D1(NS) + Gamma_StratoA_D1(Sl) * (b - a)
                SigmaTA_v1_D2(NS) = SigmaTA_v2_D2(NS) + Gamma_StratoA_D2(Sl) * (b - a)
            End If
        Next

    End Sub

End Module
