' Turns the two end stresses of each wall segment into one resultant thrust, its point of
' application on the segment and its X and Y components along a given angle. Calcola_Spinte_ka_RIB
' sizes the RIB_ result arrays, builds the end stresses for combinations 8 and 9 of every segment,
' and passes each pair to Calcola_spinte_sismiche_RIB. Calcola_spinte_sismiche does the same
' reduction on the arrays without the RIB_ prefix, which are filled elsewhere. Both reducers keep
' only the compressive part of the linear diagram and overwrite negative end stresses with zero.
' Both also write the shared y_Sigma_0 array, so for the same NC and k the later call's value is
' the one that stays.
Partial Module Module3


    ''' <summary>
    ''' Reads the end stresses stored at (NC, k), with ris1 acting at (x1, y1) and ris2 at (x2, y2),
    ''' and replaces them with the resultant of their linear diagram. Alpha1 arrives in degrees and
    ''' sets the direction of the thrust: FX takes its cosine and FY its sine.
    ''' </summary>
    Public Sub Calcola_spinte_sismiche(ByVal NC As Integer, ByVal k As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal Alpha1 As Single)
        Alpha1 = Alpha1 * Math.PI / 180

        'Diagramma sollecitazioni


        If Sigma_Sism_ris1(NC, k) <= 0 And Sigma_Sism_ris2(NC, k) <= 0 Then 'Modificato il 24/05/2002 vedere Cap.3 es. 16
            ' With no compression anywhere on the diagram there is no thrust, and the point is set at the
            ' segment midpoint so it still holds coordinates.
            Sigma_Sism_ris1(NC, k) = 0
            Sigma_Sism_ris2(NC, k) = 0
            S_Sism_FT(NC, k) = 0
            S_Sism_Py(NC, k) = (y1 + y2) / 2
            S_Sism_Px(NC, k) = (x1 + x2) / 2

            S_Sism_FX(NC, k) = 0
            S_Sism_FY(NC, k) = 0

        ElseIf Sigma_Sism_ris1(NC, k) > 0 And Sigma_Sism_ris2(NC, k) < 0 Then '12/03/2006
            ' This is the fraction of the segment where the linear stress crosses zero, t = s1 /
            ' (s1 - s2). For s1 = 10 and s2 = -5 it is 10/15 = 0.667, and with y1 = 0 and y2 = 3
            ' the next line gives y_Sigma_0 = 2.
            y_Sigma_0(NC, k) = Sigma_Sism_ris1(NC, k) / (Sigma_Sism_ris1(NC, k) - Sigma_Sism_ris2(NC, k))
            y_Sigma_0(NC, k) = y_Sigma_0(NC, k) * (y2 - y1) + y1

            ' The tensile end is dropped, so after this call the stored diagram is the triangle
            ' from y1 to y_Sigma_0.
            Sigma_Sism_ris2(NC, k) = 0

            ' This is the area of that triangle; with the numbers above it is 0.5 * 10 * 2 = 10.
            S_Sism_FT(NC, k) = 0.5 * Sigma_Sism_ris1(NC, k) * (y_Sigma_0(NC, k) - y1)
            ' The centroid of a triangle lies a third of its length from its peak, here 0 + 2/3 =
            ' 0.667.
            S_Sism_Py(NC, k) = y1 + (y_Sigma_0(NC, k) - y1) / 3
            ' Px comes from linear interpolation along the segment at the height of Py, so the
            ' point stays on the segment line.
            S_Sism_Px(NC, k) = x1 + ((S_Sism_Py(NC, k) - y1) / (y2 - y1)) * (x2 - x1)

            S_Sism_FX(NC, k) = S_Sism_FT(NC, k) * Math.Cos(Alpha1)
            S_Sism_FY(NC, k) = S_Sism_FT(NC, k) * Math.Sin(Alpha1)

        ElseIf Sigma_Sism_ris1(NC, k) < 0 And Sigma_Sism_ris2(NC, k) > 0 Then
            ' This mirrors the case above: the compressed end is y2, so the triangle runs from
            ' y_Sigma_0 to y2 and its centroid sits a third of that length below y2.
            y_Sigma_0(NC, k) = Sigma_Sism_ris1(NC, k) / (Sigma_Sism_ris1(NC, k) - Sigma_Sism_ris2(NC, k))
            y_Sigma_0(NC, k) = y_Sigma_0(NC, k) * (y2 - y1) + y1

            Sigma_Sism_ris1(NC, k) = 0

            S_Sism_FT(NC, k) = 0.5 * Sigma_Sism_ris2(NC, k) * (y2 - y_Sigma_0(NC, k))
            S_Sism_Py(NC, k) = y2 - (y2 - y_Sigma_0(NC, k)) / 3
            S_Sism_Px(NC, k) = x1 + ((S_Sism_Py(NC, k) - y1) / (y2 - y1)) * (x2 - x1)

            S_Sism_FX(NC, k) = S_Sism_FT(NC, k) * Math.Cos(Alpha1)
            S_Sism_FY(NC, k) = S_Sism_FT(NC, k) * Math.Sin(Alpha1)

        Else

            ' Here neither stress is negative and at least one is positive, so the trapezoid area
            ' FT is positive whenever y2 differs from y1 and can serve as the divisor below.
            S_Sism_FT(NC, k) = 0.5 * (Sigma_Sism_ris1(NC, k) + Sigma_Sism_ris2(NC, k)) * (y2 - y1)
            ' These two steps build the moment about y1, s1*h^2/6 + s2*h^2/3, written as s2*h^2/2
            ' + (s1 - s2)*h^2/6. For s1 = 2, s2 = 4 and h = 3 it is 18 - 3 = 15, FT = 9, and so Py
            ' = y1 + 1.667.
            S_Sism_Py(NC, k) = 0.5 * Sigma_Sism_ris2(NC, k) * (y2 - y1) ^ 2
            S_Sism_Py(NC, k) = S_Sism_Py(NC, k) + 1 / 6 * (Sigma_Sism_ris1(NC, k) - Sigma_Sism_ris2(NC, k)) * (y2 - y1) ^ 2
            S_Sism_Py(NC, k) = S_Sism_Py(NC, k) / S_Sism_FT(NC, k)
            S_Sism_Py(NC, k) = y1 + S_Sism_Py(NC, k)
            S_Sism_Px(NC, k) = x1 + ((S_Sism_Py(NC, k) - y1) / (y2 - y1)) * (x2 - x1)

            S_Sism_FX(NC, k) = S_Sism_FT(NC, k) * Math.Cos(Alpha1)
            S_Sism_FY(NC, k) = S_Sism_FT(NC, k) * Math.Sin(Alpha1)

        End If

    End Sub
    ''' <summary>
    ''' For every segment from 1 to N_Segmenti, this computes the thrusts of combinations 8 and 9
    ''' only. It uses the SisUp stresses for combination 8 and the SisDw stresses for combination 9.
    ''' </summary>
    Public Sub Calcola_Spinte_ka_RIB()

        Dim k As Integer
        Dim W As Single
        Dim Alpha1 As Single
        Dim x1 As Single
        Dim y1 As Single
        Dim x2 As Single
        Dim y2 As Single
        Dim Nst As Integer, f_phi As Single
        Dim DELTA As Single


        'DEFINIZIONE DEGLI STATI LIMITE PER IL DIMENSIONAMENTO DELL ARMATURA DEL MURO


        'STATO LIMITE SIMICO _A_ PER FONDAZIONE E PALO DI SOTTOFONDAZIONE

        'SIMICO Accelerazioni limite tipo _A_


        'SISmico _A_ Spinte di progetto

        ReDim RIB_Sigma_Sism_ris1(N_Comb, N_Segmenti)
        ' Together with the line above, these ReDims without Preserve discard the results of any
        ' earlier run, so every row other than 8 and 9 reads as zero.
        ReDim RIB_Sigma_Sism_ris2(N_Comb, N_Segmenti)
        ReDim RIB_S_Sism_FT(N_Comb, N_Segmenti)
        ReDim RIB_S_Sism_FX(N_Comb, N_Segmenti)
        ReDim RIB_S_Sism_FY(N_Comb, N_Segmenti)
        ReDim RIB_S_Sism_Px(N_Comb, N_Segmenti)
        ReDim RIB_S_Sism_Py(N_Comb, N_Segmenti)


        For k = 1 To N_Segmenti
            x1 = x1_Segm(k)
            y1 = y1_Segm(k)
            x2 = x2_Segm(k)
            y2 = y2_Segm(k)
            Alpha1 = Csi_Segm(k)
            Nst = N_terreno_Segm(k)


            Dim NC As Integer


            NC = 8


            ' f_phi scales the angle of the segment's soil layer Nst by f_attr_V. DELTA then adds
            ' it to 90 minus Csi_Segm; for example, Csi 80 and f_phi 20 give 30 degrees, which is
            ' passed to the reducer as its thrust angle.
            f_phi = f_attr_V * Phi_Strato_D1(Nst)

            DELTA = 90 - Alpha1 + f_phi


            ' W weighs the surcharge stress. It starts at CSI2(3) and becomes Csi2_Sovra whenever
            ' Tipo_Sovra matches one of Tipo_Forza(1) to (4), except a negative uniform surcharge
            ' (Tipo_Forza(3) with Sovra < 0), which sets it to 0. If no type matches, CSI2(3)
            ' stays.
            W = CSI2(3)
            If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then
                W = Csi2_Sovra
            End If
            If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then
                W = Csi2_Sovra
            End If
            If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then
                W = Csi2_Sovra
            End If
            If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then
                W = Csi2_Sovra
            End If

            If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then        'Forza Orizzontale
                W = Csi2_Sovra
            End If
            If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then        'Forza Verticale
                W = Csi2_Sovra
            End If
            If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then        'Distribuito uniforme
                W = 0
            End If
            If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then        'Distribuito trapezoidale
                W = Csi2_Sovra
            End If


            ' Each end stress is CSI2(1) times the effective stress at that end plus W times the
            ' surcharge stress, which is the same for both ends.
            RIB_Sigma_Sism_ris1(NC, k) = CSI2(1) * RIB_Sig_eff_SisUp1_D1(k) + W * RIB_Sig_q_SisUp_D1(k)
            RIB_Sigma_Sism_ris2(NC, k) = CSI2(1) * RIB_Sig_eff_SisUp2_D1(k) + W * RIB_Sig_q_SisUp_D1(k)

            ' The reducer rewrites these two values in place, clamping negatives to zero.
            Call Calcola_spinte_sismiche_RIB(NC, k, x1, y1, x2, y2, DELTA)

            'Spinte pe combinazione 9 

            NC = 9


            ' Combination 9 repeats the same angle and weight rules and differs only in the SisDw
            ' source arrays.
            f_phi = f_attr_V * Phi_Strato_D1(Nst)

            DELTA = 90 - Alpha1 + f_phi

            W = CSI2(3)
            If Tipo_Sovra = Tipo_Forza(1) And Sovra >= 0 Then
                W = Csi2_Sovra
            End If
            If Tipo_Sovra = Tipo_Forza(2) And Sovra >= 0 Then
                W = Csi2_Sovra
            End If
            If Tipo_Sovra = Tipo_Forza(3) And Sovra >= 0 Then
                W = Csi2_Sovra
            End If
            If Tipo_Sovra = Tipo_Forza(4) And Sovra >= 0 Then
                W = Csi2_Sovra
            End If

            If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then        'Forza Orizzontale
                W = Csi2_Sovra
            End If
            If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then        'Forza Verticale
                W = Csi2_Sovra
            End If
            If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then        'Distribuito uniforme
                W = 0
            End If
            If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then        'Distribuito trapezoidale
                W = Csi2_Sovra
            End If

            RIB_Sigma_Sism_ris1(NC, k) = CSI2(1) * RIB_Sig_eff_SisDw1_D1(k) + W * RIB_Sig_q_SisDw_D1(k)
            RIB_Sigma_Sism_ris2(NC, k) = CSI2(1) * RIB_Sig_eff_SisDw2_D1(k) + W * RIB_Sig_q_SisDw_D1(k)


            Call Calcola_spinte_sismiche_RIB(NC, k, x1, y1, x2, y2, DELTA)
        Next


    End Sub
    ''' <summary>
    ''' This performs the same reduction as Calcola_spinte_sismiche but on the RIB_ arrays, while
    ''' still writing the y_Sigma_0 array without prefix. k arrives as Single and is converted back
    ''' to an integer index, which is exact for the whole numbers the loop passes.
    ''' </summary>
    Public Sub Calcola_spinte_sismiche_RIB(ByVal NC As Integer, ByVal k As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal Alpha1 As Single)
        Alpha1 = Alpha1 * Math.PI / 180

        'Diagramma sollecitazioni


        If RIB_Sigma_Sism_ris1(NC, k) <= 0 And RIB_Sigma_Sism_ris2(NC, k) <= 0 Then 'Modificato il 24/05/2002 vedere Cap.3 es. 16
            RIB_Sigma_Sism_ris1(NC, k) = 0
            RIB_Sigma_Sism_ris2(NC, k) = 0
            RIB_S_Sism_FT(NC, k) = 0
            RIB_S_Sism_Py(NC, k) = (y1 + y2) / 2
            RIB_S_Sism_Px(NC, k) = (x1 + x2) / 2

            RIB_S_Sism_FX(NC, k) = 0
            RIB_S_Sism_FY(NC, k) = 0

        ElseIf RIB_Sigma_Sism_ris1(NC, k) > 0 And RIB_Sigma_Sism_ris2(NC, k) < 0 Then '12/03/2006
            y_Sigma_0(NC, k) = RIB_Sigma_Sism_ris1(NC, k) / (RIB_Sigma_Sism_ris1(NC, k) - RIB_Sigma_Sism_ris2(NC, k))
            y_Sigma_0(NC, k) = y_Sigma_0(NC, k) * (y2 - y1) + y1

            RIB_Sigma_Sism_ris2(NC, k) = 0

            RIB_S_Sism_FT(NC, k) = 0.5 * RIB_Sigma_Sism_ris1(NC, k) * (y_Sigma_0(NC, k) - y1)
            RIB_S_Sism_Py(NC, k) = y1 + (y_Sigma_0(NC, k) - y1) / 3
            RIB_S_Sism_Px(NC, k) = x1 + ((RIB_S_Sism_Py(NC, k) - y1) / (y2 - y1)) * (x2 - x1)

            RIB_S_Sism_FX(NC, k) = RIB_S_Sism_FT(NC, k) * Math.Cos(Alpha1)
            RIB_S_Sism_FY(NC, k) = RIB_S_Sism_FT(NC, k) * Math.Sin(Alpha1)

        ElseIf RIB_Sigma_Sism_ris1(NC, k) < 0 And RIB_Sigma_Sism_ris2(NC, k) > 0 Then
            y_Sigma_0(NC, k) = RIB_Sigma_Sism_ris1(NC, k) / (RIB_Sigma_Sism_ris1(NC, k) - RIB_Sigma_Sism_ris2(NC, k))
            y_Sigma_0(NC, k) = y_Sigma_0(NC, k) * (y2 - y1) + y1

            RIB_Sigma_Sism_ris1(NC, k) = 0

            RIB_S_Sism_FT(NC, k) = 0.5 * RIB_Sigma_Sism_ris2(NC, k) * (y2 - y_Sigma_0(NC, k))
            RIB_S_Sism_Py(NC, k) = y2 - (y2 - y_Sigma_0(NC, k)) / 3
            RIB_S_Sism_Px(NC, k) = x1 + ((RIB_S_Sism_Py(NC, k) - y1) / (y2 - y1)) * (x2 - x1)

            RIB_S_Sism_FX(NC, k) = RIB_S_Sism_FT(NC, k) * Math.Cos(Alpha1)
            RIB_S_Sism_FY(NC, k) = RIB_S_Sism_FT(NC, k) * Math.Sin(Alpha1)

        Else

            ' This is the trapezoid case with the same formulas as the non-RIB version: the area
            ' FT, then the moment about y1 divided by FT.
            RIB_S_Sism_FT(NC, k) = 0.5 * (RIB_Sigma_Sism_ris1(NC, k) + RIB_Sigma_Sism_ris2(NC, k)) * (y2 - y1)
            RIB_S_Sism_Py(NC, k) = 0.5 * RIB_Sigma_Sism_ris2(NC, k) * (y2 - y1) ^ 2
            RIB_S_Sism_Py(NC, k) = RIB_S_Sism_Py(NC, k) + 1 / 6 * (RIB_Sigma_Sism_ris1(NC, k) - RIB_Sigma_Sism_ris2(NC, k)) * (y2 - y1) ^ 2
            RIB_S_Sism_Py(NC, k) = RIB_S_Sism_Py(NC, k) / RIB_S_Sism_FT(NC, k)
            RIB_S_Sism_Py(NC, k) = y1 + RIB_S_Sism_Py(NC, k)
            RIB_S_Sism_Px(NC, k) = x1 + ((RIB_S_Sism_Py(NC, k) - y1) / (y2 - y1)) * (x2 - x1)

            RIB_S_Sism_FX(NC, k) = RIB_S_Sism_FT(NC, k) * Math.Cos(Alpha1)
            RIB_S_Sism_FY(NC, k) = RIB_S_Sism_FT(NC, k) * Math.Sin(Alpha1)


        End If


    End Sub
End Module
