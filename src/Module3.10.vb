Partial Module Module3
    ''' <summary>
    ''' Turns a linear pressure diagram from SigmaVR_Stat_ris1 (at y1) to SigmaVR_Stat_ris2 (at y2)
    ''' into a resultant force, its point of application and its X and Y components. Results go to
    ''' the SV_Stat arrays at (NC, k).
    ''' </summary>
    Sub Calcola_spinteKP_statiche(ByVal NC As Integer, ByVal k As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal Alpha1 As Single)

        ' A segment with no height is skipped and its outputs stay as they were. This also keeps
        ' later divisions by (y2 - y1) from hitting zero.
        If System.Math.Abs(y2 - y1) <= Tolleranza Then Exit Sub

        ' Alpha1 is passed ByVal, so converting it to radians here does not change the caller's
        ' value.
        Alpha1 = Alpha1 * Math.PI / 180                                             '=Alpha_p

        '--Caso Valle----------------------------------------------------
        'spinta statica
        If SigmaVR_Stat_ris1(NC, k) < 0 And SigmaVR_Stat_ris2(NC, k) < 0 Then
            '----------------------------------------------------------------
            'entrambe le k_p_SigmaV sono negative (zona passiva)
            SigmaVR_Stat_ris1(NC, k) = 0
            SigmaVR_Stat_ris2(NC, k) = 0

            ' When the whole segment is passive, the force is zero but the point still gets a
            ' defined position at the segment midpoint.
            SV_Stat_FT(NC, k) = 0
            SV_Stat_Py(NC, k) = (y1 + y2) / 2
            SV_Stat_Px(NC, k) = (x1 + x2) / 2
            SV_Stat_FX(NC, k) = 0
            SV_Stat_FY(NC, k) = 0

        Else

            ' The pressure turns from positive to negative along the segment. Only the positive
            ' part, between y1 and the zero crossing, is kept. The opposite case, ris1 < 0 and
            ' ris2 > 0, goes to the Else branch.
            If SigmaVR_Stat_ris1(NC, k) > 0 And SigmaVR_Stat_ris2(NC, k) < 0 Then
                'Le pressioni sullo stesso strato contrastante presentano segni diversi: 
                ' una e' attiva l'altra e' passiva --> calcola l'ordinata in cui la risultante di pressione attiva e' nulla
                y_SigmaVR_0(NC, k) = SigmaVR_Stat_ris1(NC, k) / (SigmaVR_Stat_ris1(NC, k) - SigmaVR_Stat_ris2(NC, k))      'determina un punto medio del segmento SpB

                ' The zero crossing is s1 / (s1 - s2) of the way from y1 to y2. The denominator is
                ' positive because s1 > 0 > s2. Example: s1 = 30 and s2 = -10 give 0.75, so y0 =
                ' y1 + 0.75 * (y2 - y1).
                y_SigmaVR_0(NC, k) = y_SigmaVR_0(NC, k) * (y2 - y1) + y1
                ' The stored end pressure is clipped to zero, so later readers see the trimmed
                ' diagram.
                SigmaVR_Stat_ris2(NC, k) = 0

                ' The force is the area of the triangle with peak s1 at y1 and zero at y0.
                SV_Stat_FT(NC, k) = 0.5 * SigmaVR_Stat_ris1(NC, k) * (y_SigmaVR_0(NC, k) - y1)
                ' A triangle's centroid lies one third of its height from its largest side, which
                ' here is at y1.
                SV_Stat_Py(NC, k) = y1 + (y_SigmaVR_0(NC, k) - y1) / 3
                ' X is interpolated linearly along the segment at height Py.
                SV_Stat_Px(NC, k) = x1 + (SV_Stat_Py(NC, k) - y1) / (y2 - y1) * (x2 - x1)
                SV_Stat_FX(NC, k) = SV_Stat_FT(NC, k) * System.Math.Cos(Alpha1)
                SV_Stat_FY(NC, k) = SV_Stat_FT(NC, k) * System.Math.Sin(Alpha1)

            Else
                'Le pressioni sullo stesso strato contrastante presentano segni uguali
                SV_Stat_FT(NC, k) = 0.5 * (SigmaVR_Stat_ris1(NC, k) + SigmaVR_Stat_ris2(NC, k)) * (y2 - y1)

                ' This is the moment about y1. It is split into a rectangle of height s2, with arm
                ' h/2, and a triangle of height (s1 - s2), with arm h/3. That gives 0.5*s2*h² +
                ' 1/6*(s1 - s2)*h².
                SV_Stat_Py(NC, k) = 0.5 * SigmaVR_Stat_ris2(NC, k) * (y2 - y1) ^ 2
                SV_Stat_Py(NC, k) = SV_Stat_Py(NC, k) + 1 / 6 * (SigmaVR_Stat_ris1(NC, k) - SigmaVR_Stat_ris2(NC, k)) * (y2 - y1) ^ 2
                ' Dividing by FT gives the offset from y1. Example: s1 = 20, s2 = 10 and h = 3
                ' give FT = 45 and moment = 45 + 15 = 60, so the offset is 1.333.
                If SV_Stat_FT(NC, k) <> 0 Then SV_Stat_Py(NC, k) = SV_Stat_Py(NC, k) / SV_Stat_FT(NC, k) Else SV_Stat_Py(NC, k) = (y2 - y1) / 2
                SV_Stat_Py(NC, k) = y1 + SV_Stat_Py(NC, k)

                SV_Stat_Px(NC, k) = x1 + (SV_Stat_Py(NC, k) - y1) / (y2 - y1) * (x2 - x1)

                SV_Stat_FX(NC, k) = SV_Stat_FT(NC, k) * System.Math.Cos(Alpha1)

                SV_Stat_FY(NC, k) = SV_Stat_FT(NC, k) * System.Math.Sin(Alpha1)

            End If


        End If

    End Sub

    ''' <summary>
    ''' Same procedure as the static routine, applied to the seismic SigmaVR_Sism arrays and the
    ''' SV_Sism results.
    ''' </summary>
    Sub Calcola_spinteKP_sismiche(ByVal NC As Integer, ByVal k As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal Alpha1 As Single)

        If System.Math.Abs(y2 - y1) <= Tolleranza Then Exit Sub

        Alpha1 = Alpha1 * Math.PI / 180 '=Alpha_p

        '--Caso Valle----------------------------------------------------
        'spinta sismica
        If SigmaVR_Sism_ris1(NC, k) < 0 And SigmaVR_Sism_ris2(NC, k) < 0 Then
            '----------------------------------------------------------------
            'entrambe le k_p_SigmaV sono negative (zona passiva)
            SigmaVR_Sism_ris1(NC, k) = 0
            SigmaVR_Sism_ris2(NC, k) = 0

            SV_Sism_FT(NC, k) = 0
            SV_Sism_Py(NC, k) = (y1 + y2) / 2
            SV_Sism_Px(NC, k) = (x1 + x2) / 2
            SV_Sism_FX(NC, k) = 0
            SV_Sism_FY(NC, k) = 0

        Else

            If SigmaVR_Sism_ris1(NC, k) > 0 And SigmaVR_Sism_ris2(NC, k) < 0 Then
                'Le pressioni sullo stesso strato contrastante presentano segni diversi: 
                ' una e' attiva l'altra e' passiva --> calcola l'ordinata in cui la risultante di pressione attiva e' nulla
                y_SigmaVR_0(NC, k) = SigmaVR_Sism_ris1(NC, k) / (SigmaVR_Sism_ris1(NC, k) - SigmaVR_Sism_ris2(NC, k))      'determina un punto medio del segmento SpB

                y_SigmaVR_0(NC, k) = y_SigmaVR_0(NC, k) * (y2 - y1) + y1
                SigmaVR_Sism_ris2(NC, k) = 0

                SV_Sism_FT(NC, k) = 0.5 * SigmaVR_Sism_ris1(NC, k) * (y_SigmaVR_0(NC, k) - y1)
                SV_Sism_Py(NC, k) = y1 + (y_SigmaVR_0(NC, k) - y1) / 3
                SV_Sism_Px(NC, k) = x1 + (SV_Sism_Py(NC, k) - y1) / (y2 - y1) * (x2 - x1)
                SV_Sism_FX(NC, k) = SV_Sism_FT(NC, k) * System.Math.Cos(Alpha1)
                SV_Sism_FY(NC, k) = SV_Sism_FT(NC, k) * System.Math.Sin(Alpha1)

            Else
                'Le pressioni sullo stesso strato contrastante presentano segni uguali
                SV_Sism_FT(NC, k) = 0.5 * (SigmaVR_Sism_ris1(NC, k) + SigmaVR_Sism_ris2(NC, k)) * (y2 - y1)

                SV_Sism_Py(NC, k) = 0.5 * SigmaVR_Sism_ris2(NC, k) * (y2 - y1) ^ 2
                SV_Sism_Py(NC, k) = SV_Sism_Py(NC, k) + 1 / 6 * (SigmaVR_Sism_ris1(NC, k) - SigmaVR_Sism_ris2(NC, k)) * (y2 - y1) ^ 2
                If SV_Sism_FT(NC, k) <> 0 Then SV_Sism_Py(NC, k) = SV_Sism_Py(NC, k) / SV_Sism_FT(NC, k) Else SV_Sism_Py(NC, k) = (y2 - y1) / 2
                SV_Sism_Py(NC, k) = y1 + SV_Sism_Py(NC, k)
                SV_Sism_Px(NC, k) = x1 + (SV_Sism_Py(NC, k) - y1) / (y2 - y1) * (x2 - x1)
                SV_Sism_FX(NC, k) = SV_Sism_FT(NC, k) * System.Math.Cos(Alpha1)
                SV_Sism_FY(NC, k) = SV_Sism_FT(NC, k) * System.Math.Sin(Alpha1)

            End If


        End If

    End Sub


    ''' <summary>
    ''' Computes the seismic vertical-pressure forces for combinations 8 and 9 on each segment
    ''' 1..Nro_SegmA.
    ''' </summary>
    Sub Calcola_SpinteValle_kp_RIB()

        Dim NC, j, i As Integer
        Dim c, x1, y1, x2, y2, dpq, diff_fid, beta_p, l As Single

        ' With no layers there is nothing to compute, and the RIB arrays are left as they were.
        If Numstrati_Ant = 0 Then Exit Sub

        ' Reallocating here drops the results of any earlier call. Bounds are inclusive, but index
        ' 0 is never filled by this loop.
        RIB_SigmaV_Sism_ris1 = New Single(N_Comb, Nro_SegmA) {}
        RIB_SigmaV_Sism_ris2 = New Single(N_Comb, Nro_SegmA) {}
        RIB_SigmaVR_Sism_ris1 = New Single(N_Comb, Nro_SegmA) {}
        RIB_SigmaVR_Sism_ris2 = New Single(N_Comb, Nro_SegmA) {}
        RIB_SV_Sism_FT = New Single(N_Comb, Nro_SegmA) {}
        RIB_SV_Sism_FX = New Single(N_Comb, Nro_SegmA) {}
        RIB_SV_Sism_FY = New Single(N_Comb, Nro_SegmA) {}
        RIB_SV_Sism_Px = New Single(N_Comb, Nro_SegmA) {}
        RIB_SV_Sism_Py = New Single(N_Comb, Nro_SegmA) {}


        For j = 1 To Nro_SegmA

            ' x1 and x2 are both XminMuro, so the segment is vertical and every Px comes out equal
            ' to XminMuro.
            x1 = XminMuro         '=X1_Pc
            y1 = y1_SegmA(j)      '=Y1_Pc

            x2 = XminMuro       '=X2_Pc
            y2 = y2_SegmA(j)     '=Y2_Pc
            dpq = 90      '=dpq


            i = N_terreno_SegmA(j)
            '==================================================        spinta valle 
            '=========================================================       parete a monte 
            NC = 8

            'parete esaminata
            diff_fid = 0 '=Delta (Differenza tra la posizione della falda interna e quella esterna)
            ' With dpq = 90 and diff_fid = 0, beta_p is 0. FX therefore equals FT and FY is 0.
            beta_p = 90 - dpq + diff_fid
            c = CSI2(3)
            ' Net rule: Tipo_Forza(1), (2) and (4) use Csi2_QValle. Tipo_Forza(3) uses Csi2_QValle
            ' when QValle < 0 and 0 otherwise. Any other type keeps CSI2(3).
            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then c = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then c = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then c = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then c = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then c = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then c = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then c = 0
            If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then c = Csi2_QValle

            ' Combination 8 is built from the SisUp inputs. Combination 9 below uses the SisDw
            ' inputs with the same c.
            RIB_SigmaV_Sism_ris1(NC, j) = CSI2(1) * RIB_Sig_effA_SisUp1_D1(j) + c * RIB_Sig_qV_SisUp_D1(j)
            RIB_SigmaV_Sism_ris2(NC, j) = CSI2(1) * RIB_Sig_effA_SisUp2_D1(j) + c * RIB_Sig_qV_SisUp_D1(j)
            'Calcola la risultante di progetto della pressione verticale terreni

            '22/02/2012 - Cautelativamente dimostrato un errore (di specifica) che si ripresenta anche in questo caso nella spinta pressione verticale sulla soletta di base 
            '(Ved. e-mail del 29/11/2011 "Redazione_MuRo - Spinta sismica parete a valle con q_valle negativo" nei documenti di questo progetto).
            l = R4_Rp
            ' The design value is the characteristic value times f_Rp divided by R4_Rp. Example:
            ' 14 * 1 / 1.4 = 10.
            RIB_SigmaVR_Sism_ris1(NC, j) = RIB_SigmaV_Sism_ris1(NC, j) * f_Rp / l
            RIB_SigmaVR_Sism_ris2(NC, j) = RIB_SigmaV_Sism_ris2(NC, j) * f_Rp / l

            Calcola_spinteKP_sismiche_RIB(NC, j, x1, y1, x2, y2, beta_p)
            '==================================================        spinta valle 
            '=========================================================       parete a monte 
            NC = 9

            '---------------------------------------
            diff_fid = 0 '=Delta (Differenza tra la posizione della falda interna e quella esterna)
            beta_p = 90 - dpq + diff_fid
            c = CSI2(3)
            If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then c = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then c = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then c = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then c = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(1) And QValle >= 0 Then c = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(2) And QValle >= 0 Then c = Csi2_QValle
            If Tipo_QValle = Tipo_Forza(3) And QValle >= 0 Then c = 0
            If Tipo_QValle = Tipo_Forza(4) And QValle >= 0 Then c = Csi2_QValle


            RIB_SigmaV_Sism_ris1(NC, j) = CSI2(1) * RIB_Sig_effA_SisDw1_D1(j) + c * RIB_Sig_qV_SisDw_D1(j)
            RIB_SigmaV_Sism_ris2(NC, j) = CSI2(1) * RIB_Sig_effA_SisDw2_D1(j) + c * RIB_Sig_qV_SisDw_D1(j)

            'Calcola la risultante di progetto della pressione verticale terreni

            '22/02/2012 - Cautelativamente dimostrato un errore (di specifica) che si ripresenta anche in questo caso nella spinta pressione verticale sulla soletta di base 
            '(Ved. e-mail del 29/11/2011 "Redazione_MuRo - Spinta sismica parete a valle con q_valle negativo" nei documenti di questo progetto).
            l = R4_Rp
            RIB_SigmaVR_Sism_ris1(NC, j) = RIB_SigmaV_Sism_ris1(NC, j) * f_Rp / l
            RIB_SigmaVR_Sism_ris2(NC, j) = RIB_SigmaV_Sism_ris2(NC, j) * f_Rp / l

            Calcola_spinteKP_sismiche_RIB(NC, j, x1, y1, x2, y2, beta_p)

        Next
    End Sub

    ''' <summary>
    ''' Same procedure as Calcola_spinteKP_sismiche, writing to the RIB arrays.
    ''' </summary>
    Sub Calcola_spinteKP_sismiche_RIB(ByVal NC As Integer, ByVal k As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal Alpha1 As Single)

        If System.Math.Abs(y2 - y1) <= Tolleranza Then Exit Sub

        Alpha1 = Alpha1 * Math.PI / 180 '=Alpha_p

        '--Caso Valle----------------------------------------------------
        'spinta sismica
        If RIB_SigmaVR_Sism_ris1(NC, k) < 0 And RIB_SigmaVR_Sism_ris2(NC, k) < 0 Then
            '----------------------------------------------------------------
            'entrambe le k_p_SigmaV sono negative (zona passiva)
            RIB_SigmaVR_Sism_ris1(NC, k) = 0
            RIB_SigmaVR_Sism_ris2(NC, k) = 0

            RIB_SV_Sism_FT(NC, k) = 0
            RIB_SV_Sism_Py(NC, k) = (y1 + y2) / 2
            RIB_SV_Sism_Px(NC, k) = (x1 + x2) / 2
            RIB_SV_Sism_FX(NC, k) = 0
            RIB_SV_Sism_FY(NC, k) = 0

        Else

            If RIB_SigmaVR_Sism_ris1(NC, k) > 0 And RIB_SigmaVR_Sism_ris2(NC, k) < 0 Then
                'Le pressioni sullo stesso strato contrastante presentano segni diversi: 
                ' una e' attiva l'altra e' passiva --> calcola l'ordinata in cui la risultante di pressione attiva e' nulla
                y_SigmaVR_0(NC, k) = RIB_SigmaVR_Sism_ris1(NC, k) / (RIB_SigmaVR_Sism_ris1(NC, k) - RIB_SigmaVR_Sism_ris2(NC, k))      'determina un punto medio del segmento SpB

                ' y_SigmaVR_0 is shared with the static and seismic routines, so for a given (NC,
                ' k) it holds whichever result was written last.
                y_SigmaVR_0(NC, k) = y_SigmaVR_0(NC, k) * (y2 - y1) + y1
                RIB_SigmaVR_Sism_ris2(NC, k) = 0

                RIB_SV_Sism_FT(NC, k) = 0.5 * RIB_SigmaVR_Sism_ris1(NC, k) * (y_SigmaVR_0(NC, k) - y1)
                RIB_SV_Sism_Py(NC, k) = y1 + (y_SigmaVR_0(NC, k) - y1) / 3
                RIB_SV_Sism_Px(NC, k) = x1 + (RIB_SV_Sism_Py(NC, k) - y1) / (y2 - y1) * (x2 - x1)
                RIB_SV_Sism_FX(NC, k) = RIB_SV_Sism_FT(NC, k) * System.Math.Cos(Alpha1)
                RIB_SV_Sism_FY(NC, k) = RIB_SV_Sism_FT(NC, k) * System.Math.Sin(Alpha1)

            Else
                'Le pressioni sullo stesso strato contrastante presentano segni uguali
                RIB_SV_Sism_FT(NC, k) = 0.5 * (RIB_SigmaVR_Sism_ris1(NC, k) + RIB_SigmaVR_Sism_ris2(NC, k)) * (y2 - y1)

                RIB_SV_Sism_Py(NC, k) = 0.5 * RIB_SigmaVR_Sism_ris2(NC, k) * (y2 - y1) ^ 2
                RIB_SV_Sism_Py(NC, k) = RIB_SV_Sism_Py(NC, k) + 1 / 6 * (RIB_SigmaVR_Sism_ris1(NC, k) - RIB_SigmaVR_Sism_ris2(NC, k)) * (y2 - y1) ^ 2
                If RIB_SV_Sism_FT(NC, k) <> 0 Then RIB_SV_Sism_Py(NC, k) = RIB_SV_Sism_Py(NC, k) / RIB_SV_Sism_FT(NC, k) Else RIB_SV_Sism_Py(NC, k) = (y2 - y1) / 2
                RIB_SV_Sism_Py(NC, k) = y1 + RIB_SV_Sism_Py(NC, k)
                RIB_SV_Sism_Px(NC, k) = x1 + (RIB_SV_Sism_Py(NC, k) - y1) / (y2 - y1) * (x2 - x1)
                RIB_SV_Sism_FX(NC, k) = RIB_SV_Sism_FT(NC, k) * System.Math.Cos(Alpha1)
                RIB_SV_Sism_FY(NC, k) = RIB_SV_Sism_FT(NC, k) * System.Math.Sin(Alpha1)

            End If


        End If

    End Sub

End Module
