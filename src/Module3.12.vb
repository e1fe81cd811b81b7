' Computes resultant thrusts on the wall's segments from pressures that vary linearly over each
' segment's height. It handles a seismic K0 soil thrust for one segment, and water thrusts per
' load combination on the upstream segments and on a single vertical face on the other side. Each
' routine turns end pressures into a resultant (half their sum times the height), a height of
' application from moments about the lower end, an x found on the segment line, and X/Y
' components. The hydrostatic routines fill combinations 1 to 7, and the RIB versions fill 8 and 9
' with their own seismic coefficients. Calcola_Spinte_Idrostatiche must run before
' Calcola_Spinte_Idrostatiche_RIB, because it sets Nro_Segmenti_SottoFalda and may append a
' segment that the RIB routine reuses.
Option Explicit On
Imports System.Math


Partial Module Module3


    ''' <summary>
    ''' Reads the end stresses already stored in SigmaV_Sism_ris1/ris2 for entry (NC, k) and
    ''' overwrites that entry with the resultant, its point and its components. Alpha1 arrives in
    ''' degrees and is ByVal, so converting it here leaves the caller's value unchanged.
    ''' </summary>
    Public Sub Calcola_spinteK0_sismiche(ByVal NC As Integer, ByVal k As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal Alpha1 As Single)


        ' A segment with almost no vertical extent is skipped, so its outputs keep whatever they
        ' held. This also keeps the later divisions by (y2 - y1) away from zero.
        If Abs(y2 - y1) <= Tolleranza Then Exit Sub


        Alpha1 = (Alpha1 * PI) / 180

        ' When both ends are in tension, the stresses are cut to zero and the point is put at the
        ' segment midpoint so it stays defined.
        If SigmaV_Sism_ris1(NC, k) < 0 And SigmaV_Sism_ris2(NC, k) < 0 Then
            SigmaV_Sism_ris1(NC, k) = 0
            SigmaV_Sism_ris2(NC, k) = 0
            SV_Sism_FT(NC, k) = 0
            SV_Sism_Py(NC, k) = (y1 + y2) / 2
            SV_Sism_Px(NC, k) = (x1 + x2) / 2
            SV_Sism_FX(NC, k) = 0
            SV_Sism_FY(NC, k) = 0
        Else
            ' When only the lower end is in compression, the zero-stress height comes from linear
            ' interpolation. For example, ris1 = 10, ris2 = -5, y1 = 0 and y2 = 3 give 10/15 =
            ' 0.667 of the height, so y = 2.
            If SigmaV_Sism_ris1(NC, k) > 0 And SigmaV_Sism_ris2(NC, k) < 0 Then
                y_SigmaV_0(NC, k) = SigmaV_Sism_ris1(NC, k) / (SigmaV_Sism_ris1(NC, k) - SigmaV_Sism_ris2(NC, k))
                y_SigmaV_0(NC, k) = y_SigmaV_0(NC, k) * (y2 - y1) + y1
                SigmaV_Sism_ris2(NC, k) = 0
                y_SigmaVR_0(NC, k) = y_SigmaV_0(NC, k)
                ' Only the triangle from y1 to the zero point counts. With the numbers above, FT =
                ' 0.5*10*2 = 10 and Py = 0 + 2/3, one third up from y1, where the stress is
                ' largest.
                SV_Sism_FT(NC, k) = 0.5 * SigmaV_Sism_ris1(NC, k) * (y_SigmaV_0(NC, k) - y1)
                SV_Sism_Py(NC, k) = y1 + (y_SigmaV_0(NC, k) - y1) / 3
                ' Places the point on the segment line at height Py.
                SV_Sism_Px(NC, k) = x1 + (SV_Sism_Py(NC, k) - y1) / (y2 - y1) * (x2 - x1)
                SV_Sism_FX(NC, k) = SV_Sism_FT(NC, k) * Cos(Alpha1)
                SV_Sism_FY(NC, k) = SV_Sism_FT(NC, k) * Sin(Alpha1)
            Else
                ' All other sign cases, including tension only at the lower end, use the full
                ' trapezoid over the height.
                SV_Sism_FT(NC, k) = 0.5 * (SigmaV_Sism_ris1(NC, k) + SigmaV_Sism_ris2(NC, k)) * (y2 - y1)
                ' Py is first the moment about y1 divided by FT: the ris2 rectangle acts at h/2
                ' and the (ris1 - ris2) triangle at h/3. For example, ris1 = 4, ris2 = 2 and h = 3
                ' give FT = 9, a moment of 9 + 3 = 12, and an offset of 1.333.
                SV_Sism_Py(NC, k) = 0.5 * SigmaV_Sism_ris2(NC, k) * (y2 - y1) ^ 2
                SV_Sism_Py(NC, k) = SV_Sism_Py(NC, k) + 1 / 6 * (SigmaV_Sism_ris1(NC, k) - SigmaV_Sism_ris2(NC, k)) * (y2 - y1) ^ 2
                SV_Sism_Py(NC, k) = SV_Sism_Py(NC, k) / SV_Sism_FT(NC, k)
                SV_Sism_Py(NC, k) = y1 + SV_Sism_Py(NC, k)
                SV_Sism_Px(NC, k) = x1 + (SV_Sism_Py(NC, k) - y1) / (y2 - y1) * (x2 - x1)
                SV_Sism_FX(NC, k) = SV_Sism_FT(NC, k) * Cos(Alpha1)
                SV_Sism_FY(NC, k) = SV_Sism_FT(NC, k) * Sin(Alpha1)
            End If
        End If

    End Sub
    Public Sub Calcola_Spinte_Idrostatiche()

        ' Sized N_Segmenti + 1 to hold the segment that may be appended below; N_Comb must be at
        ' least 7 here.
        ReDim Sig_W1_Stat(N_Comb, N_Segmenti + 1), Sig_W2_Stat(N_Comb, N_Segmenti + 1), Sig_W1_Din(N_Comb, N_Segmenti + 1), Sig_W2_Din(N_Comb, N_Segmenti + 1), SW_Tot(N_Comb, N_Segmenti + 1), SW_FX(N_Comb, N_Segmenti + 1), SW_FY(N_Comb, N_Segmenti + 1), SW_Px(N_Comb, N_Segmenti + 1), SW_Py(N_Comb, N_Segmenti + 1)
        Dim Seg As Integer, NC As Integer
        Dim A, X1, Y1, X2, Y2, Beta1_, Alpha1 As Single
        For Seg = 1 To N_Segmenti
            For NC = 1 To 7
                Sig_W1_Stat(NC, Seg) = 0 : Sig_W2_Stat(NC, Seg) = 0 : Sig_W1_Din(NC, Seg) = 0 : Sig_W2_Din(NC, Seg) = 0 : SW_Tot(NC, Seg) = 0
                SW_FX(NC, Seg) = 0 : SW_FY(NC, Seg) = 0 : SW_Px(NC, Seg) = 0 : SW_Py(NC, Seg) = 0
            Next NC
        Next Seg

        ' With no water the outputs stay zero, and Nro_Segmenti_SottoFalda keeps its previous
        ' value for the RIB routine.
        If Hw <= 0 Then Exit Sub
        Nro_Segmenti_SottoFalda = 0
        ' Counts segments up to the first one lying wholly at or above the water level. A segment
        ' that straddles Hw is still counted, so its upper-end pressure can come out negative.
        For Seg = 1 To N_Segmenti
            Nro_Segmenti_SottoFalda = Seg
            If y1_Segm(Seg) >= Hw - Tolleranza And y2_Segm(Seg) >= Hw - Tolleranza Then
                Nro_Segmenti_SottoFalda = Seg - 1 : Exit For
            End If
        Next
        ' If every segment is submerged and the water rises above the top, a vertical segment from
        ' the last top point up to Hw is written into the shared segment arrays. Its Csi of 90
        ' gives Alpha1 = 0, so its thrust is purely horizontal.
        If Nro_Segmenti_SottoFalda = N_Segmenti And Hw > y2_Segm(N_Segmenti) + Tolleranza Then
            Nro_Segmenti_SottoFalda = N_Segmenti + 1
            x1_Segm(N_Segmenti + 1) = x2_Segm(N_Segmenti)
            y1_Segm(N_Segmenti + 1) = y2_Segm(N_Segmenti)
            x2_Segm(N_Segmenti + 1) = x1_Segm(N_Segmenti + 1)
            y2_Segm(N_Segmenti + 1) = Hw
            Csi_Segm(N_Segmenti + 1) = 90
        End If
        For Seg = 1 To Nro_Segmenti_SottoFalda
            X1 = x1_Segm(Seg) : Y1 = y1_Segm(Seg) : X2 = x2_Segm(Seg) : Y2 = y2_Segm(Seg) : Beta1_ = Csi_Segm(Seg)
            ' Alpha1 is the complement of the segment angle Csi, converted to radians.
            Alpha1 = ((90 - Beta1_) * PI) / 180

            For NC = 1 To 7
                If NC <= 3 Then
                    If NC = 1 Then A = A1_2
                    If NC = 2 Then A = A2_2
                    If NC = 3 Then A = EQU_2
                    ' Static combinations scale the triangular water pressure, which is zero at
                    ' Hw, by that combination's coefficient.
                    Sig_W1_Stat(NC, Seg) = (Hw - Y1) * Gw * A
                    Sig_W2_Stat(NC, Seg) = (Hw - Y2) * Gw * A
                End If
                If NC = 4 Or NC = 6 Then
                    ' A is set to CSI2(1) and the line multiplies by CSI2(1) again, so the
                    ' coefficient enters squared. Combinations 4 and 6 use (1 - k_sism_V), and 5
                    ' and 7 use (1 + k_sism_V).
                    A = CSI2(1)
                    Sig_W1_Stat(NC, Seg) = CSI2(1) * (Hw - Y1) * Gw * (1 - k_sism_V) * A
                    Sig_W2_Stat(NC, Seg) = CSI2(1) * (Hw - Y2) * Gw * (1 - k_sism_V) * A
                End If
                If NC = 5 Or NC = 7 Then
                    A = CSI2(1)
                    Sig_W1_Stat(NC, Seg) = CSI2(1) * (Hw - Y1) * Gw * (1 + k_sism_V) * A
                    Sig_W2_Stat(NC, Seg) = CSI2(1) * (Hw - Y2) * Gw * (1 + k_sism_V) * A
                End If
                If NC > 3 Then
                    ' In seismic combinations only, a hydrodynamic pressure growing with the
                    ' square root of depth below Hw is added to the static pressure and also kept
                    ' separately in the _Din arrays.
                    If Considera_Idrodinamica = 1 Then
                        'Spinte Idrodinamiche:
                        Sig_W1_Din(NC, Seg) = 0.875 * k_sism_H * Gw * Sqrt(Hw * (Hw - Y1))
                        Sig_W2_Din(NC, Seg) = 0.875 * k_sism_H * Gw * Sqrt(Hw * (Hw - Y2))
                        Sig_W1_Stat(NC, Seg) = Sig_W1_Stat(NC, Seg) + Sig_W1_Din(NC, Seg)
                        Sig_W2_Stat(NC, Seg) = Sig_W2_Stat(NC, Seg) + Sig_W2_Din(NC, Seg)
                    End If
                End If

                ' Same trapezoid resultant and moment-about-Y1 centroid as in
                ' Calcola_spinteK0_sismiche, but without the tension cut-off.
                SW_Tot(NC, Seg) = 0.5 * (Sig_W1_Stat(NC, Seg) + Sig_W2_Stat(NC, Seg)) * (Y2 - Y1)
                SW_Py(NC, Seg) = 0.5 * Sig_W2_Stat(NC, Seg) * (Y2 - Y1) ^ 2
                SW_Py(NC, Seg) = SW_Py(NC, Seg) + 1 / 6 * (Sig_W1_Stat(NC, Seg) - Sig_W2_Stat(NC, Seg)) * (Y2 - Y1) ^ 2
                SW_Py(NC, Seg) = SW_Py(NC, Seg) / SW_Tot(NC, Seg)
                SW_Py(NC, Seg) = Y1 + SW_Py(NC, Seg)
                SW_Px(NC, Seg) = X1 + (SW_Py(NC, Seg) - Y1) / (Y2 - Y1) * (X2 - X1)
                SW_FX(NC, Seg) = SW_Tot(NC, Seg) * Cos(Alpha1)
                SW_FY(NC, Seg) = SW_Tot(NC, Seg) * Sin(Alpha1)
            Next NC
        Next Seg

    End Sub
    ''' <summary>
    ''' Reuses Nro_Segmenti_SottoFalda and any appended segment from Calcola_Spinte_Idrostatiche, so
    ''' that routine must have run with the same Hw. It clears combinations 1 to 9 but fills only 8
    ''' and 9.
    ''' </summary>
    Public Sub Calcola_Spinte_Idrostatiche_RIB()

        ReDim RIB_Sig_W1_Stat(N_Comb, N_Segmenti + 1), RIB_Sig_W2_Stat(N_Comb, N_Segmenti + 1), RIB_Sig_W1_Din(N_Comb, N_Segmenti + 1), RIB_Sig_W2_Din(N_Comb, N_Segmenti + 1), RIB_SW_Tot(N_Comb, N_Segmenti + 1), RIB_SW_FX(N_Comb, N_Segmenti + 1), RIB_SW_FY(N_Comb, N_Segmenti + 1), RIB_SW_Px(N_Comb, N_Segmenti + 1), RIB_SW_Py(N_Comb, N_Segmenti + 1)
        Dim Seg As Integer, NC As Integer
        Dim A, X1, Y1, X2, Y2, Beta1_, Alpha1 As Single
        For Seg = 1 To N_Segmenti
            For NC = 1 To 9
                RIB_Sig_W1_Stat(NC, Seg) = 0 : RIB_Sig_W2_Stat(NC, Seg) = 0 : RIB_Sig_W1_Din(NC, Seg) = 0 : RIB_Sig_W2_Din(NC, Seg) = 0 : RIB_SW_Tot(NC, Seg) = 0
                RIB_SW_FX(NC, Seg) = 0 : RIB_SW_FY(NC, Seg) = 0 : RIB_SW_Px(NC, Seg) = 0 : RIB_SW_Py(NC, Seg) = 0
            Next NC
        Next Seg

        If Hw <= 0 Then Exit Sub

        For Seg = 1 To Nro_Segmenti_SottoFalda
            X1 = x1_Segm(Seg) : Y1 = y1_Segm(Seg) : X2 = x2_Segm(Seg) : Y2 = y2_Segm(Seg) : Beta1_ = Csi_Segm(Seg)
            Alpha1 = ((90 - Beta1_) * PI) / 180

            ' Both combinations here are seismic, so when enabled the hydrodynamic term, built
            ' from RIB_k_sism_H, is added to each of them.
            For NC = 8 To 9
                If NC = 8 Then
                    A = CSI2(1)
                    RIB_Sig_W1_Stat(NC, Seg) = CSI2(1) * (Hw - Y1) * Gw * (1 - RIB_k_sism_V) * A
                    RIB_Sig_W2_Stat(NC, Seg) = CSI2(1) * (Hw - Y2) * Gw * (1 - RIB_k_sism_V) * A
                End If
                If NC = 9 Then
                    A = CSI2(1)
                    RIB_Sig_W1_Stat(NC, Seg) = CSI2(1) * (Hw - Y1) * Gw * (1 + RIB_k_sism_V) * A
                    RIB_Sig_W2_Stat(NC, Seg) = CSI2(1) * (Hw - Y2) * Gw * (1 + RIB_k_sism_V) * A
                End If
                If Considera_Idrodinamica = 1 Then

                    RIB_Sig_W1_Din(NC, Seg) = 0.875 * RIB_k_sism_H * Gw * Sqrt(Hw * (Hw - Y1))
                    RIB_Sig_W2_Din(NC, Seg) = 0.875 * RIB_k_sism_H * Gw * Sqrt(Hw * (Hw - Y2))
                    RIB_Sig_W1_Stat(NC, Seg) = RIB_Sig_W1_Stat(NC, Seg) + RIB_Sig_W1_Din(NC, Seg)
                    RIB_Sig_W2_Stat(NC, Seg) = RIB_Sig_W2_Stat(NC, Seg) + RIB_Sig_W2_Din(NC, Seg)
                End If
                RIB_SW_Tot(NC, Seg) = 0.5 * (RIB_Sig_W1_Stat(NC, Seg) + RIB_Sig_W2_Stat(NC, Seg)) * (Y2 - Y1)
                RIB_SW_Py(NC, Seg) = 0.5 * RIB_Sig_W2_Stat(NC, Seg) * (Y2 - Y1) ^ 2
                RIB_SW_Py(NC, Seg) = RIB_SW_Py(NC, Seg) + 1 / 6 * (RIB_Sig_W1_Stat(NC, Seg) - RIB_Sig_W2_Stat(NC, Seg)) * (Y2 - Y1) ^ 2
                RIB_SW_Py(NC, Seg) = RIB_SW_Py(NC, Seg) / RIB_SW_Tot(NC, Seg)
                RIB_SW_Py(NC, Seg) = Y1 + RIB_SW_Py(NC, Seg)
                RIB_SW_Px(NC, Seg) = X1 + (RIB_SW_Py(NC, Seg) - Y1) / (Y2 - Y1) * (X2 - X1)
                RIB_SW_FX(NC, Seg) = RIB_SW_Tot(NC, Seg) * Cos(Alpha1)
                RIB_SW_FY(NC, Seg) = RIB_SW_Tot(NC, Seg) * Sin(Alpha1)
            Next NC
        Next Seg

    End Sub
    Public Sub Calcola_Spinte_Idrostatiche_VALLE()

        ' The other side is a single vertical face at XminMuro from 0 up to HwA, so each result is
        ' one value per combination.
        ReDim SigV_W1_Stat(N_Comb), SigV_W2_Stat(N_Comb), SigV_W1_Din(N_Comb), SigV_W2_Din(N_Comb), SWV_Tot(N_Comb), SWV_FX(N_Comb), SWV_FY(N_Comb), SWV_Px(N_Comb), SWV_Py(N_Comb)

        Dim NC As Integer
        Dim A, X1, Y1, X2, Y2, Beta1_ As Single
        For NC = 1 To 7
            SigV_W1_Stat(NC) = 0 : SigV_W2_Stat(NC) = 0 : SigV_W1_Din(NC) = 0 : SigV_W2_Din(NC) = 0 : SWV_Tot(NC) = 0
            SWV_FX(NC) = 0 : SWV_FY(NC) = 0 : SWV_Px(NC) = 0 : SWV_Py(NC) = 0
        Next NC

        If HwA <= 0 Then Exit Sub

        X1 = XminMuro : Y1 = 0 : X2 = XminMuro : Y2 = HwA

        For NC = 1 To 7
            If NC <= 3 Then
                If NC = 1 Then A = A1_1
                If NC = 2 Then A = A2_1
                If NC = 3 Then A = EQU_1
                ' Pressure is HwA*Gw*A at the base and zero at the top, giving a triangular
                ' diagram.
                SigV_W1_Stat(NC) = HwA * Gw * A
                SigV_W2_Stat(NC) = 0
            End If
            If NC = 4 Or NC = 6 Then
                A = CSI2(1)
                SigV_W1_Stat(NC) = CSI2(1) * HwA * Gw * (1 - k_sism_V) * A
                SigV_W2_Stat(NC) = 0
            End If
            If NC = 5 Or NC = 7 Then
                A = CSI2(1)
                SigV_W1_Stat(NC) = CSI2(1) * HwA * Gw * (1 + k_sism_V) * A
                SigV_W2_Stat(NC) = 0
            End If
            If NC > 3 Then
                If Considera_Idrodinamica = 1 Then
                    'Spinte Idrodinamiche:
                    SigV_W1_Din(NC) = -0.875 * k_sism_H * Gw * Sqrt(HwA * (HwA - Y1))
                    SigV_W2_Din(NC) = 0
                    SigV_W1_Stat(NC) = SigV_W1_Stat(NC) + SigV_W1_Din(NC)
                    SigV_W2_Stat(NC) = SigV_W2_Stat(NC) + SigV_W2_Din(NC)
                End If
            End If

            ' The resultant of the triangle acts at one third of its height; for example, HwA = 2,
            ' Gw = 10 and A = 1 give 20 at y = 0.667. Py stays at HwA/3 even after the
            ' hydrodynamic term changes the base value, and the whole thrust is horizontal.
            SWV_Tot(NC) = 0.5 * SigV_W1_Stat(NC) * HwA
            SWV_Py(NC) = HwA / 3
            SWV_Px(NC) = X1
            SWV_FX(NC) = SWV_Tot(NC)
            SWV_FY(NC) = 0
        Next NC

    End Sub
    Public Sub Calcola_Spinte_Idrostatiche_VALLE_RIB()

        ' Combination 8 and 9 counterpart of the routine above, using RIB_k_sism_V and
        ' RIB_k_sism_H. It clears entries 1 to 9 and needs N_Comb of at least 9.
        ReDim RIB_SigV_W1_Stat(N_Comb), RIB_SigV_W2_Stat(N_Comb), RIB_SigV_W1_Din(N_Comb), RIB_SigV_W2_Din(N_Comb), RIB_SWV_Tot(N_Comb), RIB_SWV_FX(N_Comb), RIB_SWV_FY(N_Comb), RIB_SWV_Px(N_Comb), RIB_SWV_Py(N_Comb)

        Dim NC As Integer
        Dim A, X1, Y1, X2, Y2, Beta1_ As Single
        For NC = 1 To 9
            RIB_SigV_W1_Stat(NC) = 0 : RIB_SigV_W2_Stat(NC) = 0 : RIB_SigV_W1_Din(NC) = 0 : RIB_SigV_W2_Din(NC) = 0 : RIB_SWV_Tot(NC) = 0
            RIB_SWV_FX(NC) = 0 : RIB_SWV_FY(NC) = 0 : RIB_SWV_Px(NC) = 0 : RIB_SWV_Py(NC) = 0
        Next NC

        If HwA <= 0 Then Exit Sub

        X1 = XminMuro : Y1 = 0 : X2 = XminMuro : Y2 = HwA

        For NC = 8 To 9
            If NC = 8 Then
                A = CSI2(1)
                RIB_SigV_W1_Stat(NC) = CSI2(1) * HwA * Gw * (1 - RIB_k_sism_V) * A
                RIB_SigV_W2_Stat(NC) = 0
            End If
            If NC = 9 Then
                A = CSI2(1)
                RIB_SigV_W1_Stat(NC) = CSI2(1) * HwA * Gw * (1 + RIB_k_sism_V) * A
                RIB_SigV_W2_Stat(NC) = 0
            End If
            ' Both combinations are seismic, so when enabled the negative hydrodynamic term is
            ' applied to each with no combination check.
            If Considera_Idrodinamica = 1 Then
                'Spinte Idrodinamiche:
                RIB_SigV_W1_Din(NC) = -0.875 * RIB_k_sism_H * Gw * Sqrt(HwA * (HwA - Y1))
                RIB_SigV_W2_Din(NC) = 0
                RIB_SigV_W1_Stat(NC) = RIB_SigV_W1_Stat(NC) + RIB_SigV_W1_Din(NC)
                RIB_SigV_W2_Stat(NC) = RIB_SigV_W2_Stat(NC) + RIB_SigV_W2_Din(NC)
            End If

            RIB_SWV_Tot(NC) = 0.5 * RIB_SigV_W1_Stat(NC) * HwA
            RIB_SWV_Py(NC) = HwA / 3
            RIB_SWV_Px(NC) = X1
            RIB_SWV_FX(NC) = RIB_SWV_Tot(NC)
            RIB_SWV_FY(NC) = 0
        Next NC

    End Sub

End Module
