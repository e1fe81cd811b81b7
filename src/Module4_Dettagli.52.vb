' Builds a text report of the simplified Bishop iterations for one trial slip circle, picked by
' grid indices i and j, under load combination NC. Before iterating it adds the vertical loads on
' the wall region into one resultant, unless micropiles are active. Each pass loops over the
' slices and sums their resisting moments, then adds the downstream load, external forces,
' couples, micropiles and tie-backs, and divides by the driving moment from MRIB_Bishop. The new
' factor becomes the trial value for the next pass until two successive values differ by no more
' than the tolerance or the pass count exceeds the cap. It reads many module-level arrays and
' settings and also writes slice loads back into Q_Conci.
Imports VB = Microsoft.VisualBasic
Imports System.math
Partial Module Module4_Dettagli
    ''' <summary>
    ''' Shorthand for pi, used in every degree/radian conversion below (angle * PG / 180 and back
    ''' with 180 / PG).
    ''' </summary>
    Private Const PG As Double = Math.PI

    ''' <summary>
    ''' Returns the whole report as one CRLF-separated string. Slice geometry, weights, pore
    ''' pressures and centre data for circle (i, j) must already be filled. NC selects the factor
    ''' set: 1 and 2 use the A1/A2 sets, 3 the EQU set, and 4 to 7 the Csi2 factors with the seismic
    ''' coefficients. Combinations 4 and 6 scale vertical weights by (1 - Kv), and 5 and 7 by (1 +
    ''' Kv).
    ''' </summary>
    Public Function Scrivi_Iterazioni_BISHOP(ByVal i As Integer, ByVal j As Integer, ByVal NC As Integer) As String

        Dim Conta As Single
        Dim Tolleranza_Fs As Single
        Dim Fs_Prov As Single
        Dim Fs_New As Single
        Dim N As Integer
        Dim I_Freccia As Integer
        Dim M As Integer
        Dim a_T As Single
        Dim Altezza_Concio As Single
        Dim Larghezza_Concidente_Concio As Single
        Dim Larghezza_Effettiva_Concio As Single
        Dim Alfa As Single
        Dim N_Strato As Integer
        Dim Phi As Single
        Dim Coe As Single
        Dim Tan_M_Phi As Single
        Dim ExtraP_Tratto As Single
        Dim Peso_Concio As Single
        Dim La As Single
        Dim X_Acqua As Single
        Dim Y_Acqua As Single
        Dim A_Acqua As Single
        Dim Pap_Concio As Single
        Dim Ups_Concio As Single
        Dim ExtraU As Single
        Dim Modulo_ExtraP As Single
        Dim A1 As Integer
        Dim Fi_Freccia As Single
        Dim Fp_Freccia As Single
        Dim Fx_Freccia As Single
        Dim Fy_Freccia As Single
        Dim A_Freccia As Single
        Dim XX_Freccia As Single
        Dim XX_Freccia_Dx As Single
        Dim XXn_Freccia As Single
        Dim xo_Freccia As Single
        Dim MriB As Single
        Dim M_Peso_Concio As Single
        Dim Mfi_Concio As Single
        Dim Mup_Concio As Single
        Dim XP_Peso_Concio As Single
        Dim XP_Acqua As Single
        Dim XP_U_Concio_Dx As Single
        Dim Kh As Single
        Dim Kv As Single
        Dim Scrivi_TMP As String
        Dim Stringa As String
        Dim Col_Fs As Single
        Dim A1_Freccia As Single
        Dim MBi As Single
        Dim Rlm As Single
        Dim FVs As Single
        ' Fs_Prov is the trial factor used inside the slice terms. Starting at 1 means the first
        ' pass divides by the unmodified m-alpha term, and the tolerance decides when successive
        ' passes are close enough.
        Tolleranza_Fs = Tolleranza_Fs_Gstab
        Fs_Prov = 1
        Kv = kV_GSTAB
        Kh = kH_GSTAB

        Scrivi_TMP = ""
        Scrivi_TMP = Scrivi_TMP & vbCrLf
        Scrivi_TMP = Scrivi_TMP & vbCrLf
        Scrivi_TMP = Scrivi_TMP & "SINTESI ITERAZIONI DI CALCOLO PER LA SUPERFICIE CON Fs minimo        " & vbCrLf
        Scrivi_TMP = Scrivi_TMP & "=====================================================================" & vbCrLf

        ' The driving moment is computed once, because only the resisting side changes between
        ' passes, so MBi / MriB at the end of each pass is the new factor of safety.
        MriB = MRIB_Bishop(i, j, NC)

        ' Fx_Freccia collects the total vertical load on the wall footprint, later spread evenly
        ' over the slices beneath the wall. It is built once and reused unchanged in every pass.
        Fx_Freccia = 0
        'Calcolo la parte stabilizzante

        ' Calcolo l'area di influenza del muro
        A_Freccia = X(1, 2) - X(1, 1)

        'ESTERNE
        '=========================================================================================
        If i_micro = 1 Then
            ' With micropiles active every wall load term is skipped, so Fx_Freccia stays zero and
            ' slices under the wall later receive a zero distributed load instead of the wall
            ' resultant.
            GoTo MICROPALI_1
        End If
        For M = 1 To Nummat
            Col_Fs = P_Muro(i, j, M, NC)
            ' In combinations 4 to 7 each wall weight gets the seismic vertical scaling;
            ' combinations 1 to 3 use the value as returned.
            If NC = 4 Or NC = 6 Then Col_Fs = Col_Fs * (1 - Kv)
            If NC = 5 Or NC = 7 Then Col_Fs = Col_Fs * (1 + Kv)
            Fx_Freccia = Fx_Freccia + Col_Fs
        Next M

        'Forza derivante dal peso del terreno del paramento a monte del muro
        '-------------------------------------------------------------------
        For M = 1 To Num_Aree_Terreno
            ' Each branch overwrites Col_Fs, so exactly one of the three scalings applies to every
            ' soil mass for NC from 1 to 7.
            If NC < 4 Then Col_Fs = Massa_Terreno(M)
            If NC = 4 Or NC = 6 Then Col_Fs = Massa_Terreno(M) * (1 - Kv)
            If NC = 5 Or NC = 7 Then Col_Fs = Massa_Terreno(M) * (1 + Kv)
            Fx_Freccia = Fx_Freccia + Col_Fs
        Next M
        'Forza derivante dal peso del terreno del paramento anteriore del muro
        '-----------------------------------------------------------------------
        If Considera_Terreno_Anteriore = True And Considera_Terreno_Su_Fondazione = True Then
            For M = 1 To Num_Aree_TerrenoA
                If NC < 4 Then Col_Fs = Massa_TerrenoA(M)
                If NC = 4 Or NC = 6 Then Col_Fs = Massa_TerrenoA(M) * (1 - Kv)
                If NC = 5 Or NC = 7 Then Col_Fs = Massa_TerrenoA(M) * (1 + Kv)
                Fx_Freccia = Fx_Freccia + Col_Fs
            Next M
        End If

        'SOVRACCARICO 
        '-------------------------------------------------------------------------
        If Not (Sovra = 0) Then
            Col_Fs = Q1_Muro(i, j, NC)
            If NC = 4 Or NC = 6 Then Col_Fs = Col_Fs * (1 - Kv)
            If NC = 5 Or NC = 7 Then Col_Fs = Col_Fs * (1 + Kv)
            Fx_Freccia = Fx_Freccia + Col_Fs
            Col_Fs = Q2_Muro(i, j, NC)
            If NC = 4 Or NC = 6 Then Col_Fs = Col_Fs * (1 - Kv)
            If NC = 5 Or NC = 7 Then Col_Fs = Col_Fs * (1 + Kv)
            Fx_Freccia = Fx_Freccia + Col_Fs
        End If
        If Num_FY > 0 Then
            For I_Freccia = 1 To Num_FY
                ' This is the lever arm of the vertical force about the circle centre. The sign of
                ' FY times this arm chooses between the odd-numbered factors (product zero or
                ' positive) and the even-numbered ones (product negative). For example, FY = -10
                ' acting 3 m left of the centre gives -10 * -3 = 30, so the first group applies.
                Fp_Freccia = x_FY(I_Freccia) - X_Centro(i, j)
                'Coefficiente Amplificativo
                '-------------------------------------------------
                If FY(I_Freccia) * Fp_Freccia >= 0 Then
                    ' Each set starts from its fifth factor as the default and switches by force
                    ' type; type 3 maps back to that default.
                    If NC = 1 Then
                        A1_Freccia = A1_5
                        If Tipo_FY(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = A1_1
                        If Tipo_FY(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = A1_3
                        If Tipo_FY(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = A1_5
                        If Tipo_FY(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = A1_7
                    End If
                    If NC = 2 Then
                        A1_Freccia = A2_5
                        If Tipo_FY(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = A2_1
                        If Tipo_FY(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = A2_3
                        If Tipo_FY(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = A2_5
                        If Tipo_FY(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = A2_7
                    End If
                    If NC = 3 Then
                        A1_Freccia = EQU_5
                        If Tipo_FY(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = EQU_1
                        If Tipo_FY(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = EQU_3
                        If Tipo_FY(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = EQU_5
                        If Tipo_FY(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = EQU_7
                    End If
                    ' Seismic combinations use the per-force Csi2 value, but a type-3 force with a
                    ' non-negative product contributes nothing.
                    If NC > 3 Then
                        A1_Freccia = Csi2_FY(I_Freccia)
                        If Tipo_FY(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = 0
                    End If
                End If
                If FY(I_Freccia) * Fp_Freccia < 0 Then
                    If NC = 1 Then
                        A1_Freccia = A1_6
                        If Tipo_FY(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = A1_2
                        If Tipo_FY(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = A1_4
                        If Tipo_FY(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = A1_6
                        If Tipo_FY(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = A1_8
                    End If
                    If NC = 2 Then
                        A1_Freccia = A2_6
                        If Tipo_FY(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = A2_2
                        If Tipo_FY(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = A2_4
                        If Tipo_FY(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = A2_6
                        If Tipo_FY(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = A2_8
                    End If
                    If NC = 3 Then
                        A1_Freccia = EQU_6
                        If Tipo_FY(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = EQU_2
                        If Tipo_FY(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = EQU_4
                        If Tipo_FY(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = EQU_6
                        If Tipo_FY(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = EQU_8
                    End If
                    If NC > 3 Then
                        A1_Freccia = Csi2_FY(I_Freccia)
                    End If
                End If
                ' The factored force is subtracted, so a negative FY increases the wall resultant.
                Col_Fs = FY(I_Freccia) * A1_Freccia
                Fx_Freccia = Fx_Freccia - Col_Fs
            Next I_Freccia
        End If
MICROPALI_1:
        ' N counts passes and MBi is rebuilt from zero in each one. Only Fs_Prov, plus whatever
        ' was written into Q_Conci, carries over from one pass to the next.
        N = 0
        Do
            N = N + 1
            MBi = 0

            For M = 1 To NCONCI(i, j)
                ' Width and base rise come from consecutive base points, so index M - 1 reaches
                ' down to 0. Alfa is the base inclination, and the base length is width /
                ' cos(alfa).
                Larghezza_Concidente_Concio = XCONCI(i, j, M) - XCONCI(i, j, M - 1)
                Altezza_Concio = Y1CONCI(i, j, M) - Y1CONCI(i, j, M - 1)
                Alfa = Atan(Altezza_Concio / Larghezza_Concidente_Concio)
                Larghezza_Effettiva_Concio = Larghezza_Concidente_Concio / Cos(Alfa)
                ' Lavoro sugli strati 
                '---------------------------------------------------------------------
                N_Strato = N_Strato_Tratto(i, j, M, 1)
                ' Combinations 1, 4 and 5 read the first design parameter set of the layer at the
                ' slice base, the others the second set. An N_Strato of zero or less sends the
                ' slice to the foundation soil parameters.
                If (NC = 1 Or NC = 4 Or NC = 5) Then
                    If N_Strato > 0 Then
                        Phi = Phi_Strato_D1(N_Strato)
                        Coe = Coe_Strato_D1(N_Strato)
                    Else
                        ' Foundation friction is reduced on its tangent, not on the angle.
                        ' Phi_Base 35 with M1_1 = 1.25 gives tan 35 = 0.700, divided to 0.560,
                        ' back to about 29.3 degrees; cohesion is divided directly.
                        Phi = Atan(Tan(Phi_Base * PG / 180) / M1_1) * (180 / PG)
                        Coe = Coe_Base / M1_2
                    End If
                Else
                    If N_Strato > 0 Then
                        Phi = Phi_Strato_D2(N_Strato)
                        Coe = Coe_Strato_D2(N_Strato)
                    Else
                        Phi = Atan(Tan(Phi_Base * PG / 180) / M2_1) * (180 / PG)
                        Coe = Coe_Base / M2_2
                    End If
                End If
                ' Builds the m-alpha term cos(alfa) * (1 + tan(phi) * tan(alfa) / Fs). For phi 30,
                ' alfa 20 and Fs 1 this is 0.940 * (1 + 0.577 * 0.364), about 1.137. It depends on
                ' the trial Fs, which is why the whole slice loop is repeated.
                Tan_M_Phi = Tan(Phi * PG / 180) * Tan(Alfa)
                Tan_M_Phi = 1 + (Tan_M_Phi / Fs_Prov)
                Tan_M_Phi = Tan_M_Phi * Cos(Alfa)
                'Lavoro sulle Pressioni Interstiziali
                '------------------------------------------------------------------------
                Ups_Concio = Uc(i, j, M)
                ' Pore pressure receives the same seismic vertical scaling as the weights.
                If NC = 4 Or NC = 6 Then Ups_Concio = Ups_Concio * (1 - Kv)
                If NC = 5 Or NC = 7 Then Ups_Concio = Ups_Concio * (1 + Kv)


                'Lavoro sui pesi del Terreno
                '---------------------------------------------------------------------
                Pap_Concio = 0
                ' The slice weight is the sum of its Ntratti_Concio sub-strips, scaled afterwards
                ' for combinations 4 to 7.
                For A1 = 1 To Ntratti_Concio(i, j, M)
                    Pap_Concio = Pap_Concio + Peso_Tratto(i, j, M, A1)
                Next A1
                If NC = 4 Or NC = 6 Then Pap_Concio = Pap_Concio * (1 - Kv)
                If NC = 5 Or NC = 7 Then Pap_Concio = Pap_Concio * (1 + Kv)
                ' Modulo_ExtraP is the extra vertical load on the slice. The rules below overwrite
                ' it rather than add to it, so the last matching one wins among surcharge, wall
                ' resultant and downstream load.
                Modulo_ExtraP = 0
                If Sovra = 0 Then GoTo SAV_1
                ' Carichi esterni unificati
                If XCONCI(i, j, M - 1) < x2_Segm(N_Segmenti) - Tolleranza Then GoTo SAV_1
                ' The surcharge applies only to slices whose left edge is at or beyond the end of
                ' the last profile segment (within Tolleranza), and its value is read from
                ' Q_Conci.
                Col_Fs = Q_Conci(i, j, M, NC)
                If NC = 4 Or NC = 6 Then Col_Fs = Col_Fs * (1 - Kv)
                If NC = 5 Or NC = 7 Then Col_Fs = Col_Fs * (1 + Kv)
                Modulo_ExtraP = Col_Fs
SAV_1:

                'Qui posso introdurre un sovraccarico unificato
                If XCONCI(i, j, M - 1) >= X(1, 1) - Tolleranza And XCONCI(i, j, M) <= X(1, 2) + Tolleranza Then
                    ' Slices lying wholly inside the wall span, with tolerance on both sides, get
                    ' the wall resultant in proportion to their width. A resultant of 120 over a 4
                    ' m wall on a 0.5 m slice gives 15.
                    Modulo_ExtraP = Fx_Freccia / A_Freccia * Larghezza_Concidente_Concio
                End If
                ' The downstream load factor is chosen by combination, by the sign of QValle and
                ' by its type. The fifth factor of the set is the default for NC 1 to 3, and
                ' CSI2(3) for the seismic combinations.
                If QValle = 0 Then GoTo SAV_2
                If NC = 1 Then
                    A1_Freccia = A1_5
                    If QValle < 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = A1_2
                        If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = A1_4
                        If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = A1_6
                        If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = A1_8
                    End If
                    If QValle > 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = A1_1
                        If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = A1_3
                        If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = A1_5
                        If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = A1_7
                    End If
                End If
                If NC = 2 Then
                    A1_Freccia = A2_5
                    If QValle < 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = A2_2
                        If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = A2_4
                        If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = A2_6
                        If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = A2_8
                    End If
                    If QValle > 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = A2_1
                        If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = A2_3
                        If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = A2_5
                        If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = A2_7
                    End If
                End If
                If NC = 3 Then
                    A1_Freccia = EQU_5
                    If QValle < 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = EQU_2
                        If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = EQU_4
                        If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = EQU_6
                        If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = EQU_8
                    End If
                    If QValle > 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = EQU_1
                        If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = EQU_3
                        If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = EQU_5
                        If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = EQU_7
                    End If
                End If
                If NC > 3 Then
                    A1_Freccia = CSI2(3)
                    If QValle < 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = Csi2_QValle
                        If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = Csi2_QValle
                        If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = Csi2_QValle
                        If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = Csi2_QValle
                    End If
                    If QValle > 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = Csi2_QValle
                        If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = Csi2_QValle
                        ' A positive type-3 downstream load is dropped in seismic combinations.
                        If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = 0
                        If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = Csi2_QValle
                    End If
                End If
                ' Here the seismic scaling goes on the factor and depends on the load sign. A
                ' positive load is reduced in combinations 4 and 6 and increased in 5 and 7; a
                ' negative load is treated the other way round.
                If NC = 4 Or NC = 6 Then
                    If QValle > 0 Then A1_Freccia = A1_Freccia * (1 - Kv)
                    If QValle < 0 Then A1_Freccia = A1_Freccia * (1 + Kv)
                End If
                If NC = 5 Or NC = 7 Then
                    If QValle > 0 Then A1_Freccia = A1_Freccia * (1 + Kv)
                    If QValle < 0 Then A1_Freccia = A1_Freccia * (1 - Kv)
                End If
                ' A zero factor leaves Modulo_ExtraP as set by the earlier rules.
                If A1_Freccia = 0 Then GoTo SAV_2
                ' Only slices whose right edge is at or before the wall start take the downstream
                ' load. The result is stored into Q_Conci(i, j, M, NC), so it remains there for
                ' later passes and after return.
                If XCONCI(i, j, M) <= X(1, 1) + Tolleranza Then
                    Larghezza_Concidente_Concio = XCONCI(i, j, M) - XCONCI(i, j, M - 1)
                    Modulo_ExtraP = QValle * A1_Freccia * Larghezza_Concidente_Concio
                    Q_Conci(i, j, M, NC) = Modulo_ExtraP

                End If
SAV_2:
                ' Total vertical load on the slice before the Bishop correction.
                Peso_Concio = Pap_Concio + Modulo_ExtraP
                ' Calcolo della pressione interstiziali
                '--------------------------------
                Peso_Concio = Peso_Concio - Larghezza_Concidente_Concio * Tan(Alfa) / Fs_Prov * (Coe - Ups_Concio * Tan(Phi * PG / 180))
                Peso_Concio = Peso_Concio / Tan_M_Phi
                ' The slice's resisting moment is (N - u * base length) * tan(phi) + c * base
                ' length, multiplied by the circle radius R_Centro.
                Mfi_Concio = ((Peso_Concio - Ups_Concio * Larghezza_Effettiva_Concio) * Tan(Phi * PG / 180) + Coe * Larghezza_Effettiva_Concio) * R_Centro(i, j)
                MBi = MBi + Mfi_Concio
            Next M


            'ESTERNO VALLE



            If QValle = 0 Then GoTo SAV_4
            ' The downstream strip outside the slices counts only when XA_Centro lies left of x =
            ' 0 by more than the tolerance. Its factor selection repeats the per-slice rules.
            If XA_Centro(i, j) >= (0 - Tolleranza) Then GoTo SAV_4
            If NC = 1 Then
                A1_Freccia = A1_5
                If QValle < 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = A1_2
                    If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = A1_4
                    If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = A1_6
                    If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = A1_8
                End If
                If QValle > 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = A1_1
                    If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = A1_3
                    If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = A1_5
                    If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = A1_7
                End If
            End If
            If NC = 2 Then
                A1_Freccia = A2_5
                If QValle < 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = A2_2
                    If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = A2_4
                    If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = A2_6
                    If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = A2_8
                End If
                If QValle > 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = A2_1
                    If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = A2_3
                    If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = A2_5
                    If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = A2_7
                End If
            End If
            If NC = 3 Then
                A1_Freccia = EQU_5
                If QValle < 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = EQU_2
                    If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = EQU_4
                    If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = EQU_6
                    If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = EQU_8
                End If
                If QValle > 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = EQU_1
                    If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = EQU_3
                    If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = EQU_5
                    If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = EQU_7
                End If
            End If
            If NC > 3 Then
                A1_Freccia = CSI2(3)
                If QValle < 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = Csi2_QValle
                    If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = Csi2_QValle
                    If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = Csi2_QValle
                    If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = Csi2_QValle
                End If
                If QValle > 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then A1_Freccia = Csi2_QValle
                    If Tipo_QValle = Tipo_Forza(2) Then A1_Freccia = Csi2_QValle
                    If Tipo_QValle = Tipo_Forza(3) Then A1_Freccia = 0
                    If Tipo_QValle = Tipo_Forza(4) Then A1_Freccia = Csi2_QValle
                End If
            End If
            ' A zero factor means this strip adds nothing.
            If A1_Freccia = 0 Then GoTo SAV_4
            ' This time the seismic scaling goes on the load itself rather than on the factor,
            ' with the same sign rules as before.
            XX_Freccia = QValle
            If NC = 4 Or NC = 6 Then
                If QValle > 0 Then XX_Freccia = XX_Freccia * (1 - Kv)
                If QValle < 0 Then XX_Freccia = XX_Freccia * (1 + Kv)
            End If
            If NC = 5 Or NC = 7 Then
                If QValle > 0 Then XX_Freccia = XX_Freccia * (1 + Kv)
                If QValle < 0 Then XX_Freccia = XX_Freccia * (1 - Kv)
            End If
            ' The strip runs from XA_Centro to x = 0, so its width is |XA_Centro|. XA_Centro = -3
            ' with load 10 and factor 1.3 gives 39.
            Larghezza_Concidente_Concio = Abs(0 - XA_Centro(i, j))
            Modulo_ExtraP = XX_Freccia * A1_Freccia * Larghezza_Concidente_Concio
            ' In seismic combinations the strip's horizontal inertia, Kh times its unscaled
            ' factored load, reduces the resisting moment with arm Y_Centro.
            ExtraU = 0
            If NC > 3 Then
                ExtraU = Abs(QValle * A1_Freccia * Larghezza_Concidente_Concio * Kh)
            End If
            ' The weight arm is X_Centro plus half the strip width; Y_Acqua is reused here as
            ' scratch for the vertical arm.
            XP_Peso_Concio = X_Centro(i, j) + Larghezza_Concidente_Concio / 2
            Y_Acqua = Y_Centro(i, j)
            MBi = MBi + Modulo_ExtraP * XP_Peso_Concio
            MBi = MBi - ExtraU * Y_Acqua
SAV_4:
            If Num_FX > 0 Then
                ' Forze Esterne dipendenti da x
                '------------------------------------------------
                For I_Freccia = 1 To Num_FX
                    ' The arm is the centre height above the force line. Only forces whose product
                    ' FX * arm is zero or positive add to the resisting moment, as an absolute
                    ' value times the factor.
                    Fp_Freccia = Y_Centro(i, j) - y_FX(I_Freccia)
                    If FX(I_Freccia) * Fp_Freccia >= 0 Then
                        If NC = 1 Then
                            A1_Freccia = A1_5
                            If Tipo_FX(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = A1_1
                            If Tipo_FX(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = A1_3
                            If Tipo_FX(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = A1_5
                            If Tipo_FX(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = A1_7
                        End If
                        If NC = 2 Then
                            A1_Freccia = A2_5
                            If Tipo_FX(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = A2_1
                            If Tipo_FX(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = A2_3
                            If Tipo_FX(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = A2_5
                            If Tipo_FX(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = A2_7
                        End If
                        If NC = 3 Then
                            A1_Freccia = EQU_5
                            If Tipo_FX(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = EQU_1
                            If Tipo_FX(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = EQU_3
                            If Tipo_FX(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = EQU_5
                            If Tipo_FX(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = EQU_7
                        End If
                        If NC > 3 Then
                            A1_Freccia = Csi2_FX(I_Freccia)
                            If Tipo_FX(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = 0
                        End If
                        MBi = MBi + Abs(FX(I_Freccia) * Fp_Freccia) * A1_Freccia
                    End If
                Next I_Freccia
            End If

            ' Vertical forces follow the same rule with a horizontal arm, so forces with a
            ' negative product are left out of MBi.
            If Num_FY > 0 Then
                For I_Freccia = 1 To Num_FY
                    Fp_Freccia = x_FY(I_Freccia) - X_Centro(i, j)
                    If FY(I_Freccia) * Fp_Freccia >= 0 Then
                        If NC = 1 Then
                            A1_Freccia = A1_5
                            If Tipo_FY(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = A1_1
                            If Tipo_FY(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = A1_3
                            If Tipo_FY(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = A1_5
                            If Tipo_FY(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = A1_7
                        End If
                        If NC = 2 Then
                            A1_Freccia = A2_5
                            If Tipo_FY(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = A2_1
                            If Tipo_FY(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = A2_3
                            If Tipo_FY(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = A2_5
                            If Tipo_FY(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = A2_7
                        End If
                        If NC = 3 Then
                            A1_Freccia = EQU_5
                            If Tipo_FY(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = EQU_1
                            If Tipo_FY(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = EQU_3
                            If Tipo_FY(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = EQU_5
                            If Tipo_FY(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = EQU_7
                        End If
                        If NC > 3 Then
                            A1_Freccia = Csi2_FY(I_Freccia)
                            If Tipo_FY(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = 0
                        End If
                        MBi = MBi + Abs(FY(I_Freccia) * Fp_Freccia) * A1_Freccia
                    End If
                Next I_Freccia
            End If
            ' Applied couples count only when zero or negative, and are added as their magnitude
            ' times the factor.
            If Num_Ce > 0 Then
                For I_Freccia = 1 To Num_Ce
                    If Ce(I_Freccia) <= 0 Then
                        If NC = 1 Then
                            A1_Freccia = A1_5
                            If Tipo_Ce(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = A1_1
                            If Tipo_Ce(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = A1_3
                            If Tipo_Ce(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = A1_5
                            If Tipo_Ce(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = A1_7
                        End If
                        If NC = 2 Then
                            A1_Freccia = A2_5
                            If Tipo_Ce(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = A2_1
                            If Tipo_Ce(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = A2_3
                            If Tipo_Ce(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = A2_5
                            If Tipo_Ce(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = A2_7
                        End If
                        If NC = 3 Then
                            A1_Freccia = EQU_5
                            If Tipo_Ce(I_Freccia) = Tipo_Forza(1) Then A1_Freccia = EQU_1
                            If Tipo_Ce(I_Freccia) = Tipo_Forza(2) Then A1_Freccia = EQU_3
                            If Tipo_Ce(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = EQU_5
                            If Tipo_Ce(I_Freccia) = Tipo_Forza(4) Then A1_Freccia = EQU_7
                        End If
                        If NC > 3 Then
                            A1_Freccia = Csi2_Ce(I_Freccia)
                            If Tipo_Ce(I_Freccia) = Tipo_Forza(3) Then A1_Freccia = 0
                        End If
                        MBi = MBi + Abs(Ce(I_Freccia)) * A1_Freccia
                    End If
                Next I_Freccia
            End If
            ' Caratteristiche forze resistenti
            '======================================================================
            If i_micro = 1 Then
                ' The micropile factor from Rlat_Pali depends on the combination: index 1 for NC
                ' 1, 4 and 5, index 2 for 2 and 3, and index 3 for 6 and 7.
                If NC = 1 Then Rlm = Rlat_Pali(1)
                If NC = 2 Or NC = 3 Then Rlm = Rlat_Pali(2)
                If NC = 4 Or NC = 5 Then Rlm = Rlat_Pali(1)
                If NC = 6 Or NC = 7 Then Rlm = Rlat_Pali(3)
                ' Characteristic shear is divided by the factor, then multiplied by (1 / iv_Micro
                ' + 1 / im_Micro). With 100, 1.25 and both values 2 this is 80 * (0.5 + 0.5) = 80,
                ' and with Y_Centro 10 the added moment is 800.
                Dim Rk_Perno As Single = Rk_Taglio_Palo_Valle / Rlm
                Rk_Perno = Rk_Perno * (1 / iv_Micro + 1 / im_Micro)
                Y_Acqua = Y_Centro(i, j) - 0
                FVs = Rk_Perno * Y_Acqua
                MBi = MBi + FVs

            End If

            If i_tiranti = 1 Then
                Dim Rk_Tir As Single
                Dim seno_Alfa_Tir As Single = 0
                Dim Coseno_Alfa_Tir As Single = 0
                seno_Alfa_Tir = Sin(alpha_Tir * PG / 180)
                Coseno_Alfa_Tir = Cos(alpha_Tir * PG / 180)
                ' Capacity is divided by the partial factor for the chosen tendon type and then by
                ' int_Tir. Its moment about the centre uses the horizontal component with the
                ' vertical offset from (xo_Tir, yo_Tir) and the vertical component with the
                ' horizontal offset.
                If TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1) Then Rlm = R_Tiranti(1, 1) Else Rlm = R_Tiranti(2, 1)
                Rk_Tir = Rk_Tirante / Rlm
                Rk_Tir = Rk_Tir / int_Tir
                XP_Peso_Concio = X_Centro(i, j) - xo_Tir
                Y_Acqua = Y_Centro(i, j) - yo_Tir
                FVs = Rk_Tir * Coseno_Alfa_Tir * Y_Acqua + Rk_Tir * seno_Alfa_Tir * XP_Peso_Concio
                MBi = MBi + FVs
            End If

            ' New factor of safety for this pass.
            Fs_New = MBi / MriB

            ' Past the cap the report returns without this pass's line or the convergence footer,
            ' so at most NMax_Iterazioni passes are listed.
            If N > NMax_Iterazioni Then GoTo SAV_Fs_BISHOP

            Scrivi_TMP = Scrivi_TMP & "Iterazione n. " & Format(N, "00") & ":     Fs = "
            ' The value is formatted to three decimals, left-padded to six characters, and given a
            ' dot at the fourth-from-last place whatever the locale. With a comma locale, 1.2345
            ' becomes 1,235, padded to " 1,235", then " 1.235".
            Stringa = Format(Fs_New, "#0.000")
            If Len(Stringa) < 6 Then Stringa = StrDup(6 - Len(Stringa), " ") & Stringa
            Mid$(Stringa, Len(Stringa) - 3, 1) = "."
            ' The demo build hides the value but still iterates to convergence.
            If Versione_DEMO = 1 Then
                Stringa = "   -  "
            End If
            Scrivi_TMP = Scrivi_TMP & Stringa & vbCrLf
            ' The loop stops when two successive factors differ by no more than the tolerance;
            ' otherwise the new value becomes the trial factor for the next pass.
            If Not (Abs(Fs_New - Fs_Prov) > Tolleranza_Fs) Then Exit Do
            Fs_Prov = Fs_New
        Loop
        Scrivi_TMP = Scrivi_TMP & "---------------------------------" & vbCrLf
        ' Stringa still holds the last formatted value, or the demo mask.
        Scrivi_TMP = Scrivi_TMP & "Fs a convergenza:     Fs = " & Stringa & vbCrLf
SAV_Fs_BISHOP:
        ' Both the normal exit and the iteration cap reach here, and the report is returned as
        ' built so far.
        Scrivi_Iterazioni_BISHOP = Scrivi_TMP
    End Function

End Module
