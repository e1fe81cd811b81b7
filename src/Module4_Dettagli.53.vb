' Builds the text report of the iterative safety-factor calculation for one trial slip surface,
' indexed (i, j), under load combination NC. It first sums a factored foundation load from
' material weights, soil areas, the rear surcharge and the structure's vertical forces, and later
' spreads that load evenly over the slices lying under the foundation base. Each pass of the loop
' recomputes every slice's base normal force with the current safety factor, sums resisting and
' driving terms, adds external horizontal forces and the micropile and tieback resistance, and
' takes their ratio as the new factor. The loop stops when two successive factors differ by no
' more than the tolerance, or when the iteration cap is passed, and each reported pass appends one
' formatted line to the returned string. All geometry, loads and partial factors are read from
' module-level arrays and values, which must be filled before the call.
Imports System.Math

Partial Module Module4_Dettagli


    ''' <summary>
    ''' Returns the report text for surface (i, j); NC selects the factor set: 1 uses the A1
    ''' factors, 2 the A2 factors, 3 the EQU factors and 4 or more the CSI2/Csi2 factors, while 4
    ''' and 6 scale vertical loads by (1 - kv) and 5 and 7 by (1 + kv).
    ''' </summary>
    Public Function Scrivi_Iterazioni_JANBU(ByVal i As Integer, ByVal j As Integer, ByVal NC As Integer) As String


        Dim phi_Mat As Single, phi As Single, pt As Single
        Dim kv As Single, kh As Single
        Dim pu As Single, Tolleranza_Loc As Single
        Dim num_stringa As String
        Dim Tang As Single, Fi_gstab As Single, cdt As Single
        Dim Dist_Y_gstab As Single
        Dim Hy_Concio As Single
        Dim As_concio As Single
        Dim Numeratore As Single, Denominatore As Single, FS_Iter As Single, cf As Single
        Dim ip As Integer
        Dim X_sovra1 As Single, X_sovra2 As Single
        Dim Ds As Single, Peso_size As Single, Dist_Rd_Centro As Single
        Dim i_iter As Integer
        Dim i_Str_C As Integer, angol_concio As Single
        Dim Uw As Single, Weff As Single, Qs1 As Single


        ' Largest change in Fs between two passes that still counts as converged.
        Tolleranza_Loc = Tolleranza_Fs_Gstab
        ' cf is the safety factor fed into the slice equations; the first pass uses 1, and each
        ' later pass uses the previous result.
        cf = 1
        ' kv only scales vertical loads, weights and pore pressures by (1 - kv) or (1 + kv); kh
        ' multiplies the unscaled weights to give horizontal terms in the denominator.
        kv = kV_GSTAB
        kh = kH_GSTAB

        ' The header is written before any computation, so an early return by the iteration cap
        ' still yields a titled report.
        num_stringa = ""
        num_stringa &= vbCrLf
        num_stringa &= vbCrLf
        num_stringa &= "SINTESI ITERAZIONI DI CALCOLO PER LA SUPERFICIE CON Fs minimo        " & vbCrLf
        num_stringa &= "=====================================================================" & vbCrLf


        ' Peso_Pals collects the net vertical load that is later divided by lung_base and applied
        ' to the slices under the base.
        Dim Peso_Pals As Single = 0
        Dim lung_base As Single
        ' Base width between the two x coordinates of the first row of X; it is the divisor that
        ' turns Peso_Pals into a load per unit length.
        lung_base = X(1, 2) - X(1, 1)

        ' Each material weight is factored according to the sign of its moment about the centre
        ' abscissa X_Centro(i, j).
        For ip = 1 To Nummat
            ' Lever arm: positive when the material centroid lies right of the centre, so a
            ' positive weight there gives Ds >= 0.
            Dist_Rd_Centro = (Xg_mat(ip) - X_Centro(i, j))
            Peso_size = Peso_mat(ip)
            Ds = Peso_size * Dist_Rd_Centro
            ' Non-negative moments take the even-numbered factor of the type (A1_2, A1_4, A1_6,
            ' A1_8) and negative moments the odd one; a type matching none of Tipo_Forza(1..4)
            ' keeps the A1_2 fallback.
            If NC = 1 Then
                phi_Mat = A1_2
                If Tipo_Mat(ip) = Tipo_Forza(1) And Ds >= 0 Then phi_Mat = A1_2
                If Tipo_Mat(ip) = Tipo_Forza(2) And Ds >= 0 Then phi_Mat = A1_4
                If Tipo_Mat(ip) = Tipo_Forza(3) And Ds >= 0 Then phi_Mat = A1_6
                If Tipo_Mat(ip) = Tipo_Forza(4) And Ds >= 0 Then phi_Mat = A1_8
                If Tipo_Mat(ip) = Tipo_Forza(1) And Ds < 0 Then phi_Mat = A1_1
                If Tipo_Mat(ip) = Tipo_Forza(2) And Ds < 0 Then phi_Mat = A1_3
                If Tipo_Mat(ip) = Tipo_Forza(3) And Ds < 0 Then phi_Mat = A1_5
                If Tipo_Mat(ip) = Tipo_Forza(4) And Ds < 0 Then phi_Mat = A1_7
            End If
            ' Same even/odd rule with the A2 factors.
            If NC = 2 Then
                phi_Mat = A2_2
                If Tipo_Mat(ip) = Tipo_Forza(1) And Ds >= 0 Then phi_Mat = A2_2
                If Tipo_Mat(ip) = Tipo_Forza(2) And Ds >= 0 Then phi_Mat = A2_4
                If Tipo_Mat(ip) = Tipo_Forza(3) And Ds >= 0 Then phi_Mat = A2_6
                If Tipo_Mat(ip) = Tipo_Forza(4) And Ds >= 0 Then phi_Mat = A2_8
                If Tipo_Mat(ip) = Tipo_Forza(1) And Ds < 0 Then phi_Mat = A2_1
                If Tipo_Mat(ip) = Tipo_Forza(2) And Ds < 0 Then phi_Mat = A2_3
                If Tipo_Mat(ip) = Tipo_Forza(3) And Ds < 0 Then phi_Mat = A2_5
                If Tipo_Mat(ip) = Tipo_Forza(4) And Ds < 0 Then phi_Mat = A2_7
            End If
            ' Same even/odd rule with the EQU factors.
            If NC = 3 Then
                phi_Mat = EQU_2
                If Tipo_Mat(ip) = Tipo_Forza(1) And Ds >= 0 Then phi_Mat = EQU_2
                If Tipo_Mat(ip) = Tipo_Forza(2) And Ds >= 0 Then phi_Mat = EQU_4
                If Tipo_Mat(ip) = Tipo_Forza(3) And Ds >= 0 Then phi_Mat = EQU_6
                If Tipo_Mat(ip) = Tipo_Forza(4) And Ds >= 0 Then phi_Mat = EQU_8
                If Tipo_Mat(ip) = Tipo_Forza(1) And Ds < 0 Then phi_Mat = EQU_1
                If Tipo_Mat(ip) = Tipo_Forza(2) And Ds < 0 Then phi_Mat = EQU_3
                If Tipo_Mat(ip) = Tipo_Forza(3) And Ds < 0 Then phi_Mat = EQU_5
                If Tipo_Mat(ip) = Tipo_Forza(4) And Ds < 0 Then phi_Mat = EQU_7
            End If
            ' Combinations 4 and above take CSI2 by type whatever the moment sign, except type 3
            ' with a negative moment, which contributes nothing.
            If NC >= 4 Then
                phi_Mat = CSI2(1)
                If Tipo_Mat(ip) = Tipo_Forza(1) And Ds >= 0 Then phi_Mat = CSI2(1)
                If Tipo_Mat(ip) = Tipo_Forza(2) And Ds >= 0 Then phi_Mat = CSI2(2)
                If Tipo_Mat(ip) = Tipo_Forza(3) And Ds >= 0 Then phi_Mat = CSI2(3)
                If Tipo_Mat(ip) = Tipo_Forza(4) And Ds >= 0 Then phi_Mat = CSI2(4)
                If Tipo_Mat(ip) = Tipo_Forza(1) And Ds < 0 Then phi_Mat = CSI2(1)
                If Tipo_Mat(ip) = Tipo_Forza(2) And Ds < 0 Then phi_Mat = CSI2(2)
                If Tipo_Mat(ip) = Tipo_Forza(3) And Ds < 0 Then phi_Mat = 0
                If Tipo_Mat(ip) = Tipo_Forza(4) And Ds < 0 Then phi_Mat = CSI2(4)
            End If
            '===============================================
            If NC < 4 Then Peso_size = Peso_mat(ip) * phi_Mat
            ' Example: weight 100, phi_Mat 1, kv 0.05 adds 95 under combination 4 or 6 and 105
            ' under 5 or 7.
            If (NC = 4 Or NC = 6) Then Peso_size = Peso_mat(ip) * phi_Mat * (1 - kv)
            If (NC = 5 Or NC = 7) Then Peso_size = Peso_mat(ip) * phi_Mat * (1 + kv)
            Peso_Pals += Peso_size
        Next

        Dim ig As Integer
        ' Soil areas receive no partial factor, only the seismic vertical scaling.
        For ig = 1 To Num_Aree_Terreno
            If NC < 4 Then Peso_size = Massa_Terreno(ig)
            If (NC = 4 Or NC = 6) Then Peso_size = Massa_Terreno(ig) * (1 - kv)
            If (NC = 5 Or NC = 7) Then Peso_size = Massa_Terreno(ig) * (1 + kv)
            Peso_Pals += Peso_size
        Next

        ' Front soil counts only when both flags are set.
        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then

            For ig = 1 To Num_Aree_TerrenoA
                If NC < 4 Then Peso_size = Massa_TerrenoA(ig)
                If (NC = 4 Or NC = 6) Then Peso_size = Massa_TerrenoA(ig) * (1 - kv)
                If (NC = 5 Or NC = 7) Then Peso_size = Massa_TerrenoA(ig) * (1 + kv)
                Peso_Pals += Peso_size
            Next
        End If

        '=============================================================================
        ' INSERISCE EFFETTO SOVRACCARICHI A TERGO MURO (SOVRA) 
        '=============================================================================

        '===============    Sovraccarico posteriore

        If Sovra = 0 Then

        Else

            ' The surcharge strip runs from the left end of the top layer to the right end of the
            ' last segment.
            X_sovra1 = Estremo_SX_Strato(Numstrati).X        ' coordinata x estremo a sx del sovraccarico
            X_sovra2 = X2_Segm(N_Segmenti)       ' coordinata x estremo a dx del sovraccarico
            Dim ampiezza As Double = Abs(X_sovra1 - X_sovra2)
            ' A strip narrower than the tolerance is ignored, and the code jumps straight to the
            ' structure forces.
            If ampiezza <= Tolleranza Then GoTo uscita_1

            ' The whole strip lies on one side of the centre (with a tolerance band); the later
            ' straddling test is the exact complement, so exactly one of the two blocks runs.
            If X_sovra1 >= X_Centro(i, j) - Tolleranza Or X_sovra2 <= X_Centro(i, j) + Tolleranza Then

                Tang = X_sovra2 - X_sovra1                              ' proiezione sovraccarico su asse x
                ' Lever arm from the strip midpoint to the centre; its sign together with the
                ' load's sign chooses the factor below.
                Dist_Y_gstab = ((X_sovra2 + X_sovra1) / 2) - X_Centro(i, j)
                Peso_size = Sovra * Tang
                Ds = Peso_size * Dist_Y_gstab
                ' Same even/odd choice as for materials, but an unmatched type falls back to the
                ' type-3 factor of the set.
                If NC = 1 Then
                    phi = A1_6
                    If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = A1_2
                    If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = A1_4
                    If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = A1_6
                    If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = A1_8
                    If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = A1_1
                    If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = A1_3
                    If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = A1_5
                    If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = A1_7
                End If
                If NC = 2 Then
                    phi = A2_6
                    If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = A2_2
                    If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = A2_4
                    If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = A2_6
                    If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = A2_8
                    If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = A2_1
                    If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = A2_3
                    If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = A2_5
                    If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = A2_7
                End If
                If NC = 3 Then
                    phi = EQU_6
                    If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = EQU_2
                    If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = EQU_4
                    If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = EQU_6
                    If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = EQU_8
                    If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = EQU_1
                    If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = EQU_3
                    If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = EQU_5
                    If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = EQU_7
                End If
                ' In combinations 4 and above any matched type takes Csi2_Sovra, type 3 with a
                ' negative moment takes 0, and an unmatched type falls back to CSI2(3).
                If NC >= 4 Then
                    phi = CSI2(3)
                    If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = 0
                    If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = Csi2_Sovra
                End If
                ' Factored strip load = surcharge intensity × factor × projected width, then the
                ' seismic vertical scaling.
                If NC < 4 Then Peso_size = Sovra * phi * Tang
                If (NC = 4 Or NC = 6) Then Peso_size = Sovra * phi * Tang * (1 - kv)
                If (NC = 5 Or NC = 7) Then Peso_size = Sovra * phi * Tang * (1 + kv)
                Peso_Pals += Peso_size
            End If

            ' A strip straddling the centre is split there, so each part gets the factor matching
            ' its own moment sign.
            If X_sovra1 < X_Centro(i, j) - Tolleranza And X_sovra2 > X_Centro(i, j) + Tolleranza Then
                Tang = X_Centro(i, j) - X_sovra1
                ' Left part: midpoint lever arm, always negative; e.g. strip 2..8 with centre 5
                ' gives width 3 and arm (5+2)/2-5 = -1.5.
                Dist_Y_gstab = (X_Centro(i, j) + X_sovra1) / 2 - X_Centro(i, j)
                Peso_size = Sovra * Tang
                Ds = Peso_size * Dist_Y_gstab
                If NC = 1 Then
                    phi = A1_6
                    If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = A1_2
                    If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = A1_4
                    If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = A1_6
                    If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = A1_8
                    If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = A1_1
                    If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = A1_3
                    If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = A1_5
                    If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = A1_7
                End If
                If NC = 2 Then
                    phi = A2_6
                    If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = A2_2
                    If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = A2_4
                    If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = A2_6
                    If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = A2_8
                    If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = A2_1
                    If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = A2_3
                    If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = A2_5
                    If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = A2_7
                End If
                If NC = 3 Then
                    phi = EQU_6
                    If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = EQU_2
                    If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = EQU_4
                    If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = EQU_6
                    If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = EQU_8
                    If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = EQU_1
                    If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = EQU_3
                    If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = EQU_5
                    If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = EQU_7
                End If
                If NC >= 4 Then
                    phi = CSI2(3)
                    If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = 0
                    If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = Csi2_Sovra
                End If
                If NC < 4 Then Peso_size = Sovra * phi * Tang
                If (NC = 4 Or NC = 6) Then Peso_size = Sovra * phi * Tang * (1 - kv)
                If (NC = 5 Or NC = 7) Then Peso_size = Sovra * phi * Tang * (1 + kv)
                Peso_Pals += Peso_size
                ' Right part from the centre to the right end; with the same numbers width 3 and
                ' arm (5+8)/2-5 = +1.5.
                Tang = X_sovra2 - X_Centro(i, j)
                Dist_Y_gstab = (X_Centro(i, j) + X_sovra2) / 2 - X_Centro(i, j)
                Peso_size = Sovra * Tang
                Ds = Peso_size * Dist_Y_gstab
                If NC = 1 Then
                    phi = A1_6
                    If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = A1_2
                    If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = A1_4
                    If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = A1_6
                    If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = A1_8
                    If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = A1_1
                    If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = A1_3
                    If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = A1_5
                    If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = A1_7
                End If
                If NC = 2 Then
                    phi = A2_6
                    If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = A2_2
                    If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = A2_4
                    If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = A2_6
                    If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = A2_8
                    If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = A2_1
                    If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = A2_3
                    If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = A2_5
                    If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = A2_7
                End If
                If NC = 3 Then
                    phi = EQU_6
                    If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = EQU_2
                    If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = EQU_4
                    If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = EQU_6
                    If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = EQU_8
                    If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = EQU_1
                    If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = EQU_3
                    If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = EQU_5
                    If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = EQU_7
                End If
                If NC >= 4 Then
                    phi = CSI2(3)
                    If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = Csi2_Sovra
                    If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = 0
                    If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = Csi2_Sovra
                End If
                If NC < 4 Then Peso_size = Sovra * phi * Tang
                If (NC = 4 Or NC = 6) Then Peso_size = Sovra * phi * Tang * (1 - kv)
                If (NC = 5 Or NC = 7) Then Peso_size = Sovra * phi * Tang * (1 + kv)
                Peso_Pals += Peso_size
            End If

        End If
' Jump target for a zero-width surcharge.
uscita_1:
        '=============================================================================
        ' INSERISCE EFFETTO FY e FX Dalla Struttura (si assume FX agente sulla sezione di sinistra)
        '=============================================================================

        If Num_FY > 0 Then
            ' Vertical forces from the structure, each factored by the sign of its moment about
            ' the centre.
            For ip = 1 To Num_FY
                ' Lever arm of the force's application point from the centre.
                Dist_Rd_Centro = x_FY(ip) - X_Centro(i, j)
                ' Here a non-negative moment takes the odd-numbered factors and a negative one the
                ' even-numbered factors, the reverse of the weight pairing; an unmatched type
                ' falls back to the type-3 factor.
                If FY(ip) * Dist_Rd_Centro >= 0 Then
                    If NC = 1 Then
                        phi = A1_5
                        If Tipo_FY(ip) = Tipo_Forza(1) Then phi = A1_1
                        If Tipo_FY(ip) = Tipo_Forza(2) Then phi = A1_3
                        If Tipo_FY(ip) = Tipo_Forza(3) Then phi = A1_5
                        If Tipo_FY(ip) = Tipo_Forza(4) Then phi = A1_7
                    End If
                    If NC = 2 Then
                        phi = A2_5
                        If Tipo_FY(ip) = Tipo_Forza(1) Then phi = A2_1
                        If Tipo_FY(ip) = Tipo_Forza(2) Then phi = A2_3
                        If Tipo_FY(ip) = Tipo_Forza(3) Then phi = A2_5
                        If Tipo_FY(ip) = Tipo_Forza(4) Then phi = A2_7
                    End If
                    If NC = 3 Then
                        phi = EQU_5
                        If Tipo_FY(ip) = Tipo_Forza(1) Then phi = EQU_1
                        If Tipo_FY(ip) = Tipo_Forza(2) Then phi = EQU_3
                        If Tipo_FY(ip) = Tipo_Forza(3) Then phi = EQU_5
                        If Tipo_FY(ip) = Tipo_Forza(4) Then phi = EQU_7
                    End If
                    ' Combinations above 3 use the force's own Csi2_FY, zeroed for type 3 only in
                    ' this non-negative-moment branch.
                    If NC > 3 Then
                        phi = Csi2_FY(ip)
                        If Tipo_FY(ip) = Tipo_Forza(3) Then phi = 0
                    End If
                End If
                If FY(ip) * Dist_Rd_Centro < 0 Then
                    If NC = 1 Then
                        phi = A1_6
                        If Tipo_FY(ip) = Tipo_Forza(1) Then phi = A1_2
                        If Tipo_FY(ip) = Tipo_Forza(2) Then phi = A1_4
                        If Tipo_FY(ip) = Tipo_Forza(3) Then phi = A1_6
                        If Tipo_FY(ip) = Tipo_Forza(4) Then phi = A1_8
                    End If
                    If NC = 2 Then
                        phi = A2_6
                        If Tipo_FY(ip) = Tipo_Forza(1) Then phi = A2_2
                        If Tipo_FY(ip) = Tipo_Forza(2) Then phi = A2_4
                        If Tipo_FY(ip) = Tipo_Forza(3) Then phi = A2_6
                        If Tipo_FY(ip) = Tipo_Forza(4) Then phi = A2_8
                    End If
                    If NC = 3 Then
                        phi = EQU_6
                        If Tipo_FY(ip) = Tipo_Forza(1) Then phi = EQU_2
                        If Tipo_FY(ip) = Tipo_Forza(2) Then phi = EQU_4
                        If Tipo_FY(ip) = Tipo_Forza(3) Then phi = EQU_6
                        If Tipo_FY(ip) = Tipo_Forza(4) Then phi = EQU_8
                    End If
                    ' In the negative-moment branch Csi2_FY applies to every type, including type
                    ' 3.
                    If NC > 3 Then phi = Csi2_FY(ip)
                End If
                ' The factored force is subtracted, so a positive FY lowers the foundation load
                ' and a negative one raises it.
                Peso_size = FY(ip) * phi
                Peso_Pals -= Peso_size '(poiche se contraste assume segno Resistente)
            Next
        End If
        ' With micropiles active the foundation load is dropped entirely, so slices under the base
        ' get no spread load in any pass.
        If i_micro = 1 Then Peso_Pals = 0
        ' Calcolo Numeratore e Denominatore 
        Dim dist_R As Single
        Dim i_concio1 As Integer
        Dim coefr As Single
        Dim cdt_RIGHE As Single, pic As Single
        Dim num_tratti As Integer, i_e As Integer, ii As Integer
        Dim num_st As String, num_stringa1 As String

        ' Counts passes; the count is checked against NMax_Iterazioni after each Fs is computed.
        i_iter = 0
        Do
            i_iter += 1
            ' Both sums restart at zero each pass because every slice term depends on cf.
            Numeratore = 0
            Denominatore = 0

            ' Slices run from 1 to NCONCI; each slice reads index i_concio1-1 as its left edge, so
            ' slice abscissae and ordinates start at index 0.
            i_e = NCONCI(i, j)
            For i_concio1 = 1 To i_e
                ' Base inclination from dx and dy of the slice base; As_concio is the true base
                ' length, e.g. dx 2 and dy 1 give 26.57° and 2.236.
                Tang = Xconci(i, j, i_concio1) - Xconci(i, j, i_concio1 - 1)            ' dx del concio
                Hy_Concio = Y1Conci(i, j, i_concio1) - Y1Conci(i, j, i_concio1 - 1)           ' dy del concio
                angol_concio = Atan(Hy_Concio / Tang)
                As_concio = Tang / Cos(angol_concio)

                ' The soil of the first piece of the slice base fixes phi and cohesion; an index
                ' of 0 or less means the base soil.
                i_Str_C = N_Strato_Tratto(i, j, i_concio1, 1)
                ' Combinations 1, 4 and 5 use the D1 design strengths, every other combination the
                ' D2 ones.
                If NC = 1 Or NC = 4 Or NC = 5 Then
                    If i_Str_C > 0 Then
                        Fi_gstab = Phi_Strato_D1(i_Str_C)
                        cdt = Coe_Strato_D1(i_Str_C)
                    Else
                        ' Base soil strengths are reduced here: e.g. Phi_Base 30 and M1_1 1.25
                        ' give atan(0.577/1.25) ≈ 24.8°, and cohesion is divided by M1_2.
                        Fi_gstab = Atan(Tan(Phi_Base * PI / 180) / M1_1) * (180 / PI) : cdt = Coe_Base / M1_2
                    End If
                Else
                    If i_Str_C > 0 Then
                        Fi_gstab = Phi_Strato_D2(i_Str_C)
                        cdt = Coe_Strato_D2(i_Str_C)
                    Else
                        ' Same reduction with the M2 factors.
                        Fi_gstab = Atan(Tan(Phi_Base * PI / 180) / M2_1) * (180 / PI) : cdt = Coe_Base / M2_2
                    End If
                End If

                ' coefr = cos(a)·(1 + tan(phi)·tan(a)/cf); e.g. phi 30°, a 26.57°, cf 1 gives
                ' 1.289 × 0.894 ≈ 1.153, and it changes every pass with cf.
                coefr = Tan(Fi_gstab * PI / 180) * Tan(angol_concio)
                coefr = 1 + coefr / cf

                coefr = coefr * Cos(angol_concio)

                ' Pore pressure term of the slice, scaled like the weights in seismic
                ' combinations.
                Uw = Uc(i, j, i_concio1)
                If NC = 4 Or NC = 6 Then Uw = Uw * (1 - kv)
                If NC = 5 Or NC = 7 Then Uw = Uw * (1 + kv)

                ' Slice weight is the sum of the weights of its pieces.
                Weff = 0
                num_tratti = Ntratti_Concio(i, j, i_concio1)
                For ii = 1 To num_tratti
                    Weff += Peso_Tratto(i, j, i_concio1, ii)
                Next
                If NC = 4 Or NC = 6 Then Weff = Weff * (1 - kv)
                If NC = 5 Or NC = 7 Then Weff = Weff * (1 + kv)

                ' Qs1 is the external vertical load on the slice; later rules overwrite it rather
                ' than add to it, so a QValle load beats the spread foundation load, which beats
                ' the surcharge.
                Qs1 = 0
                If Sovra <> 0 Then
                    ' The surcharge acts only on slices whose left edge is at or right of the end
                    ' of the last segment, within the tolerance.
                    If Xconci(i, j, i_concio1 - 1) >= X2_Segm(N_Segmenti) - Tolleranza Then
                        Tang = Xconci(i, j, i_concio1) - Xconci(i, j, i_concio1 - 1)
                        Dist_Y_gstab = (Xconci(i, j, i_concio1) + Xconci(i, j, i_concio1 - 1)) / 2 - X_Centro(i, j)
                        Peso_size = Sovra * Tang
                        Ds = Peso_size * Dist_Y_gstab
                        If NC = 1 Then
                            phi = A1_6
                            If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = A1_2
                            If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = A1_4
                            If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = A1_6
                            If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = A1_8
                            If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = A1_1
                            If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = A1_3
                            If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = A1_5
                            If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = A1_7
                        End If
                        If NC = 2 Then
                            phi = A2_6
                            If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = A2_2
                            If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = A2_4
                            If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = A2_6
                            If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = A2_8
                            If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = A2_1
                            If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = A2_3
                            If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = A2_5
                            If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = A2_7
                        End If
                        If NC = 3 Then
                            phi = EQU_6
                            If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = EQU_2
                            If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = EQU_4
                            If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = EQU_6
                            If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = EQU_8
                            If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = EQU_1
                            If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = EQU_3
                            If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = EQU_5
                            If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = EQU_7
                        End If
                        If NC >= 4 Then
                            phi = CSI2(3)
                            If Tipo_Sovra = Tipo_Forza(1) And Ds >= 0 Then phi = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(2) And Ds >= 0 Then phi = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(3) And Ds >= 0 Then phi = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(4) And Ds >= 0 Then phi = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(1) And Ds < 0 Then phi = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(2) And Ds < 0 Then phi = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(3) And Ds < 0 Then phi = 0
                            If Tipo_Sovra = Tipo_Forza(4) And Ds < 0 Then phi = Csi2_Sovra
                        End If
                        If NC < 4 Then Peso_size = Sovra * phi * Tang
                        If (NC = 4 Or NC = 6) Then Peso_size = Sovra * phi * Tang * (1 - kv)
                        If (NC = 5 Or NC = 7) Then Peso_size = Sovra * phi * Tang * (1 + kv)
                        Qs1 = Peso_size
                    End If
                End If
                ' A slice lying within the base gets an equal share of Peso_Pals per unit width;
                ' e.g. Peso_Pals 300, base 3, dx 0.5 gives 50.
                If Xconci(i, j, i_concio1 - 1) >= X(1, 1) - Tolleranza And Xconci(i, j, i_concio1) <= X(1, 2) + Tolleranza Then
                    Qs1 = Peso_Pals / lung_base * Tang
                End If

                ' The downstream load QValle acts only on slices whose right edge is at or left of
                ' the base start.
                If QValle <> 0 Then
                    If Xconci(i, j, i_concio1) <= X(1, 1) + Tolleranza Then
                        ' A negative QValle takes the even-numbered factors and a positive one the
                        ' odd ones; the default is the type-3 factor.
                        If NC = 1 Then
                            phi = A1_5
                            If QValle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then phi = A1_2
                                If Tipo_QValle = Tipo_Forza(2) Then phi = A1_4
                                If Tipo_QValle = Tipo_Forza(3) Then phi = A1_6
                                If Tipo_QValle = Tipo_Forza(4) Then phi = A1_8
                            End If
                            If QValle > 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then phi = A1_1
                                If Tipo_QValle = Tipo_Forza(2) Then phi = A1_3
                                If Tipo_QValle = Tipo_Forza(3) Then phi = A1_5
                                If Tipo_QValle = Tipo_Forza(4) Then phi = A1_7
                            End If
                        End If
                        If NC = 2 Then
                            phi = A2_5
                            If QValle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then phi = A2_2
                                If Tipo_QValle = Tipo_Forza(2) Then phi = A2_4
                                If Tipo_QValle = Tipo_Forza(3) Then phi = A2_6
                                If Tipo_QValle = Tipo_Forza(4) Then phi = A2_8
                            End If
                            If QValle > 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then phi = A2_1
                                If Tipo_QValle = Tipo_Forza(2) Then phi = A2_3
                                If Tipo_QValle = Tipo_Forza(3) Then phi = A2_5
                                If Tipo_QValle = Tipo_Forza(4) Then phi = A2_7
                            End If
                        End If
                        If NC = 3 Then
                            phi = EQU_5
                            If QValle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then phi = EQU_2
                                If Tipo_QValle = Tipo_Forza(2) Then phi = EQU_4
                                If Tipo_QValle = Tipo_Forza(3) Then phi = EQU_6
                                If Tipo_QValle = Tipo_Forza(4) Then phi = EQU_8
                            End If
                            If QValle > 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then phi = EQU_1
                                If Tipo_QValle = Tipo_Forza(2) Then phi = EQU_3
                                If Tipo_QValle = Tipo_Forza(3) Then phi = EQU_5
                                If Tipo_QValle = Tipo_Forza(4) Then phi = EQU_7
                            End If
                        End If
                        ' Combinations above 3 use Csi2_QValle, except type 3 with a positive
                        ' QValle, which gets 0; the default is CSI2(3).
                        If NC > 3 Then
                            phi = CSI2(3)
                            If QValle < 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then phi = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then phi = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then phi = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(4) Then phi = Csi2_QValle
                            End If
                            If QValle > 0 Then
                                If Tipo_QValle = Tipo_Forza(1) Then phi = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(2) Then phi = Csi2_QValle
                                If Tipo_QValle = Tipo_Forza(3) Then phi = 0
                                If Tipo_QValle = Tipo_Forza(4) Then phi = Csi2_QValle
                            End If
                        End If
                        Tang = Xconci(i, j, i_concio1) - Xconci(i, j, i_concio1 - 1)
                        Qs1 = QValle * phi * Tang
                        ' The seismic scaling flips with the sign of QValle: in 4/6 a positive
                        ' load is reduced and a negative one increased, and 5/7 do the opposite.
                        If NC = 4 Or NC = 6 Then
                            If QValle > 0 Then Qs1 = Qs1 * (1 - kv)
                            If QValle < 0 Then Qs1 = Qs1 * (1 + kv)
                        End If
                        If NC = 5 Or NC = 7 Then
                            If QValle > 0 Then Qs1 = Qs1 * (1 + kv)
                            If QValle < 0 Then Qs1 = Qs1 * (1 - kv)
                        End If
                    End If
                End If

                ' Base normal force from vertical equilibrium: (W + Q - dx·tan(a)·(c -
                ' u·tan(phi))/cf) / coefr, where dx·tan(a) equals base length × sin(a).
                cdt_RIGHE = (Weff + Qs1)
                cdt_RIGHE = cdt_RIGHE - ((Tang * Tan(angol_concio)) / cf) * (cdt - Uw * Tan(Fi_gstab * PI / 180)) 'facoltativo

                cdt_RIGHE = cdt_RIGHE / coefr

                ' Driving term: the normal force projected with sin of the base angle.
                Denominatore = Denominatore + (cdt_RIGHE * Sin(angol_concio))   ' era cos
                ' Dividing by (1 - kv) or (1 + kv) undoes the vertical scaling before kh is
                ' applied; e.g. 98 with kv 0.02 gives 100, and kh 0.1 adds 10.
                If NC = 4 Or NC = 6 Then
                    pic = Weff + Qs1
                    pic = pic / (1 - kv)
                    Denominatore = Denominatore + ((pic) * kh)        ' era cos
                End If
                If NC = 5 Or NC = 7 Then
                    pic = Weff + Qs1
                    pic = pic / (1 + kv)
                    Denominatore = Denominatore + ((pic) * kh)
                End If

                ' Resisting term: ((N - u·As)·tan(phi) + c·As)·cos(a), i.e. effective friction
                ' plus cohesion on the base.
                Numeratore = Numeratore + (((cdt_RIGHE - Uw * As_concio) * Tan(Fi_gstab * PI / 180) + cdt * As_concio) * Cos(angol_concio)) ' era sin

            Next

            '===============================
            ' CONTRIBUTO FORZE VALLE (Qvalle) 
            '===============================

            If QValle <> 0 Then

                ' The downstream load adds a term only when the surface's XA_Centro lies left of
                ' zero by more than the tolerance.
                If XA_Centro(i, j) < 0 - Tolleranza Then
                    If NC = 1 Then
                        phi = A1_5
                        If QValle < 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then phi = A1_2
                            If Tipo_QValle = Tipo_Forza(2) Then phi = A1_4
                            If Tipo_QValle = Tipo_Forza(3) Then phi = A1_6
                            If Tipo_QValle = Tipo_Forza(4) Then phi = A1_8
                        End If
                        If QValle > 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then phi = A1_1
                            If Tipo_QValle = Tipo_Forza(2) Then phi = A1_3
                            If Tipo_QValle = Tipo_Forza(3) Then phi = A1_5
                            If Tipo_QValle = Tipo_Forza(4) Then phi = A1_7
                        End If
                    End If
                    If NC = 2 Then
                        phi = A2_5
                        If QValle < 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then phi = A2_2
                            If Tipo_QValle = Tipo_Forza(2) Then phi = A2_4
                            If Tipo_QValle = Tipo_Forza(3) Then phi = A2_6
                            If Tipo_QValle = Tipo_Forza(4) Then phi = A2_8
                        End If
                        If QValle > 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then phi = A2_1
                            If Tipo_QValle = Tipo_Forza(2) Then phi = A2_3
                            If Tipo_QValle = Tipo_Forza(3) Then phi = A2_5
                            If Tipo_QValle = Tipo_Forza(4) Then phi = A2_7
                        End If
                    End If
                    If NC = 3 Then
                        phi = EQU_5
                        If QValle < 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then phi = EQU_2
                            If Tipo_QValle = Tipo_Forza(2) Then phi = EQU_4
                            If Tipo_QValle = Tipo_Forza(3) Then phi = EQU_6
                            If Tipo_QValle = Tipo_Forza(4) Then phi = EQU_8
                        End If
                        If QValle > 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then phi = EQU_1
                            If Tipo_QValle = Tipo_Forza(2) Then phi = EQU_3
                            If Tipo_QValle = Tipo_Forza(3) Then phi = EQU_5
                            If Tipo_QValle = Tipo_Forza(4) Then phi = EQU_7
                        End If
                    End If
                    If NC > 3 Then
                        phi = CSI2(3)
                        If QValle < 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then phi = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(2) Then phi = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(3) Then phi = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(4) Then phi = Csi2_QValle
                        End If
                        If QValle > 0 Then
                            If Tipo_QValle = Tipo_Forza(1) Then phi = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(2) Then phi = Csi2_QValle
                            If Tipo_QValle = Tipo_Forza(3) Then phi = 0
                            If Tipo_QValle = Tipo_Forza(4) Then phi = Csi2_QValle
                        End If
                    End If
                    ' A zero factor skips the term, as does any case that leaves phi at 0.
                    If phi = 0 Then GoTo uscita_cont_valle
                    ' Only combinations above 3 add |QValle·phi·width·kh| to the driving sum;
                    ' otherwise zero is added.
                    Tang = Abs(0 - XA_Centro(i, j))
                    Peso_size = QValle * phi * Tang           '***** l'equilibrio delle forze verticali è assente! *****
                    dist_R = 0
                    If NC > 3 Then dist_R = Abs(Peso_size * kh)            ' forza orizzontale agente sul baricentro del concio marginale (per la 2^ definizione del Fs)
                    Denominatore = Denominatore + dist_R
                End If

            End If
' Jump target for a zero downstream factor.
uscita_cont_valle:

            '===============================
            'SIGMA-ORIZZONTALE ESTERNO
            '===============================

            If Num_FX > 0 Then
                ' Non-negative FX adds |FX|·phi to the resisting sum and negative FX adds it to
                ' the driving sum; FX = 0 falls in the resisting branch and adds nothing.
                For ip = 1 To Num_FX
                    If FX(ip) >= 0 Then
                        If NC = 1 Then
                            phi = A1_5
                            If Tipo_FX(ip) = Tipo_Forza(1) Then phi = A1_1
                            If Tipo_FX(ip) = Tipo_Forza(2) Then phi = A1_3
                            If Tipo_FX(ip) = Tipo_Forza(3) Then phi = A1_5
                            If Tipo_FX(ip) = Tipo_Forza(4) Then phi = A1_7
                        End If
                        If NC = 2 Then
                            phi = A2_5
                            If Tipo_FX(ip) = Tipo_Forza(1) Then phi = A2_1
                            If Tipo_FX(ip) = Tipo_Forza(2) Then phi = A2_3
                            If Tipo_FX(ip) = Tipo_Forza(3) Then phi = A2_5
                            If Tipo_FX(ip) = Tipo_Forza(4) Then phi = A2_7
                        End If
                        If NC = 3 Then
                            phi = EQU_5
                            If Tipo_FX(ip) = Tipo_Forza(1) Then phi = EQU_1
                            If Tipo_FX(ip) = Tipo_Forza(2) Then phi = EQU_3
                            If Tipo_FX(ip) = Tipo_Forza(3) Then phi = EQU_5
                            If Tipo_FX(ip) = Tipo_Forza(4) Then phi = EQU_7
                        End If
                        ' Combinations above 3 use Csi2_FX, zeroed for type 3 only on this
                        ' resisting side.
                        If NC > 3 Then
                            phi = Csi2_FX(ip)
                            If Tipo_FX(ip) = Tipo_Forza(3) Then phi = 0
                        End If
                        Numeratore = Numeratore + (Abs(FX(ip)) * phi)
                    Else
                        '===============================================
                        '           SIGMA-ORIZZONTALE INTERNO
                        '===============================================
                        If NC = 1 Then
                            phi = A1_6
                            If Tipo_FX(ip) = Tipo_Forza(1) Then phi = A1_2
                            If Tipo_FX(ip) = Tipo_Forza(2) Then phi = A1_4
                            If Tipo_FX(ip) = Tipo_Forza(3) Then phi = A1_6
                            If Tipo_FX(ip) = Tipo_Forza(4) Then phi = A1_8
                        End If
                        If NC = 2 Then
                            phi = A2_6
                            If Tipo_FX(ip) = Tipo_Forza(1) Then phi = A2_2
                            If Tipo_FX(ip) = Tipo_Forza(2) Then phi = A2_4
                            If Tipo_FX(ip) = Tipo_Forza(3) Then phi = A2_6
                            If Tipo_FX(ip) = Tipo_Forza(4) Then phi = A2_8
                        End If
                        If NC = 3 Then
                            phi = EQU_6
                            If Tipo_FX(ip) = Tipo_Forza(1) Then phi = EQU_2
                            If Tipo_FX(ip) = Tipo_Forza(2) Then phi = EQU_4
                            If Tipo_FX(ip) = Tipo_Forza(3) Then phi = EQU_6
                            If Tipo_FX(ip) = Tipo_Forza(4) Then phi = EQU_8
                        End If
                        ' On the driving side Csi2_FX applies to every type.
                        If NC > 3 Then phi = Csi2_FX(ip)
                        Denominatore = Denominatore + (Abs(FX(ip)) * phi)
                    End If
                Next
            End If
            ' ==================================================
            ' 18/12/2017 contributo micropali in combinazione
            ' ===============================================
            If (i_micro = 1) Then
                ' Micropile resistance is chosen by combination, factored and added to the
                ' numerator unchanged in every pass, independent of cf.
                If (NC = 1) Then pt = Rlat_Pali(1)
                If (NC = 2 Or NC = 3) Then pt = Rlat_Pali(2)
                If (NC = 4 Or NC = 5) Then pt = Rlat_Pali(1)
                If (NC = 6 Or NC = 7) Then pt = Rlat_Pali(3)
                ' e.g. Rk 130 with factor 1.3 gives 100, and iv = im = 2 multiplies it by (1/2 +
                ' 1/2) = 1, adding 100.
                pu = Rk_Taglio_Palo_Valle / pt
                pu = pu * (1 / iv_Micro + 1 / im_Micro)
                Numeratore += pu

            End If
            ' ==================================================
            ' Componenti resistiva Tirante 
            ' ===============================================
            If (i_tiranti = 1) Then
                Dim Sen_alfa_T As Single, Cos_alfa_T As Single
                Dim aT As Single, RT As Single, TT As Single

                Sen_alfa_T = Sin(alpha_Tir * PI / 180)
                Cos_alfa_T = Cos(alpha_Tir * PI / 180)

                ' The resistance factor depends on whether the tieback is of the first listed
                ' type.
                If TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1) Then aT = R_Tiranti(1, 1) Else aT = R_Tiranti(2, 1)
                ' Design tieback force per unit spacing, horizontal component: e.g. Rk 200, aT
                ' 1.25, int_Tir 2, angle 20° gives 160/2 × 0.940 ≈ 75.2.
                RT = Rk_Tirante / aT
                TT = RT / int_Tir
                TT *= Cos_alfa_T
                Numeratore += TT
            End If
            ' ==================================================
            ' Fattore di sicurezza
            ' ===============================================
            FS_Iter = Numeratore / Denominatore
            ' The cap is checked before the line is written, so at most NMax_Iterazioni lines
            ' appear, and hitting the cap returns without the convergence footer.
            If i_iter > NMax_Iterazioni Then Return num_stringa
            ' Iteration number padded to two digits.
            num_st = "Iterazione n. " & Format(i_iter, "00") & ":     Fs = "
            ' The value is formatted with the current culture's separator, padded on the left to 6
            ' characters, and the character fourth from the end is then forced to "."; e.g.
            ' "1,234" becomes " 1.234".
            num_stringa1 = Format(FS_Iter, "#0.000")
            If Len(num_stringa1) < 6 Then num_stringa1 = StrDup(6 - Len(num_stringa1), " ") & num_stringa1
            Mid(num_stringa1, Len(num_stringa1) - 3, 1) = "."
            ' Demo mode hides the value; the footer reuses this string, so it is hidden there too.
            If Versione_DEMO = 1 Then num_stringa1 = "   -  "
            num_st &= num_stringa1 & vbCrLf
            num_stringa &= num_st
            ' Converges when the new Fs is within the tolerance of the factor used in this pass;
            ' e.g. 1.000 → 1.350 → 1.321 → 1.320 stops once the change falls below it, and a NaN
            ' result also ends the loop because the comparison is false.
            If Abs(FS_Iter - cf) > Tolleranza_Loc Then
                cf = FS_Iter
            Else
                Exit Do
            End If
        Loop
        ' Footer repeats the last formatted Fs as the converged value.
        num_stringa &= "---------------------------------" & vbCrLf
        num_stringa &= "Fs a convergenza:     Fs = " & num_stringa1 & vbCrLf

        ' Returns the header, one line per pass and the footer.
        Return num_stringa
    End Function

End Module
