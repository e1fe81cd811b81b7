' Builds the plain-text detail table of forces for one load combination at one rear-side section.
' Each contribution becomes one or more rows formatted by Scrivi_Record1: foundation and soil
' weights, surcharge, vertical and horizontal earth-pressure components, groundwater, ground or
' pile reactions and uplift. The Fv, Fh and M of every row are summed into running totals that are
' printed at the end. The combination index NC chooses the partial factors and which precomputed
' thrust arrays are read, while the shared nro_sezione_trovata chooses the section that sets the
' lever-arm origin. Control moves between blocks through labels and GoTo, so the order of the
' blocks and each jump target decide which rows appear.
Option Strict Off
Option Explicit On
Partial Module Module4_Dettagli

    ''' <summary>
    ''' Returns the whole block as one string with CRLF line ends. NC 1, 2 and 3 take factors from
    ''' the A1_, A2_ and EQU_ families and read the static thrust arrays. NC 4 to 7 use k_sism_V and
    ''' k_sism_H with the seismic arrays, and NC 8 and 9 use the RIB_ coefficients and arrays. Every
    ''' row passes ten values to Scrivi_Record1 in column order: name, type, Fav/Sfav tag, F, Coef,
    ''' Fv, Fh, x, y, M.
    ''' </summary>
    Function Scrivi_Dettaglio_Calcolo_MNT_F_POSTERIORE(ByVal NC As Integer) As String
        Dim A$ = "", B$
        Dim A1$, A2$, A3$
        ' In VB.NET every name in a Dim list that shares one As clause gets that type, so A4
        ' through A9 are all Single. In each row A4 is the horizontal lever arm from X and A5 the
        ' vertical lever arm. A6 is the characteristic value F, A7 is Fv, A8 is Fh and A9 is the
        ' moment M.
        Dim A4, A5, A6, A7, A8, A9 As Single
        Dim Hc As Single
        Dim Y_Segmento As Single
        Dim Y1_Segmento As Single, Y2_Segmento As Single
        ' Fz holds whatever goes into the Coef column of the next row. In the earth-pressure
        ' blocks, Fy feeds the vertical-component rows and Fx the horizontal ones, while Ft is the
        ' segment total used to split a clipped resultant.
        Dim Fz, Ft, Fx, Fy As Single
        Dim Px, Py As Single
        Dim i As Integer
        Dim Sigma1, Sigma2 As Single
        Dim Ft_seg, Fx_seg As Single
        Dim Ft_seg1, Ft_seg2, Fx_seg1, Fx_seg2, Fy_seg1 As Single
        Dim Sigma_y1, Sigma_y2 As Single
        ' The names do not follow the columns: Ft_tot sums A7 (Fv, printed as shear T), Fx_tot
        ' sums A8 (Fh, printed as axial N) and Fy_tot sums A9 (printed as moment M). Every row
        ' adds all three, so a new row must repeat those three additions.
        Dim Ft_tot, Fx_tot, Fy_tot As Single
        Dim Hw2 As Single
        ' These hold the rectangular and triangular parts of the groundwater thrust; Ty_Idro is
        ' later reused for the hydrodynamic resultant.
        Dim Ty_Idro, Ty_Dro As Single
        Dim Nro_Sezioni As Integer
        Dim X As Single
        Dim Pso1_Falda, Pso2_Falda As Single
        ' Y_Lav is the height about which the horizontal earth-pressure and water moments are
        ' taken, and it can differ from Y_Segmento.
        Dim Y_Lav As Single
        Dim Pw_Tot, Sw_Tot As Single
        Dim Pwd1, Pwd2 As Single

        ' The block opens with an empty line so that successive combinations are separated in the
        ' report.
        A$ = A$ & vbCrLf
        A$ = A$ & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
        A$ = A$ & "===============================================================================================================" & vbCrLf
        A$ = A$ & "Azione                     Tipo Azione                  F     Coef     Fv(T)    Fh(N)     x      y         M   " & vbCrLf
        ' Units 3, 2 and 1 select kN, kg and t labels; any other value emits no units line.
        If Units = 3 Then A$ = A$ & "                                                      [kN]    [-]       [kN]     [kN]    [m]    [m]      [kNm]" & vbCrLf
        If Units = 2 Then A$ = A$ & "                                                      [kg]    [-]       [kg]     [kg]    [m]    [m]      [kgm]" & vbCrLf
        If Units = 1 Then A$ = A$ & "                                                      [ t]    [-]       [ t]     [ t]    [m]    [m]      [ tm]" & vbCrLf
        A$ = A$ & "===============================================================================================================" & vbCrLf
        ' Nro_righe_scritta is shared state, and it is reset here rather than incremented, so each
        ' call restarts the count from the header.
        Nro_righe_scritta = 5

        Dim I_Sez As Integer
        ' Section index 0 has its own handling below: it skips the weight blocks and clips
        ' earth-pressure segments to its own height range.
        I_Sez = nro_sezione_trovata
        X = X_Sez_Post(I_Sez)
        Y1_Segmento = Y1_Sez_Post(I_Sez)
        Y2_Segmento = Y2_Sez_Post(I_Sez)
        ' Y_Segmento is the mid-height of the section, and the vertical lever arms A5 of the
        ' weight and reaction rows are measured from it; horizontal lever arms A4 are measured
        ' from X.
        Y_Segmento = (Y1_Segmento + Y2_Segmento) / 2

        ' The totals start at zero for each call, so nothing carries over from an earlier
        ' combination.
        Ft_tot = 0
        Fx_tot = 0
        Fy_tot = 0
        'FONDAZIONE
        If nro_sezione_trovata = 0 Then GoTo SPINTA_TERRENI
        ' This line is reached only for a nonzero section, because section 0 has already jumped to
        ' SPINTA_TERRENI. Fz is the permanent-load factor for the combination, with Csi2(1) for
        ' every seismic case.
        If NC = 1 Then Fz = A1_1
        If NC = 2 Then Fz = A2_1
        If NC = 3 Then Fz = EQU_1
        If NC > 3 Then Fz = Csi2(1)
        ' The label strings are padded to fixed widths to keep the report columns aligned, so any
        ' replacement text needs the same length.
        A1$ = "Fondazione Muro            "
        A2$ = "Perm. Strutt.      "
        A3$ = "Fav  "
        ' The centroid of the foundation part is turned into lever arms relative to the section
        ' point (X, Y_Segmento).
        A4 = Xg_Fond_Post(I_Sez) - X
        A5 = Yg_Fond_Post(I_Sez) - Y_Segmento
        A6 = Peso_Fond_Post(I_Sez)
        ' Fh stays zero for gravity loads; CSng(0 * Fz) just yields a Single zero.
        A7 = Peso_Fond_Post(I_Sez) * Fz
        A8 = CSng(0 * Fz)
        ' Vertical forces take their moment from the horizontal lever arm: for example a weight of
        ' 10 with Fz 1.3 at A4 = 0.8 gives Fv 13 and M 10.4.
        A9 = A7 * A4
        B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
        A$ = A$ & B$
        Nro_righe_scritta = Nro_righe_scritta + 1
        Ft_tot = Ft_tot + A7
        Fx_tot = Fx_tot + A8
        Fy_tot = Fy_tot + A9

        ' Only seismic combinations add inertial rows, and the foundation gets both a vertical and
        ' a horizontal one.
        If NC > 3 Then
            A1$ = " -sisma vertic. su fond.   "
            A2$ = "                   "
            A3$ = "     "
            ' NC 4 and 6 give a downward-negative vertical seismic force and 5 and 7 a positive
            ' one; 8 and 9 do the same with RIB_k_sism_V. For example, weight 20 with k_sism_V
            ' 0.05 gives -1 for NC 4 and +1 for NC 5.
            If NC = 4 Or NC = 6 Then A6 = Peso_Fond_Post(I_Sez) * -k_sism_V
            If NC = 5 Or NC = 7 Then A6 = Peso_Fond_Post(I_Sez) * +k_sism_V
            If NC = 8 Then A6 = Peso_Fond_Post(I_Sez) * -RIB_k_sism_V
            If NC = 9 Then A6 = Peso_Fond_Post(I_Sez) * +RIB_k_sism_V
            ' Fv carries A6 directly, so the Fz shown in the Coef column does not scale this row.
            A7 = A6
            A8 = CSng(0 * Fz)
            A9 = A7 * A4
            B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
            A$ = A$ & B$
            Nro_righe_scritta = Nro_righe_scritta + 1
            Ft_tot = Ft_tot + A7
            Fx_tot = Fx_tot + A8
            Fy_tot = Fy_tot + A9
            A1$ = " -sisma orizz.  su fond.   "
            A2$ = "                   "
            A3$ = "     "
            ' The horizontal inertial force is the weight times k_sism_H for NC 4 to 7, or times
            ' RIB_k_sism_H for NC 8 and 9.
            If NC >= 4 And NC <= 7 Then A6 = Peso_Fond_Post(I_Sez) * k_sism_H
            If NC >= 8 And NC <= 9 Then A6 = Peso_Fond_Post(I_Sez) * RIB_k_sism_H
            A7 = CSng(0 * Fz)
            A8 = A6
            ' Horizontal forces take their moment from the vertical lever arm A5 rather than from
            ' A4.
            A9 = A8 * A5
            B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
            A$ = A$ & B$
            Nro_righe_scritta = Nro_righe_scritta + 1
            Ft_tot = Ft_tot + A7
            Fx_tot = Fx_tot + A8
            Fy_tot = Fy_tot + A9
        End If


        'TERRENI
        If NC = 1 Then Fz = A1_1
        ' Fz is chosen again with the same rule as the foundation, because the foundation block
        ' may have been skipped or may have left a different value.
        If NC = 2 Then Fz = A2_1
        If NC = 3 Then Fz = EQU_1
        If NC > 3 Then Fz = Csi2(1)
        ' Nr_AT gives how many soil areas lie over the foundation of this section; with zero the
        ' loop body never runs.
        Nro_Sezioni = Nr_AT(I_Sez)
        For i = 1 To Nro_Sezioni
            A1$ = "Terr. su fond.: Area n." & Format(i, "00  ")
            A2$ = "Perm. Strutt.      "
            A3$ = "Fav  "

            ' Each area's centroid is converted to lever arms from the section point, exactly as
            ' for the foundation.
            A4 = Xg_AT(I_Sez, i) - X
            A5 = Yg_AT(I_Sez, i) - Y_Segmento
            A6 = Peso_AT(I_Sez, i)
            A7 = Peso_AT(I_Sez, i) * Fz
            A8 = CSng(0 * Fz)
            A9 = A7 * A4
            B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
            A$ = A$ & B$
            Nro_righe_scritta = Nro_righe_scritta + 1
            Ft_tot = Ft_tot + A7
            Fx_tot = Fx_tot + A8
            Fy_tot = Fy_tot + A9

            ' Soil areas get a vertical seismic row only; no horizontal inertial row is written
            ' for them.
            If NC > 3 Then
                A1$ = " -sisma vertic. su terreno "
                A2$ = "                   "
                A3$ = "     "
                If NC = 4 Or NC = 6 Then A6 = Peso_AT(I_Sez, i) * -k_sism_V
                If NC = 5 Or NC = 7 Then A6 = Peso_AT(I_Sez, i) * +k_sism_V
                If NC = 8 Then A6 = Peso_AT(I_Sez, i) * -RIB_k_sism_V
                If NC = 9 Then A6 = Peso_AT(I_Sez, i) * +RIB_k_sism_V
                A7 = A6
                A8 = CSng(0 * Fz)
                A9 = A7 * A4
                B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                A$ = A$ & B$
                Nro_righe_scritta = Nro_righe_scritta + 1
                Ft_tot = Ft_tot + A7
                Fx_tot = Fx_tot + A8
                Fy_tot = Fy_tot + A9
            End If
        Next i


        'SOVRACCARICHI
        If Sovra <> 0 Then
            ' The surcharge block runs only when Sovra is nonzero, so the zero case needs no
            ' Fav/Sfav tag.
            Dim Sovra_L1, Sovra_Pot As Single
            ' The loaded width runs from the section abscissa X to X_Sez_Post(0). For example
            ' X_Sez_Post(0) = 3 and X = 1 give a width of 2, and Sovra 5 gives a resultant of 10.
            Sovra_L1 = X_Sez_Post(0) - X
            Sovra_Pot = Sovra * Sovra_L1
            ' Each If is independent, so the last true test wins. A negative Sovra selects the
            ' even-suffixed factor and a positive one the odd-suffixed factor, chosen by which
            ' Tipo_Forza entry Tipo_Sovra matches. An unmatched type keeps the _6 default.
            If NC = 1 Then
                Fz = A1_6
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Fz = A1_2
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Fz = A1_4
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Fz = A1_6
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Fz = A1_8
                If Tipo_Sovra = Tipo_Forza(1) And Sovra > 0 Then Fz = A1_1
                If Tipo_Sovra = Tipo_Forza(2) And Sovra > 0 Then Fz = A1_3
                If Tipo_Sovra = Tipo_Forza(3) And Sovra > 0 Then Fz = A1_5
                If Tipo_Sovra = Tipo_Forza(4) And Sovra > 0 Then Fz = A1_7
            End If

            If NC = 2 Then
                Fz = A2_6
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Fz = A2_2
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Fz = A2_4
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Fz = A2_6
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Fz = A2_8
                If Tipo_Sovra = Tipo_Forza(1) And Sovra > 0 Then Fz = A2_1
                If Tipo_Sovra = Tipo_Forza(2) And Sovra > 0 Then Fz = A2_3
                If Tipo_Sovra = Tipo_Forza(3) And Sovra > 0 Then Fz = A2_5
                If Tipo_Sovra = Tipo_Forza(4) And Sovra > 0 Then Fz = A2_7
            End If
            If NC = 3 Then
                Fz = EQU_6
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Fz = EQU_2
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Fz = EQU_4
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Fz = EQU_6
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Fz = EQU_8
                If Tipo_Sovra = Tipo_Forza(1) And Sovra > 0 Then Fz = EQU_1
                If Tipo_Sovra = Tipo_Forza(2) And Sovra > 0 Then Fz = EQU_3
                If Tipo_Sovra = Tipo_Forza(3) And Sovra > 0 Then Fz = EQU_5
                If Tipo_Sovra = Tipo_Forza(4) And Sovra > 0 Then Fz = EQU_7
            End If
            ' For seismic combinations every matched case takes Csi2_Sovra except type 3 with
            ' positive Sovra, which sets Fz to 0 and so writes Fv 0. An unmatched type keeps
            ' Csi2(3).
            If NC > 3 Then
                Fz = Csi2(3)
                If Tipo_Sovra = Tipo_Forza(1) And Sovra < 0 Then Fz = Csi2_Sovra
                If Tipo_Sovra = Tipo_Forza(2) And Sovra < 0 Then Fz = Csi2_Sovra
                If Tipo_Sovra = Tipo_Forza(3) And Sovra < 0 Then Fz = Csi2_Sovra
                If Tipo_Sovra = Tipo_Forza(4) And Sovra < 0 Then Fz = Csi2_Sovra
                If Tipo_Sovra = Tipo_Forza(1) And Sovra > 0 Then Fz = Csi2_Sovra
                If Tipo_Sovra = Tipo_Forza(2) And Sovra > 0 Then Fz = Csi2_Sovra
                If Tipo_Sovra = Tipo_Forza(3) And Sovra > 0 Then Fz = 0
                If Tipo_Sovra = Tipo_Forza(4) And Sovra > 0 Then Fz = Csi2_Sovra
            End If
            ' The tag follows the sign of Sovra: a positive surcharge is written as favourable and
            ' a negative one as unfavourable.
            If Sovra > 0 Then A3$ = "Fav  "
            If Sovra < 0 Then A3$ = "Sfav "

            A1$ = "Sovracc. su muro:          "
            A2$ = Tipo_Sovra
            ' The resultant acts at the middle of the loaded width.
            A4 = Sovra_L1 / 2
            ' The height is taken from the ground line through (Xt_tot, Ht_tot), sloped at the
            ' angle of the last layer; Math.Tan needs radians, hence PI/180. For example Ht_tot 3,
            ' Xt_tot 0, X 1, A4 1 and 45 degrees give 5, and with Y_Segmento 1 the result is A5 =
            ' 4.
            A5 = Ht_tot + (X + A4 - Xt_tot) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180) - Y_Segmento
            A6 = Sovra_Pot
            A7 = Sovra_Pot * Fz
            A8 = CSng(0 * Fz)
            A9 = A7 * A4
            B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
            A$ = A$ & B$
            Nro_righe_scritta = Nro_righe_scritta + 1
            Ft_tot = Ft_tot + A7
            Fx_tot = Fx_tot + A8
            Fy_tot = Fy_tot + A9

            ' The sign swaps with the sign of Sovra, so the product keeps a fixed sign per
            ' combination. With k 0.1, NC 4 turns Sovra_Pot 6 into -0.6 and Sovra_Pot -6 into -0.6
            ' as well. NC 4 and 6 (and 8) give non-positive values, while NC 5 and 7 (and 9) give
            ' non-negative ones.
            If NC > 3 Then
                If (NC = 4 Or NC = 6) And Sovra > 0 Then Sovra_Pot = Sovra_Pot * -k_sism_V
                If (NC = 5 Or NC = 7) And Sovra > 0 Then Sovra_Pot = Sovra_Pot * +k_sism_V
                If (NC = 4 Or NC = 6) And Sovra < 0 Then Sovra_Pot = Sovra_Pot * +k_sism_V
                If (NC = 5 Or NC = 7) And Sovra < 0 Then Sovra_Pot = Sovra_Pot * -k_sism_V

                If NC = 8 And Sovra > 0 Then Sovra_Pot = Sovra_Pot * -RIB_k_sism_V
                If NC = 9 And Sovra > 0 Then Sovra_Pot = Sovra_Pot * +RIB_k_sism_V
                If NC = 8 And Sovra < 0 Then Sovra_Pot = Sovra_Pot * +RIB_k_sism_V
                If NC = 9 And Sovra < 0 Then Sovra_Pot = Sovra_Pot * -RIB_k_sism_V

                A1$ = " -sisma vertic. su Sovracc "
                A2$ = "                   "
                A3$ = "     "
                A6 = Sovra_Pot
                ' Unlike the foundation and soil seismic rows, this row multiplies by Fz. It also
                ' reuses the lever arms A4 and A5 of the surcharge row above.
                A7 = Sovra_Pot * Fz
                A8 = CSng(0 * Fz)
                A9 = A7 * A4
                B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                A$ = A$ & B$
                Nro_righe_scritta = Nro_righe_scritta + 1
                Ft_tot = Ft_tot + A7
                Fx_tot = Fx_tot + A8
                Fy_tot = Fy_tot + A9
            End If
        End If

' Section 0 jumps straight here, so its table starts with earth-pressure components and has no
' weight rows.
SPINTA_TERRENI:
        'SPINTA TERRENI
        A$ = A$ & "Componenti verticali spinta terra:" & vbCrLf
        Nro_righe_scritta = Nro_righe_scritta + 1
        ' A Coef of 1 means the thrust values read below are written without further scaling.
        Fz = 1
        Dim Y_min As Single, Y_max As Single
        Dim NrT As Integer
        ' The band limits start from section 0 and can only be widened later, in the fallback
        ' horizontal block and in the groundwater block.
        Y_min = Y1_Sez_Post(0)
        Y_max = Y2_Sez_Post(0)
        ' Y_Lav starts as the mid-height of section 0 and is the pivot for the
        ' horizontal-component moments below.
        Y_Lav = (Y1_Sez_Post(0) + Y2_Sez_Post(0)) / 2
        ' For section 0 each thrust segment is clipped to the height range
        ' Y1_Sez_Post(0)..Y2_Sez_Post(0), so only the part of the pressure diagram inside the
        ' section is counted.
        If nro_sezione_trovata = 0 Then
            ' A section 0 of zero height (within Tolleranza) cannot be clipped against, so it
            ' takes the unclipped fallback path instead.
            If Math.Abs(Y1_Sez_Post(0) - Y2_Sez_Post(0)) <= Tolleranza Then GoTo errore_definizione_sequenza_C
            NrT = N_Segmenti
            For i = 1 To NrT
                Ft_seg1 = 0
                Fx_seg1 = 0
                Fy_seg1 = 0
                Y1_Segmento = y1_Segm(i)
                Y2_Segmento = y2_Segm(i)
                ' The arrays are chosen by combination family, and all of them are indexed by (NC,
                ' segment). The ris1 and ris2 pressures belong to the segment's lower and upper
                ' ends, y1_Segm and y2_Segm.
                If NC <= 3 Then
                    Sigma_y1 = Sigma_Stat_ris1(NC, i)
                    Sigma_y2 = Sigma_Stat_ris2(NC, i)
                    Ft = S_Stat_FT(NC, i)
                    Fx = S_Stat_FX(NC, i)
                    Fy = S_Stat_FY(NC, i)
                    Px = S_Stat_Px(NC, i)
                    Py = S_Stat_Py(NC, i)
                End If
                If NC >= 4 And NC <= 7 Then
                    Sigma_y1 = Sigma_Sism_ris1(NC, i)
                    Sigma_y2 = Sigma_Sism_ris2(NC, i)
                    Ft = S_Sism_FT(NC, i)
                    Fx = S_Sism_FX(NC, i)
                    Fy = S_Sism_FY(NC, i)
                    Px = S_Sism_Px(NC, i)
                    Py = S_Sism_Py(NC, i)
                End If
                If NC >= 8 And NC <= 9 Then
                    Sigma_y1 = RIB_Sigma_Sism_ris1(NC, i)
                    Sigma_y2 = RIB_Sigma_Sism_ris2(NC, i)
                    Ft = RIB_S_Sism_FT(NC, i)
                    Fx = RIB_S_Sism_FX(NC, i)
                    Fy = RIB_S_Sism_FY(NC, i)
                    Px = RIB_S_Sism_Px(NC, i)
                    Py = RIB_S_Sism_Py(NC, i)
                End If
                ' Segments lying entirely below or entirely above the section, with Tolleranza as
                ' margin, add no row.
                If Y2_Segmento <= Y1_Sez_Post(0) + Tolleranza Then GoTo segmen_esaminato_C
                If Y1_Segmento >= Y2_Sez_Post(0) - Tolleranza Then GoTo segmen_esaminato_C

                ' A segment that lies wholly inside the section contributes its full stored
                ' vertical resultant Fy at (Px, Py), with no interpolation.
                If Y1_Segmento >= Y1_Sez_Post(0) - Tolleranza And Y2_Segmento <= Y2_Sez_Post(0) + Tolleranza Then
                    Ft_seg1 = Fx
                    Fx_seg1 = Fy
                    ' Here I_Sez is 0, so X equals X_Sez_Post(0) and this moment equals Fv * A4.
                    Fy_seg1 = Fx_seg1 * (Px - X_Sez_Post(0))
                    A1$ = " -Tratto n." & Format(i, "00              ")
                    A2$ = "Perm. Strutt.      "
                    A3$ = "Sfav "
                    A4 = Px - X
                    A5 = Py - Y_Segmento
                    A6 = Fx_seg1
                    A7 = Fx_seg1
                    A8 = 0
                    A9 = Fy_seg1
                    B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                    A$ = A$ & B$
                    Nro_righe_scritta = Nro_righe_scritta + 1
                    Ft_tot = Ft_tot + A7
                    Fx_tot = Fx_tot + A8
                    Fy_tot = Fy_tot + A9
                    GoTo segmen_esaminato_C
                End If
                ' The segment spans the whole section, so its pressure is cut at both section ends
                ' and only the middle trapezoid is kept.
                If Y1_Segmento < Y1_Sez_Post(0) - Tolleranza And Y2_Segmento > Y2_Sez_Post(0) + Tolleranza Then
                    ' The pressure varies linearly from Sigma_y1 at the segment bottom to Sigma_y2
                    ' at its top. For example 10 at y 0 and 2 at y 4 give 4 at y 3 (Sigma2,
                    ' section top) and 8 at y 1 (Sigma1, section bottom).
                    Sigma2 = Sigma_y2 + (Sigma_y1 - Sigma_y2) / (Y2_Segmento - Y1_Segmento) * (Y2_Segmento - Y2_Sez_Post(0))
                    Sigma1 = Sigma_y2 + (Sigma_y1 - Sigma_y2) / (Y2_Segmento - Y1_Segmento) * (Y2_Segmento - Y1_Sez_Post(0))
                    ' The clipped resultant is the trapezoid area: (8 + 4) / 2 * 2 = 12 in the
                    ' example above.
                    Ft_seg1 = (Sigma1 + Sigma2) / 2 * (Y2_Sez_Post(0) - Y1_Sez_Post(0))
                    ' Py is overwritten with the trapezoid centroid, measured up from
                    ' Y1_Sez_Post(0): a rectangle of the top pressure at h/2 plus a triangle of
                    ' the excess at h/3. In the example (8 + 8/3) / 12 gives about 0.889, and A5
                    ' uses this value.
                    Py = Sigma2 * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) / 2
                    Py = Py + (Sigma1 - Sigma2) * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) / 2 * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) / 3
                    Py = Py / (Sigma2 * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) + (Sigma1 - Sigma2) * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) / 2)
                    ' The clipped area is split using the ratios of the segment's own vertical and
                    ' horizontal resultants to its total Ft. The vertical share must be taken
                    ' before Ft_seg1 is overwritten with the horizontal share.
                    Fx_seg1 = Ft_seg1 * (Fy / Ft)
                    Ft_seg1 = Ft_seg1 * (Fx / Ft)
                    Fy_seg1 = Fx_seg1 * (Px - X_Sez_Post(0))
                    A1$ = " -Tratto n." & Format(i, "00              ")
                    A2$ = "Perm. Strutt.      "
                    A3$ = "Sfav "
                    A4 = Px - X
                    A5 = Py - Y_Segmento
                    A6 = Fx_seg1
                    A7 = Fx_seg1
                    A8 = 0
                    A9 = Fy_seg1
                    B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                    A$ = A$ & B$
                    Nro_righe_scritta = Nro_righe_scritta + 1
                    Ft_tot = Ft_tot + A7
                    Fx_tot = Fx_tot + A8
                    Fy_tot = Fy_tot + A9
                    GoTo segmen_esaminato_C
                End If
                ' The segment starts below the section and ends inside it, so the kept part runs
                ' from Y1_Sez_Post(0) up to the segment top.
                If Y1_Segmento < Y1_Sez_Post(0) - Tolleranza And Y2_Segmento < Y2_Sez_Post(0) - Tolleranza Then
                    Ft_seg2 = Sigma_y2
                    Ft_seg1 = Sigma_y2 + (Sigma_y1 - Sigma_y2) / (Y2_Segmento - Y1_Segmento) * (Y2_Segmento - Y1_Sez_Post(0))
                    ' The ends of the kept trapezoid are the segment-top pressure Sigma_y2 and the
                    ' pressure interpolated at the section bottom.
                    Ft_seg = (Ft_seg1 + Ft_seg2) / 2 * (Y2_Segmento - Y1_Sez_Post(0))
                    Py = Ft_seg2 * (Y2_Segmento - Y1_Sez_Post(0)) * (Y2_Segmento - Y1_Sez_Post(0)) / 2
                    Py = Py + (Ft_seg1 - Ft_seg2) * (Y2_Segmento - Y1_Sez_Post(0)) / 2 * (Y2_Segmento - Y1_Sez_Post(0)) / 3
                    Py = Py / (Ft_seg2 * (Y2_Segmento - Y1_Sez_Post(0)) + (Ft_seg1 - Ft_seg2) * (Y2_Segmento - Y1_Sez_Post(0)) / 2)
                    ' The same ratio split as in the spanning case; Fx_seg holds the vertical
                    ' share, and that share is what this row writes.
                    Fx_seg = Ft_seg * (Fy / Ft)
                    Ft_seg = Ft_seg * (Fx / Ft)
                    Fx_seg1 = Fx_seg
                    Ft_seg1 = Ft_seg

                    Fy_seg1 = Fx_seg1 * (Px - X_Sez_Post(0))
                    A1$ = " -Tratto n." & Format(i, "00              ")
                    A2$ = "Perm. Strutt.      "
                    A3$ = "Sfav "
                    A4 = Px - X
                    A5 = Py - Y_Segmento
                    A6 = Fx_seg1
                    A7 = Fx_seg1
                    A8 = 0
                    A9 = Fy_seg1
                    B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                    A$ = A$ & B$
                    Nro_righe_scritta = Nro_righe_scritta + 1
                    Ft_tot = Ft_tot + A7
                    Fx_tot = Fx_tot + A8
                    Fy_tot = Fy_tot + A9
                    GoTo segmen_esaminato_C
                End If
                ' The segment starts inside the section and runs above it, so the kept part runs
                ' from the segment bottom to Y2_Sez_Post(0).
                If Y1_Segmento > Y1_Sez_Post(0) + Tolleranza And Y2_Segmento > Y2_Sez_Post(0) + Tolleranza Then
                    Ft_seg2 = Sigma_y1
                    Ft_seg1 = Sigma_y2 + (Sigma_y1 - Sigma_y2) / (Y2_Segmento - Y1_Segmento) * (Y2_Segmento - Y2_Sez_Post(0))
                    Ft_seg = (Ft_seg1 + Ft_seg2) / 2 * (Y2_Sez_Post(0) - Y1_Segmento)
                    ' Here the interpolated pressure at the section top is the rectangle height
                    ' and the segment-bottom pressure Sigma_y1 gives the triangle, so Py is again
                    ' measured from the lower end of the kept part.
                    Py = Ft_seg1 * (Y2_Sez_Post(0) - Y1_Segmento) * (Y2_Sez_Post(0) - Y1_Segmento) / 2
                    Py = Py + (Ft_seg2 - Ft_seg1) * (Y2_Sez_Post(0) - Y1_Segmento) / 2 * (Y2_Sez_Post(0) - Y1_Segmento) / 3
                    Py = Py / (Ft_seg1 * (Y2_Sez_Post(0) - Y1_Segmento) + (Ft_seg2 - Ft_seg1) * (Y2_Sez_Post(0) - Y1_Segmento) / 2)
                    Fx_seg = Ft_seg * (Fy / Ft)
                    Ft_seg = Ft_seg * (Fx / Ft)
                    Fx_seg1 = Fx_seg
                    Ft_seg1 = Ft_seg

                    Fy_seg1 = Fx_seg1 * (Px - X_Sez_Post(0))
                    A1$ = " -Tratto n." & Format(i, "00              ")
                    A2$ = "Perm. Strutt.      "
                    A3$ = "Sfav "
                    A4 = Px - X
                    A5 = Py - Y_Segmento
                    A6 = Fx_seg1
                    A7 = Fx_seg1
                    A8 = 0
                    A9 = Fy_seg1
                    B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                    A$ = A$ & B$
                    Nro_righe_scritta = Nro_righe_scritta + 1
                    Ft_tot = Ft_tot + A7
                    Fx_tot = Fx_tot + A8
                    Fy_tot = Fy_tot + A9

                    GoTo segmen_esaminato_C
                End If

segmen_esaminato_C:
            Next i
            ' The clipped pass is complete, so the fallback block is jumped over.
            GoTo TAGLIO_VERT
        End If

' This is reached by falling through for any nonzero section, or by the jump for a section 0 of
' zero height.
errore_definizione_sequenza_C:

        Dim X_Segmento1 As Single
        Dim Y_Segmento1 As Single
        Dim X_Segmento2 As Single
        Dim Y_Segmento2 As Single
        Dim NrC As Integer


        NrC = N_Segmenti

        For i = 1 To NrC
            X_Segmento1 = x1_Segm(i)
            Y_Segmento1 = y1_Segm(i)
            X_Segmento2 = x2_Segm(i)
            Y_Segmento2 = y2_Segm(i)

            ' Segments above the section bottom post their full vertical resultant at the stored
            ' (Px, Py); there is no upper cut and no interpolation on this path.
            If Y_Segmento2 <= Y1_Sez_Post(I_Sez) + Tolleranza Then GoTo NEXT_segmento_D
            A1$ = " -Tratto n." & Format(i, "00              ")
            A2$ = "Perm. Strutt.      "
            A3$ = "Sfav "
            If NC <= 3 Then
                Fy = S_Stat_FY(NC, i)
                Px = S_Stat_Px(NC, i)
                Py = S_Stat_Py(NC, i)
            End If
            If NC >= 4 And NC <= 7 Then
                Fy = S_Sism_FY(NC, i)
                Px = S_Sism_Px(NC, i)
                Py = S_Sism_Py(NC, i)
            End If
            If NC >= 8 And NC <= 9 Then
                Fy = RIB_S_Sism_FY(NC, i)
                Px = RIB_S_Sism_Px(NC, i)
                Py = RIB_S_Sism_Py(NC, i)
            End If
            A4 = Px - X
            A5 = Py - Y_Segmento
            A6 = Fy
            A7 = Fy
            A8 = 0
            ' M is Fv times the horizontal distance from X, for example Fy 4 at Px - X = 1.5 gives
            ' 6.
            A9 = A7 * A4
            B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
            A$ = A$ & B$
            Nro_righe_scritta = Nro_righe_scritta + 1
            Ft_tot = Ft_tot + A7
            Fx_tot = Fx_tot + A8
            Fy_tot = Fy_tot + A9

NEXT_segmento_D:
        Next i

' The horizontal components are reported in a second pass over the same segments, with the same
' clipping cases.
TAGLIO_VERT:

        A$ = A$ & "Componenti orizzontali spinta terra:" & vbCrLf
        Nro_righe_scritta = Nro_righe_scritta + 1
        Fz = 1
        ' As in the vertical pass, section 0 clips to its own range, and a zero-height section 0
        ' or a nonzero section goes to the fallback.
        If nro_sezione_trovata = 0 Then
            If Math.Abs(Y1_Sez_Post(0) - Y2_Sez_Post(0)) <= Tolleranza Then GoTo errore_definizione_sequenza_D
            NrT = N_Segmenti
            For i = 1 To NrT
                Ft_seg1 = 0
                Fx_seg1 = 0
                Fy_seg1 = 0
                Y1_Segmento = y1_Segm(i)
                Y2_Segmento = y2_Segm(i)
                If NC <= 3 Then
                    Sigma_y1 = Sigma_Stat_ris1(NC, i)
                    Sigma_y2 = Sigma_Stat_ris2(NC, i)
                    Ft = S_Stat_FT(NC, i)
                    Fx = S_Stat_FX(NC, i)
                    Fy = S_Stat_FY(NC, i)
                    Px = S_Stat_Px(NC, i)
                    Py = S_Stat_Py(NC, i)
                End If
                If NC >= 4 And NC <= 7 Then
                    Sigma_y1 = Sigma_Sism_ris1(NC, i)
                    Sigma_y2 = Sigma_Sism_ris2(NC, i)
                    Ft = S_Sism_FT(NC, i)
                    Fx = S_Sism_FX(NC, i)
                    Fy = S_Sism_FY(NC, i)
                    Px = S_Sism_Px(NC, i)
                    Py = S_Sism_Py(NC, i)
                End If
                If NC >= 8 And NC <= 9 Then
                    Sigma_y1 = RIB_Sigma_Sism_ris1(NC, i)
                    Sigma_y2 = RIB_Sigma_Sism_ris2(NC, i)
                    Ft = RIB_S_Sism_FT(NC, i)
                    Fx = RIB_S_Sism_FX(NC, i)
                    Fy = RIB_S_Sism_FY(NC, i)
                    Px = RIB_S_Sism_Px(NC, i)
                    Py = RIB_S_Sism_Py(NC, i)
                End If
                If Y2_Segmento <= Y1_Sez_Post(0) + Tolleranza Then GoTo segmen_esaminato_D
                If Y1_Segmento >= Y2_Sez_Post(0) - Tolleranza Then GoTo segmen_esaminato_D

                If Y1_Segmento >= Y1_Sez_Post(0) - Tolleranza And Y2_Segmento <= Y2_Sez_Post(0) + Tolleranza Then
                    Ft_seg1 = Fx
                    Fx_seg1 = Fy
                    ' Horizontal components are written in Fh with Fv 0, and their moment is taken
                    ' about Y_Lav with a negative sign. For example Fx 5 acting at Py 2.5 with
                    ' Y_Lav 1.5 gives M = -5.
                    Fy_seg1 = -Ft_seg1 * (Py - Y_Lav)

                    A1$ = " -Tratto n." & Format(i, "00              ")
                    A2$ = "Perm. Strutt.      "
                    A3$ = "Sfav "
                    A4 = Px - X
                    A5 = Py - Y_Segmento
                    A6 = Ft_seg1
                    A7 = 0
                    A8 = Ft_seg1
                    A9 = Fy_seg1
                    B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                    A$ = A$ & B$
                    Nro_righe_scritta = Nro_righe_scritta + 1
                    Ft_tot = Ft_tot + A7
                    Fx_tot = Fx_tot + A8
                    Fy_tot = Fy_tot + A9
                    GoTo segmen_esaminato_D
                End If
                If Y1_Segmento < Y1_Sez_Post(0) - Tolleranza And Y2_Segmento > Y2_Sez_Post(0) + Tolleranza Then
                    Sigma2 = Sigma_y2 + (Sigma_y1 - Sigma_y2) / (Y2_Segmento - Y1_Segmento) * (Y2_Segmento - Y2_Sez_Post(0))
                    Sigma1 = Sigma_y2 + (Sigma_y1 - Sigma_y2) / (Y2_Segmento - Y1_Segmento) * (Y2_Segmento - Y1_Sez_Post(0))
                    Ft_seg1 = (Sigma1 + Sigma2) / 2 * (Y2_Sez_Post(0) - Y1_Sez_Post(0))
                    Py = Sigma2 * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) / 2
                    Py = Py + (Sigma1 - Sigma2) * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) / 2 * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) / 3
                    Py = Py / (Sigma2 * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) + (Sigma1 - Sigma2) * (Y2_Sez_Post(0) - Y1_Sez_Post(0)) / 2)
                    Fx_seg1 = Ft_seg1 * (Fy / Ft)
                    Ft_seg1 = Ft_seg1 * (Fx / Ft)
                    ' After the ratio split Ft_seg1 holds the horizontal share, and its moment
                    ' uses the band centroid Py.
                    Fy_seg1 = -Ft_seg1 * (Py - Y_Lav)

                    A1$ = " -Tratto n." & Format(i, "00              ")
                    A2$ = "Perm. Strutt.      "
                    A3$ = "Sfav "
                    A4 = Px - X
                    A5 = Py - Y_Segmento
                    A6 = Ft_seg1
                    A7 = 0
                    A8 = Ft_seg1
                    A9 = Fy_seg1
                    B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                    A$ = A$ & B$
                    Nro_righe_scritta = Nro_righe_scritta + 1
                    Ft_tot = Ft_tot + A7
                    Fx_tot = Fx_tot + A8
                    Fy_tot = Fy_tot + A9
                    GoTo segmen_esaminato_D
                End If
                ' In the lower-crossing case the Fx_ names hold the two end pressures and the
                ' clipped area. After the split Fx_seg is the horizontal share, and that share is
                ' written.
                If Y1_Segmento < Y1_Sez_Post(0) - Tolleranza And Y2_Segmento < Y2_Sez_Post(0) - Tolleranza Then
                    Fx_seg2 = Sigma_y2
                    Fx_seg1 = Sigma_y2 + (Sigma_y1 - Sigma_y2) / (Y2_Segmento - Y1_Segmento) * (Y2_Segmento - Y1_Sez_Post(0))
                    Fx_seg = (Fx_seg1 + Fx_seg2) / 2 * (Y2_Segmento - Y1_Sez_Post(0))
                    Py = Fx_seg2 * (Y2_Segmento - Y1_Sez_Post(0)) * (Y2_Segmento - Y1_Sez_Post(0)) / 2
                    Py = Py + (Fx_seg1 - Fx_seg2) * (Y2_Segmento - Y1_Sez_Post(0)) / 2 * (Y2_Segmento - Y1_Sez_Post(0)) / 3
                    Py = Py / (Fx_seg2 * (Y2_Segmento - Y1_Sez_Post(0)) + (Fx_seg1 - Fx_seg2) * (Y2_Segmento - Y1_Sez_Post(0)) / 2)
                    ' The vertical share is taken first from the unsplit area, as in the vertical
                    ' pass.
                    Ft_seg = Fx_seg * (Fy / Ft)
                    Fx_seg = Fx_seg * (Fx / Ft)
                    Fy_seg1 = -Fx_seg * (Py - Y_Lav)
                    Ft_seg1 = Ft_seg
                    Fx_seg1 = Fx_seg

                    A1$ = " -Tratto n." & Format(i, "00              ")
                    A2$ = "Perm. Strutt.      "
                    A3$ = "Sfav "
                    A4 = Px - X
                    A5 = Py - Y_Segmento
                    A6 = Fx_seg1
                    A7 = 0
                    A8 = Fx_seg1
                    A9 = Fy_seg1
                    B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                    A$ = A$ & B$
                    Nro_righe_scritta = Nro_righe_scritta + 1
                    Ft_tot = Ft_tot + A7
                    Fx_tot = Fx_tot + A8
                    Fy_tot = Fy_tot + A9
                    GoTo segmen_esaminato_D
                End If
                If Y1_Segmento > Y1_Sez_Post(0) + Tolleranza And Y2_Segmento > Y2_Sez_Post(0) + Tolleranza Then
                    Fx_seg2 = Sigma_y1
                    Fx_seg1 = Sigma_y2 + (Sigma_y1 - Sigma_y2) / (Y2_Segmento - Y1_Segmento) * (Y2_Segmento - Y2_Sez_Post(0))
                    Fx_seg = (Fx_seg1 + Fx_seg2) / 2 * (Y2_Sez_Post(0) - Y1_Segmento)
                    Py = Fx_seg1 * (Y2_Sez_Post(0) - Y1_Segmento) * (Y2_Sez_Post(0) - Y1_Segmento) / 2
                    Py = Py + (Fx_seg2 - Fx_seg1) * (Y2_Sez_Post(0) - Y1_Segmento) / 2 * (Y2_Sez_Post(0) - Y1_Segmento) / 3
                    Py = Py / (Fx_seg1 * (Y2_Sez_Post(0) - Y1_Segmento) + (Fx_seg2 - Fx_seg1) * (Y2_Sez_Post(0) - Y1_Segmento) / 2)
                    Ft_seg = Fx_seg * (Fy / Ft)
                    Fx_seg = Fx_seg * (Fx / Ft)
                    Fy_seg1 = -Fx_seg * (Py - Y_Lav)
                    Ft_seg1 = Ft_seg
                    Fx_seg1 = Fx_seg

                    A1$ = " -Tratto n." & Format(i, "00              ")
                    A2$ = "Perm. Strutt.      "
                    A3$ = "Sfav "
                    A4 = Px - X
                    A5 = Py - Y_Segmento
                    A6 = Fx_seg1
                    A7 = 0
                    A8 = Fx_seg1
                    A9 = Fy_seg1
                    B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                    A$ = A$ & B$
                    Nro_righe_scritta = Nro_righe_scritta + 1
                    Ft_tot = Ft_tot + A7
                    Fx_tot = Fx_tot + A8
                    Fy_tot = Fy_tot + A9

                    GoTo segmen_esaminato_D
                End If

segmen_esaminato_D:
            Next i
            ' The clipped horizontal pass is complete, so the fallback loop is jumped over and
            ' control goes to the groundwater block.
            GoTo NEXT_segmento_E
        End If
' The fallback horizontal pass clips against a band formed as the envelope of section 0 and
' section I_Sez.
errore_definizione_sequenza_D:
        NrC = N_Segmenti

        For i = 1 To NrC
            Ft_seg1 = 0
            Fx_seg1 = 0
            Fy_seg1 = 0
            ' Y_Lav and the band limits are set only inside this loop, so with N_Segmenti zero the
            ' water rows keep the section-0 values.
            Y_Lav = (Y1_Sez_Post(I_Sez) + Y2_Sez_Post(I_Sez)) / 2
            ' The envelope widens the band: for example section 0 at 1..3 and section I_Sez at
            ' 0.5..2.5 give Y_min 0.5 and Y_max 3.
            If Y1_Sez_Post(I_Sez) < Y_min Then Y_min = Y1_Sez_Post(I_Sez)
            If Y2_Sez_Post(I_Sez) > Y_max Then Y_max = Y2_Sez_Post(I_Sez)
            X_Segmento1 = x1_Segm(i)
            Y_Segmento1 = y1_Segm(i)
            X_Segmento2 = x2_Segm(i)
            Y_Segmento2 = y2_Segm(i)

            If NC <= 3 Then
                Sigma_y1 = Sigma_Stat_ris1(NC, i)
                Sigma_y2 = Sigma_Stat_ris2(NC, i)
                Ft = S_Stat_FT(NC, i)
                Fx = S_Stat_FX(NC, i)
                Fy = S_Stat_FY(NC, i)
                Px = S_Stat_Px(NC, i)
                Py = S_Stat_Py(NC, i)
            End If
            If NC >= 4 And NC <= 7 Then
                Sigma_y1 = Sigma_Sism_ris1(NC, i)
                Sigma_y2 = Sigma_Sism_ris2(NC, i)
                Ft = S_Sism_FT(NC, i)
                Fx = S_Sism_FX(NC, i)
                Fy = S_Sism_FY(NC, i)
                Px = S_Sism_Px(NC, i)
                Py = S_Sism_Py(NC, i)
            End If
            If NC >= 8 And NC <= 9 Then
                Sigma_y1 = RIB_Sigma_Sism_ris1(NC, i)
                Sigma_y2 = RIB_Sigma_Sism_ris2(NC, i)
                Ft = RIB_S_Sism_FT(NC, i)
                Fx = RIB_S_Sism_FX(NC, i)
                Fy = RIB_S_Sism_FY(NC, i)
                Px = RIB_S_Sism_Px(NC, i)
                Py = RIB_S_Sism_Py(NC, i)
            End If

            ' As before, segments wholly outside the band with Tolleranza margin add nothing.
            If Y_Segmento2 <= Y_min + Tolleranza Then GoTo segmen_esaminato_E
            If Y_Segmento1 >= Y_max - Tolleranza Then GoTo segmen_esaminato_E

            ' A segment inside the band contributes its stored horizontal resultant, with the
            ' moment about the mid-height of section I_Sez.
            If Y_Segmento1 >= Y_min - Tolleranza And Y_Segmento2 <= Y_max + Tolleranza Then
                Ft_seg1 = Fx
                Fx_seg1 = Fy
                Fy_seg1 = -Ft_seg1 * (Py - Y_Lav)

                A1$ = " -Tratto n." & Format(i, "00              ")
                A2$ = "Perm. Strutt.      "
                A3$ = "Sfav "
                A4 = Px - X
                A5 = Py - Y_Segmento
                A6 = Ft_seg1
                A7 = 0
                A8 = Ft_seg1
                A9 = Fy_seg1
                B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                A$ = A$ & B$
                Nro_righe_scritta = Nro_righe_scritta + 1
                Ft_tot = Ft_tot + A7
                Fx_tot = Fx_tot + A8
                Fy_tot = Fy_tot + A9
                GoTo segmen_esaminato_E
            End If
            ' This spanning test uses inclusive comparisons with the tolerance, unlike the clipped
            ' pass, so a segment that ends exactly at the band limits is handled here.
            If Y_Segmento1 <= Y_min + Tolleranza And Y_Segmento2 >= Y_max - Tolleranza Then
                Sigma2 = Sigma_y2 + (Sigma_y1 - Sigma_y2) / (Y_Segmento2 - Y_Segmento1) * (Y_Segmento2 - Y_max)
                Sigma1 = Sigma_y2 + (Sigma_y1 - Sigma_y2) / (Y_Segmento2 - Y_Segmento1) * (Y_Segmento2 - Y_min)
                Ft_seg1 = (Sigma1 + Sigma2) / 2 * (Y_max - Y_min)
                Py = Sigma2 * (Y_max - Y_min) * (Y_max - Y_min) / 2
                Py = Py + (Sigma1 - Sigma2) * (Y_max - Y_min) / 2 * (Y_max - Y_min) / 3
                Py = Py / (Sigma2 * (Y_max - Y_min) + (Sigma1 - Sigma2) * (Y_max - Y_min) / 2)
                Fx_seg1 = Ft_seg1 * (Fy / Ft)
                Ft_seg1 = Ft_seg1 * (Fx / Ft)
                Fy_seg1 = -Ft_seg1 * (Py - Y_Lav)

                A1$ = " -Tratto n." & Format(i, "00              ")
                A2$ = "Perm. Strutt.      "
                A3$ = "Sfav "
                A4 = Px - X
                A5 = Py - Y_Segmento
                A6 = Ft_seg1
                A7 = 0
                A8 = Ft_seg1
                A9 = Fy_seg1
                B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                A$ = A$ & B$
                Nro_righe_scritta = Nro_righe_scritta + 1
                Ft_tot = Ft_tot + A7
                Fx_tot = Fx_tot + A8
                Fy_tot = Fy_tot + A9
                GoTo segmen_esaminato_E
            End If
            ' The lower-crossing case over the envelope band follows the same trapezoid and
            ' centroid rules as the section-0 version.
            If Y_Segmento1 < Y_min - Tolleranza And Y_Segmento2 < Y_max - Tolleranza Then
                Ft_seg2 = Sigma_y2
                Ft_seg1 = Sigma_y2 + (Sigma_y1 - Sigma_y2) / (Y_Segmento2 - Y_Segmento1) * (Y_Segmento2 - Y_min)
                Ft_seg = (Ft_seg1 + Ft_seg2) / 2 * (Y_Segmento2 - Y_min)
                Py = Ft_seg2 * (Y_Segmento2 - Y_min) * (Y_Segmento2 - Y_min) / 2
                Py = Py + (Ft_seg1 - Ft_seg2) * (Y_Segmento2 - Y_min) / 2 * (Y_Segmento2 - Y_min) / 3
                Py = Py / (Ft_seg2 * (Y_Segmento2 - Y_min) + (Ft_seg1 - Ft_seg2) * (Y_Segmento2 - Y_min) / 2)
                Fx_seg = Ft_seg * (Fy / Ft)
                Ft_seg = Ft_seg * (Fx / Ft)
                Fx_seg1 = Fx_seg
                Ft_seg1 = Ft_seg
                Fy_seg1 = -Ft_seg1 * (Py - Y_Lav)
                A1$ = " -Tratto n." & Format(i, "00              ")
                A2$ = "Perm. Strutt.      "
                A3$ = "Sfav "
                A4 = Px - X
                A5 = Py - Y_Segmento
                A6 = Ft_seg1
                A7 = 0
                A8 = Ft_seg1
                A9 = Fy_seg1
                B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                A$ = A$ & B$
                Nro_righe_scritta = Nro_righe_scritta + 1
                Ft_tot = Ft_tot + A7
                Fx_tot = Fx_tot + A8
                Fy_tot = Fy_tot + A9

                GoTo segmen_esaminato_E
            End If
            ' The upper-crossing case over the envelope band keeps the part from the segment
            ' bottom up to Y_max.
            If Y_Segmento1 > Y_min + Tolleranza And Y_Segmento2 > Y_max + Tolleranza Then
                Ft_seg2 = Sigma_y1
                Ft_seg1 = Sigma_y2 + (Sigma_y1 - Sigma_y2) / (Y_Segmento2 - Y_Segmento1) * (Y_Segmento2 - Y_max)
                Ft_seg = (Ft_seg1 + Ft_seg2) / 2 * (Y_max - Y_Segmento1)
                Py = Ft_seg1 * (Y_max - Y_Segmento1) * (Y_max - Y_Segmento1) / 2
                Py = Py + (Ft_seg2 - Ft_seg1) * (Y_max - Y_Segmento1) / 2 * (Y_max - Y_Segmento1) / 3
                Py = Py / (Ft_seg1 * (Y_max - Y_Segmento1) + (Ft_seg2 - Ft_seg1) * (Y_max - Y_Segmento1) / 2)
                Fx_seg = Ft_seg * (Fy / Ft)
                Ft_seg = Ft_seg * (Fx / Ft)
                Fx_seg1 = Fx_seg
                Ft_seg1 = Ft_seg
                Fy_seg1 = -Ft_seg1 * (Py - Y_Lav)
                A1$ = " -Tratto n." & Format(i, "00              ")
                A2$ = "Perm. Strutt.      "
                A3$ = "Sfav "
                A4 = Px - X
                A5 = Py - Y_Segmento
                A6 = Ft_seg1
                A7 = 0
                A8 = Ft_seg1
                A9 = Fy_seg1
                B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                A$ = A$ & B$
                Nro_righe_scritta = Nro_righe_scritta + 1
                Ft_tot = Ft_tot + A7
                Fx_tot = Fx_tot + A8
                Fy_tot = Fy_tot + A9


                GoTo segmen_esaminato_E
            End If

segmen_esaminato_E:
        Next i

        'SPINTA IDROSTATICA FREATICO
NEXT_segmento_E:
        ' Groundwater rows appear only when the water level Hw is above the bottom of section
        ' I_Sez by more than Tolleranza.
        If Hw > Y1_Sez_Post(I_Sez) + Tolleranza Then
            If Y1_Sez_Post(I_Sez) < Y_min Then Y_min = Y1_Sez_Post(I_Sez)
            If Y2_Sez_Post(I_Sez) > Y_max Then Y_max = Y2_Sez_Post(I_Sez)
            ' Hc is the water depth at the band bottom and Hw2 the depth at its top, clamped at 0
            ' when the water lies below Y_max. Hc - Hw2 is then the wetted height inside the band.
            Hc = Hw - Y_min
            Hw2 = Hw - Y_max
            If Hw2 < 0 Then Hw2 = 0
            ' The pressures are the unit weight Gw times depth, at the bottom and at the top of
            ' the band.
            Pso1_Falda = Gw * Hc
            Pso2_Falda = Gw * Hw2
            ' The wetted diagram is split into a rectangle of the top pressure and a triangle of
            ' the excess.
            Ty_Idro = Pso2_Falda * (Hc - Hw2)
            Ty_Dro = (Pso1_Falda - Pso2_Falda) * (Hc - Hw2) / 2
            Pw_Tot = (Ty_Idro + Ty_Dro)
            ' Sw_Tot is the water moment about Y_Lav: the rectangle acts at mid-height and the
            ' triangle at one third above Y_min. For example Gw 10, band 0..4, Hw 3 and Y_Lav 2
            ' give Pw 45 and Sw -45.
            Sw_Tot = Ty_Idro * (Y_min + (Hc - Hw2) / 2 - Y_Lav)
            Sw_Tot = Sw_Tot + Ty_Dro * (Y_min + (Hc - Hw2) / 3 - Y_Lav)
            ' Water takes the second factor of each static family, and Csi2(2) for seismic
            ' combinations.
            If NC = 1 Then Fz = A1_2
            If NC = 2 Then Fz = A2_2
            If NC = 3 Then Fz = EQU_2
            If NC > 3 Then Fz = Csi2(2)

            ' Pw_Tot and Sw_Tot are scaled by the same factor, so their ratio, the lever arm A5,
            ' does not change with the vertical seismic coefficient.
            If NC = 4 Or NC = 6 Then
                Pw_Tot = Pw_Tot * (1 - k_sism_V)
                Sw_Tot = Sw_Tot * (1 - k_sism_V)
            End If
            If NC = 5 Or NC = 7 Then
                Pw_Tot = Pw_Tot * (1 + k_sism_V)
                Sw_Tot = Sw_Tot * (1 + k_sism_V)
            End If
            If NC = 8 Then
                Pw_Tot = Pw_Tot * (1 - RIB_k_sism_V)
                Sw_Tot = Sw_Tot * (1 - RIB_k_sism_V)
            End If
            If NC = 9 Then
                Pw_Tot = Pw_Tot * (1 + RIB_k_sism_V)
                Sw_Tot = Sw_Tot * (1 + RIB_k_sism_V)
            End If

            A1$ = "Spinta IdroSTATICA         "
            A2$ = "Perm. Strutt.      "
            A3$ = "Sfav "
            A4 = X_Sez_Post(0) - X
            ' This guard keeps a zero resultant from dividing by zero; A5 is then set to 0.
            If Pw_Tot = 0 Then
                A5 = 0
            Else
                A5 = Sw_Tot / Pw_Tot
            End If
            A6 = Pw_Tot
            A7 = 0
            A8 = Pw_Tot * Fz
            ' Following the horizontal convention, M is the negative of Fh times the lever arm. In
            ' the example above A5 is -1, so M is +45 * Fz.
            A9 = -A8 * A5
            B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
            A$ = A$ & B$
            Nro_righe_scritta = Nro_righe_scritta + 1
            Ft_tot = Ft_tot + A7
            Fx_tot = Fx_tot + A8
            Fy_tot = Fy_tot + A9


            ' The hydrodynamic row is added only when the flag is 1 and the combination is
            ' seismic.
            If Considera_Idrodinamica = 1 Then
                If NC > 3 Then
                    If NC >= 4 And NC <= 7 Then 'SISMICA
                        ' The pressure grows with the square root of depth: k 0.1, Gw 10, Hw 4 and
                        ' Hc 4 give 0.875 * 0.1 * 10 * 4 = 3.5 at the band bottom.
                        Pwd1 = 7.0 / 8 * k_sism_H * Gw * Math.Sqrt(Hw * Hc)  '<== non lineare
                        Pwd2 = 7.0 / 8 * k_sism_H * Gw * Math.Sqrt(Hw * Hw2)  '<== non lineare
                    End If
                    If NC >= 8 And NC <= 9 Then
                        Pwd1 = 7.0 / 8 * RIB_k_sism_H * Gw * Math.Sqrt(Hw * Hc)  '<== non lineare
                        Pwd2 = 7.0 / 8 * RIB_k_sism_H * Gw * Math.Sqrt(Hw * Hw2)  '<== non lineare
                    End If
                    ' The two end pressures are averaged over the wetted height, so the curved
                    ' profile is treated as a trapezoid: with 3.5 and 0 over a height of 4 the
                    ' result is 7.
                    Ty_Idro = (Pwd1 + Pwd2) / 2 * (Hc - Hw2)
                    A6 = (Ty_Idro)
                    A1$ = "Spinta idroDINAMINCA       "
                    A2$ = "Perm. Strutt.      "
                    A3$ = "Sfav "
                    A4 = X_Sez_Post(0) - X
                    ' The lever arm is 0, so this row adds shear only and no moment.
                    A5 = 0
                    A7 = 0
                    A8 = Fz * A6
                    A9 = A8 * A5
                    B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                    A$ = A$ & B$
                    Nro_righe_scritta = Nro_righe_scritta + 1
                    Ft_tot = Ft_tot + A7
                    Fx_tot = Fx_tot + A8
                    Fy_tot = Fy_tot + A9
                End If
            End If
        End If

        ' When the section abscissa reaches Module1.X(1, 2) within Tolleranza, the ground
        ' reactions are left out. The pile reactions below are not affected by this jump.
        If X >= Module1.X(1, 2) - Tolleranza Then GoTo SKIP_trave_rovescia
        ' Without piles, the foundation-soil reactions for this section and combination are
        ' written with their sign reversed, acting at PX_RTV and at height 0.
        If i_micro = 0 Then
            A1$ = "Reaz. V  terreno di fond.  "
            A2$ = "                   "
            A3$ = "     "
            Fz = 1
            A4 = PX_RTV(I_Sez, NC) - X
            A5 = 0 - Y_Segmento
            ' The stored reaction is negated so that it opposes the loads in the sums.
            A6 = -PRT_V(I_Sez, NC)
            A7 = A6 * Fz
            A8 = 0
            A9 = A7 * A4
            B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
            A$ = A$ & B$
            Nro_righe_scritta = Nro_righe_scritta + 1
            Ft_tot = Ft_tot + A7
            Fx_tot = Fx_tot + A8
            Fy_tot = Fy_tot + A9

            A1$ = "Reaz. H  terreno di fond.  "
            A2$ = "                   "
            A3$ = "     "
            Fz = 1
            A4 = PX_RTV(I_Sez, NC) - X
            A5 = 0 - Y_Segmento
            A6 = -PRT_H(I_Sez, NC)
            A7 = 0
            A8 = A6 * Fz
            ' The horizontal reaction follows the same -F * lever rule as the other horizontal
            ' rows, here with lever arm -Y_Segmento.
            A9 = -A6 * A5
            B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
            A$ = A$ & B$
            Nro_righe_scritta = Nro_righe_scritta + 1
            Ft_tot = Ft_tot + A7
            Fx_tot = Fx_tot + A8
            Fy_tot = Fy_tot + A9
        End If

SKIP_trave_rovescia:

        ' With piles, each pile row's reaction is negated and applied at height 0, in the same way
        ' as the ground reactions.
        If i_micro = 1 Then
            ' A pile row is written only when that pile lies at a larger abscissa than X; a pile
            ' at or before the section contributes nothing.
            If xm_Micro > X Then
                A1$ = "Reaz. V. Pali monte        "
                A2$ = "                   "
                A3$ = "     "
                Fz = 1
                A4 = xm_Micro - X
                A5 = 0 - Y_Segmento
                A6 = -PRP_V(I_Sez, NC)
                A7 = A6 * Fz
                A8 = 0
                A9 = A7 * A4
                B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                A$ = A$ & B$
                Nro_righe_scritta = Nro_righe_scritta + 1
                Ft_tot = Ft_tot + A7
                Fx_tot = Fx_tot + A8
                Fy_tot = Fy_tot + A9

                A1$ = "Reaz. H. Pali monte        "
                A2$ = "                   "
                A3$ = "     "
                Fz = 1
                A4 = xm_Micro - X
                A5 = 0 - Y_Segmento
                A6 = -PRP_H(I_Sez, NC)
                A7 = 0
                A8 = A6 * Fz
                A9 = -A6 * A5
                B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                A$ = A$ & B$
                Nro_righe_scritta = Nro_righe_scritta + 1
                Ft_tot = Ft_tot + A7
                Fx_tot = Fx_tot + A8
                Fy_tot = Fy_tot + A9
            End If

            If xv_Micro > X Then
                A1$ = "Reaz. V. Pali valle        "
                A2$ = "                   "
                A3$ = "     "
                Fz = 1
                A4 = xv_Micro - X
                A5 = 0 - Y_Segmento
                A6 = -PRP_VV(I_Sez, NC)
                A7 = A6 * Fz
                A8 = 0
                A9 = A7 * A4
                B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                A$ = A$ & B$
                Nro_righe_scritta = Nro_righe_scritta + 1
                Ft_tot = Ft_tot + A7
                Fx_tot = Fx_tot + A8
                Fy_tot = Fy_tot + A9

                A1$ = "Reaz. H. Pali valle        "
                A2$ = "                   "
                A3$ = "     "
                Fz = 1
                A4 = xv_Micro - X
                A5 = 0 - Y_Segmento
                A6 = -PRP_HV(I_Sez, NC)
                A7 = 0
                A8 = A6 * Fz
                A9 = -A6 * A5
                B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                A$ = A$ & B$
                Nro_righe_scritta = Nro_righe_scritta + 1
                Ft_tot = Ft_tot + A7
                Fx_tot = Fx_tot + A8
                Fy_tot = Fy_tot + A9
            End If
        End If

        'SOTTOSPINTA IDROSTATICA
        If Hw > 0 Or HwA > 0 Then
            ' Uplift needs both water present (Hw or HwA above 0) and Considera_Sottospinta set to
            ' 1.
            If Considera_Sottospinta = 1 Then
                ' This uses the same abscissa limit as the ground reactions, but as a condition
                ' rather than a jump.
                If X < Module1.X(1, 2) - Tolleranza Then
                    A1$ = "Sottospinta Idrostatica    "
                    A2$ = "Perm. Strutt.      "
                    A3$ = "Sfav "
                    ' PX_RW is used as the lever arm as stored, without subtracting X.
                    A4 = PX_RW(I_Sez, NC)
                    A5 = 0 - Y_Segmento

                    If NC = 1 Then Fz = A1_2
                    If NC = 2 Then Fz = A2_2
                    If NC = 3 Then Fz = EQU_2
                    If NC > 3 Then Fz = Csi2(1)
                    ' PRW_V is treated as the factored value: F is recovered by dividing it by Fz,
                    ' so that F times Coef matches Fv in the printed row.
                    A6 = -(PRW_V(I_Sez, NC)) / Fz


                    A7 = -(PRW_V(I_Sez, NC))
                    A8 = 0
                    A9 = A7 * A4
                    B$ = Scrivi_Record1(A1$, A2$, A3$, A6, Fz, A7, A8, A4, A5, A9)
                    A$ = A$ & B$
                    Nro_righe_scritta = Nro_righe_scritta + 1
                    Ft_tot = Ft_tot + A7
                    Fx_tot = Fx_tot + A8
                    Fy_tot = Fy_tot + A9
                End If
            End If
        End If

        A$ = A$ & "===============================================================================================================" & vbCrLf


        ' The totals line puts T under Fv and N under Fh, then pads to place M under the moment
        ' column.
        A$ = A$ & "Totali:                                                           "

        ' Each number is formatted with two decimals and left-padded to the column width, 10
        ' characters here.
        B$ = Format(Ft_tot, "######0.00")
        If Len(B$) < 10 Then B$ = StrDup(10 - Len(B$), " ") & B$
        ' Format follows the current culture, so the decimal mark may be a comma; the character
        ' three places from the end is forced to a dot. For example "1234,50" padded to "
        ' 1234,50" becomes "   1234.50".
        Mid$(B$, Len(B$) - 2, 1) = "."
        A$ = A$ & B$

        ' The Fh column is one character narrower, 9, than the other two total columns.
        B$ = Format(Fx_tot, "#####0.00")
        If Len(B$) < 9 Then B$ = StrDup(9 - Len(B$), " ") & B$
        Mid$(B$, Len(B$) - 2, 1) = "."
        A$ = A$ & B$

        A$ = A$ & "              "
        B$ = Format(Fy_tot, "######0.00")
        If Len(B$) < 10 Then B$ = StrDup(10 - Len(B$), " ") & B$
        Mid$(B$, Len(B$) - 2, 1) = "."
        A$ = A$ & B$

        A$ = A$ & vbCrLf

        ' The three summary lines repeat M, N and T at width 10 with a unit suffix chosen by
        ' Units; another Units value leaves the suffix off.
        B$ = Format(Fy_tot, "######0.00")
        If Len(B$) < 10 Then B$ = StrDup(10 - Len(B$), " ") & B$
        Mid$(B$, Len(B$) - 2, 1) = "."
        If Units = 3 Then B$ = B$ & "   kNm"
        If Units = 2 Then B$ = B$ & "   kgm"
        If Units = 1 Then B$ = B$ & "    tm"
        A$ = A$ & "Momento Flettente:  M =  " & B$
        ' The sign legend reads the sign of the moment total, with zero reported as positive.
        If Fy_tot >= 0 Then A$ = A$ & " (>0 ribalta verso il basso)" & vbCrLf
        If Fy_tot < 0 Then A$ = A$ & " (<0 ribalta verso l'alto)" & vbCrLf

        B$ = Format(Fx_tot, "######0.00")
        If Len(B$) < 10 Then B$ = StrDup(10 - Len(B$), " ") & B$
        Mid$(B$, Len(B$) - 2, 1) = "."
        If Units = 3 Then B$ = B$ & "   kN"
        If Units = 2 Then B$ = B$ & "   kg"
        If Units = 1 Then B$ = B$ & "    t"
        A$ = A$ & "Forza Assiale:      N =  " & B$
        If Fx_tot >= 0 Then A$ = A$ & "  (>0 compressione)" & vbCrLf
        If Fx_tot < 0 Then A$ = A$ & "  (<0 trazione)" & vbCrLf

        B$ = Format(Ft_tot, "######0.00")
        If Len(B$) < 10 Then B$ = StrDup(10 - Len(B$), " ") & B$
        Mid$(B$, Len(B$) - 2, 1) = "."
        If Units = 3 Then B$ = B$ & "   kN"
        If Units = 2 Then B$ = B$ & "   kg"
        If Units = 1 Then B$ = B$ & "    t"
        A$ = A$ & "Forza di Taglio:    T =  " & B$
        If Ft_tot >= 0 Then A$ = A$ & "  (>0 verso il basso)" & vbCrLf
        If Ft_tot < 0 Then A$ = A$ & "  (<0 verso l'alto)" & vbCrLf

        ' The five lines added here are the closing rule, the totals line and the three summary
        ' lines.
        Nro_righe_scritta = Nro_righe_scritta + 5

        ' The caller receives the text and Nro_righe_scritta has been advanced; the function does
        ' no other output itself.
        Return A$

    End Function

End Module
