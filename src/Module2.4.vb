' Sizes the shared module-level arrays used by the calculation: material and layer data, segment
' pressures, per-combination results, section forces and reinforcement. Each array gets its size
' from an upper-bound variable such as Nmax_Mat, NumstratiMax, N_Segmenti_Max, N_Comb or a section
' maximum. No ReDim here uses Preserve, so a call discards whatever the arrays held and leaves
' every element at its type's default, zero for numeric types. The bound variables must be set
' before the call, and values stored in these arrays must be written after it, or they are lost. A
' bound n gives indices 0 through n, so n + 1 slots.
Imports System.Math

Partial Module Module2

    ''' <summary>
    ''' Takes no arguments and returns nothing; it works only by reassigning the module-level
    ''' arrays. A second call wipes anything computed after the first. A bound still at zero does
    ''' not give an empty array but a single slot at index 0.
    ''' </summary>
    Public Sub Ridimensiona_Variabili()


        ' Numnp has one entry per material on the same Nmax_Mat bound as the first index of X and
        ' Y, so material m's points are X(m, 0..NumnpMax) and Y(m, 0..NumnpMax).
        ReDim Numnp(Nmax_Mat)
        ReDim Gamma_Mat(Nmax_Mat)
        ReDim Tipo_Mat(Nmax_Mat)
        ' With Nmax_Mat = 3 and NumnpMax = 100, X and Y each get 4 × 101 = 404 elements; writing a
        ' point index above NumnpMax raises IndexOutOfRangeException.
        ReDim X(Nmax_Mat, NumnpMax), Y(Nmax_Mat, NumnpMax)

        'PESO, AREA E CDG DEI CONTORNI DEI MATERIALI
        ReDim Area_mat(Nmax_Mat)
        ' These arrays share the Nmax_Mat bound with Numnp, X and Y, so one index m refers to the
        ' same material in all of them.
        ReDim Peso_mat(Nmax_Mat)
        ReDim Xg_mat(Nmax_Mat)
        ReDim Yg_mat(Nmax_Mat)

        'DATI DEI MATERIALI
        ReDim H_Strato(NumstratiMax), Gamma_Strato(NumstratiMax), Gamma_Strato_D1(NumstratiMax), Gamma_Strato_D2(NumstratiMax)
        ' The base, D1 and D2 variants of unit weight, cohesion and friction angle are parallel
        ' arrays on NumstratiMax, so one layer index i reads matching values across every variant.
        ReDim Coe_Strato(NumstratiMax), Coe_Strato_D1(NumstratiMax), Coe_Strato_D2(NumstratiMax), Phi_Strato(NumstratiMax), Phi_Strato_D1(NumstratiMax), Phi_Strato_D2(NumstratiMax)
        ReDim Alpha_Strato(NumstratiMax)
        ReDim Estremo_SX_Strato(NumstratiMax), Estremo_DX_Strato(NumstratiMax)
        ' The _Plot extremes are separate arrays on the same bound as the calculation extremes, so
        ' the two pairs can hold different values for the same layer.
        ReDim Estremo_SX_Strato_Plot(NumstratiMax), Estremo_DX_Strato_Plot(NumstratiMax)

        'DATI MATERIALI TERRENO
        'CARATTERISTICHE DELLE RIENTRANZE
        ReDim pnt_ini_rientranza(Num_Max_Rientranze), pnt_fin_rientranza(Num_Max_Rientranze)
        ' Rientranza k keeps its point count in Nro_pti_R(k) and its points in row k of x_pto_R
        ' and y_pto_R; that count may not exceed Num_Max_Punti_per_Rientranza. n_strato_pto uses
        ' the same (k, point) layout.
        ReDim Nro_pti_R(Num_Max_Rientranze)
        ReDim x_pto_R(Num_Max_Rientranze, Num_Max_Punti_per_Rientranza)
        ReDim y_pto_R(Num_Max_Rientranze, Num_Max_Punti_per_Rientranza)
        ReDim n_strato_pto(Num_Max_Rientranze, Num_Max_Punti_per_Rientranza)

        'MEZZERIA TERRENO

        ReDim x_MT(Num_Aree_Terreno, 4), y_MT(Num_Aree_Terreno, 4), Area_Terreno(Num_Aree_Terreno)
        ReDim Strato_Terreno(Num_Aree_Terreno), Gamma_Terreno(Num_Aree_Terreno)
        ReDim Massa_Terreno(Num_Aree_Terreno), Xg_massa_Terreno(Num_Aree_Terreno), Yg_Massa_Terreno(Num_Aree_Terreno)

        'DATI DEL TERRENO A TERGO SU OPERA
        'GEOMETRIA DEL PROFILO DI MONTE
        ReDim x_profilo(Numnp_Profilo_Max), y_profilo(Numnp_Profilo_Max), N_terreno_profilo(Numnp_Profilo_Max)

        'DATI DEI MATERIALI
        ReDim H_Strato_Ant(NumstratiMax_Ant), Gamma_Strato_Ant(NumstratiMax_Ant), Gamma_StratoA_D1(NumstratiMax_Ant), Gamma_StratoA_D2(NumstratiMax_Ant)
        ' The _Ant layer arrays mirror the first set but use their own bound NumstratiMax_Ant, so
        ' the two sides can differ in layer count and an index valid on one side need not be valid
        ' on the other.
        ReDim Coe_Strato_Ant(NumstratiMax_Ant), Coe_StratoA_D1(NumstratiMax_Ant), Coe_StratoA_D2(NumstratiMax_Ant), Phi_Strato_Ant(NumstratiMax_Ant), Phi_StratoA_D1(NumstratiMax_Ant), Phi_StratoA_D2(NumstratiMax_Ant)
        ReDim Alpha_Strato_Ant(NumstratiMax_Ant)
        ReDim Estremo_SX_Strato_Ant(NumstratiMax_Ant), Estremo_DX_Strato_Ant(NumstratiMax_Ant)
        ReDim Estremo_SX_Strato_Ant_Plot(NumstratiMax_Ant), Estremo_DX_Strato_Ant_Plot(NumstratiMax_Ant)

        'DATI MATERIALI TERRENO

        'CARATTERISTICHE DELLE RIENTRANZE
        ReDim pnt_ini_rientranza_ant(Num_Max_Rientranze), pnt_fin_rientranza_ant(Num_Max_Rientranze)
        ' The A rientranza arrays reuse Num_Max_Rientranze and Num_Max_Punti_per_Rientranza, so
        ' both sides share the same capacity limits.
        ReDim Nro_pti_RA(Num_Max_Rientranze)
        ReDim x_pto_RA(Num_Max_Rientranze, Num_Max_Punti_per_Rientranza)
        ReDim y_pto_RA(Num_Max_Rientranze, Num_Max_Punti_per_Rientranza)
        ReDim n_strato_ptoA(Num_Max_Rientranze, Num_Max_Punti_per_Rientranza)

        'MEZZERIA TERRENO
        ReDim x_MTA(Num_Aree_TerrenoA, 4), y_MTA(Num_Aree_TerrenoA, 4), Area_TerrenoA(Num_Aree_TerrenoA)
        ' The A area arrays are bounded by Num_Aree_TerrenoA, independently of the
        ' Num_Aree_Terreno used for the first side.
        ReDim Strato_TerrenoA(Num_Aree_TerrenoA), Gamma_TerrenoA(Num_Aree_TerrenoA)
        ReDim Massa_TerrenoA(Num_Aree_TerrenoA), Xg_massa_TerrenoA(Num_Aree_TerrenoA), Yg_Massa_TerrenoA(Num_Aree_TerrenoA)


        'CONDIZIONI SPINTA DINAMICA
        ReDim x1_Segm(N_Segmenti_Max), y1_Segm(N_Segmenti_Max), x2_Segm(N_Segmenti_Max), y2_Segm(N_Segmenti_Max), N_terreno_Segm(N_Segmenti_Max), Csi_Segm(N_Segmenti_Max)
        ' ko and ka are indexed by layer on NumstratiMax, while the Theta and ka_Sis arrays below
        ' are indexed by segment on N_Segmenti_Max. A layer index used on a segment array, or the
        ' reverse, can exceed whichever bound is smaller.
        ReDim ko_D1(NumstratiMax), ko_D2(NumstratiMax), ka_D1(NumstratiMax), ka_D2(NumstratiMax)
        ReDim Theta_SisUp_D1(N_Segmenti_Max), ka_SisUp_D1(N_Segmenti_Max)
        ReDim Theta_SisDw_D1(N_Segmenti_Max), ka_SisDw_D1(N_Segmenti_Max)
        ReDim Theta_SisUp_D2(N_Segmenti_Max), ka_SisUp_D2(N_Segmenti_Max)
        ReDim Theta_SisDw_D2(N_Segmenti_Max), ka_SisDw_D2(N_Segmenti_Max)
        ' Each RIB_ array mirrors a seismic Up/Dw array on the same bound, so one segment index
        ' addresses both the plain and the RIB_ value.
        ReDim RIB_Theta_SisUp_D1(N_Segmenti_Max), RIB_ka_SisUp_D1(N_Segmenti_Max)
        ReDim RIB_Theta_SisDw_D1(N_Segmenti_Max), RIB_ka_SisDw_D1(N_Segmenti_Max)
        ReDim RIB_Theta_SisUp_D2(N_Segmenti_Max), RIB_ka_SisUp_D2(N_Segmenti_Max)
        ReDim RIB_Theta_SisDw_D2(N_Segmenti_Max), RIB_ka_SisDw_D2(N_Segmenti_Max)

        ' On the A side, only y1, y2 and the terrain number are sized here, all on the shared
        ' N_Segmenti_Max. The kp coefficients below are layer-indexed on NumstratiMax_Ant; the
        ' Theta and kp_Sis arrays are segment-indexed.
        ReDim y1_SegmA(N_Segmenti_Max), y2_SegmA(N_Segmenti_Max), N_terreno_SegmA(N_Segmenti_Max)
        ReDim koA_D1(NumstratiMax_Ant), koA_D2(NumstratiMax_Ant), kpA_D1(NumstratiMax_Ant), kpA_D2(NumstratiMax_Ant)
        ReDim Theta_SisUpA_D1(N_Segmenti_Max), kp_SisUpA_D1(N_Segmenti_Max)
        ReDim Theta_SisDwA_D1(N_Segmenti_Max), kp_SisDwA_D1(N_Segmenti_Max)
        ReDim Theta_SisUpA_D2(N_Segmenti_Max), kp_SisUpA_D2(N_Segmenti_Max)
        ReDim Theta_SisDwA_D2(N_Segmenti_Max), kp_SisDwA_D2(N_Segmenti_Max)
        ReDim RIB_Theta_SisUpA_D1(N_Segmenti_Max), RIB_kp_SisUpA_D1(N_Segmenti_Max)
        ReDim RIB_Theta_SisDwA_D1(N_Segmenti_Max), RIB_kp_SisDwA_D1(N_Segmenti_Max)
        ReDim RIB_Theta_SisUpA_D2(N_Segmenti_Max), RIB_kp_SisUpA_D2(N_Segmenti_Max)
        ReDim RIB_Theta_SisDwA_D2(N_Segmenti_Max), RIB_kp_SisDwA_D2(N_Segmenti_Max)

        ' Every stress array from here through the qV blocks is one-dimensional on N_Segmenti_Max,
        ' one value per segment. The 1 and 2 variants sit side by side, first for D1 and then,
        ' from SigmaT_v1_D2 on, for D2.
        ReDim SigmaT_v1_D1(N_Segmenti_Max), SigmaT_v2_D1(N_Segmenti_Max)
        ReDim Sig_eff_ka1_D1(N_Segmenti_Max), Sig_eff_SisUp1_D1(N_Segmenti_Max), Sig_eff_SisDw1_D1(N_Segmenti_Max)
        ReDim Sig_eff_ka2_D1(N_Segmenti_Max), Sig_eff_SisUp2_D1(N_Segmenti_Max), Sig_eff_SisDw2_D1(N_Segmenti_Max)
        ReDim RIB_Sig_eff_SisUp1_D1(N_Segmenti_Max), RIB_Sig_eff_SisDw1_D1(N_Segmenti_Max)
        ReDim RIB_Sig_eff_SisUp2_D1(N_Segmenti_Max), RIB_Sig_eff_SisDw2_D1(N_Segmenti_Max)
        ReDim Sig_eff_ko1_D1(N_Segmenti_Max), Sig_eff_ko2_D1(N_Segmenti_Max)
        ReDim Delta_Sig_eff_SisUp_ko_D1(N_Segmenti_Max), Delta_Sig_eff_SisDw_ko_D1(N_Segmenti_Max)

        ' The A stress arrays use the same N_Segmenti_Max bound as the first side, so a segment
        ' index is in range on both.
        ReDim SigmaTA_v1_D1(N_Segmenti_Max), SigmaTA_v2_D1(N_Segmenti_Max)
        ReDim Sig_effA_kp1_D1(N_Segmenti_Max), Sig_effA_SisUp1_D1(N_Segmenti_Max), Sig_effA_SisDw1_D1(N_Segmenti_Max)
        ReDim Sig_effA_kp2_D1(N_Segmenti_Max), Sig_effA_SisUp2_D1(N_Segmenti_Max), Sig_effA_SisDw2_D1(N_Segmenti_Max)
        ReDim RIB_Sig_effA_SisUp1_D1(N_Segmenti_Max), RIB_Sig_effA_SisDw1_D1(N_Segmenti_Max)
        ReDim RIB_Sig_effA_SisUp2_D1(N_Segmenti_Max), RIB_Sig_effA_SisDw2_D1(N_Segmenti_Max)
        ReDim Sig_effA_ko1_D1(N_Segmenti_Max), Sig_effA_ko2_D1(N_Segmenti_Max)
        ReDim Delta_Sig_effA_SisUp_ko_D1(N_Segmenti_Max), Delta_Sig_effA_SisDw_ko_D1(N_Segmenti_Max)

        ReDim Sig_q_ka_D1(N_Segmenti_Max), Sig_q_SisUp_D1(N_Segmenti_Max), Sig_q_SisDw_D1(N_Segmenti_Max)
        ReDim RIB_Sig_q_SisUp_D1(N_Segmenti_Max), RIB_Sig_q_SisDw_D1(N_Segmenti_Max)
        ReDim Sig_q_ko_D1(N_Segmenti_Max), Delta_Sig_q_ko_SisUp_D1(N_Segmenti_Max), Delta_Sig_q_ko_SisDw_D1(N_Segmenti_Max)

        ReDim Sig_qV_kp_D1(N_Segmenti_Max), Sig_qV_SisUp_D1(N_Segmenti_Max), Sig_qV_SisDw_D1(N_Segmenti_Max)
        ReDim RIB_Sig_qV_SisUp_D1(N_Segmenti_Max), RIB_Sig_qV_SisDw_D1(N_Segmenti_Max)
        ReDim Sig_qV_ko_D1(N_Segmenti_Max), Delta_Sig_qV_ko_SisUp_D1(N_Segmenti_Max), Delta_Sig_qV_ko_SisDw_D1(N_Segmenti_Max)


        ReDim SigmaT_v1_D2(N_Segmenti_Max), SigmaT_v2_D2(N_Segmenti_Max)
        ReDim Sig_eff_ka1_D2(N_Segmenti_Max), Sig_eff_SisUp1_D2(N_Segmenti_Max), Sig_eff_SisDw1_D2(N_Segmenti_Max)
        ReDim Sig_eff_ka2_D2(N_Segmenti_Max), Sig_eff_SisUp2_D2(N_Segmenti_Max), Sig_eff_SisDw2_D2(N_Segmenti_Max)
        ReDim RIB_Sig_eff_SisUp1_D2(N_Segmenti_Max), RIB_Sig_eff_SisDw1_D2(N_Segmenti_Max)
        ReDim RIB_Sig_eff_SisUp2_D2(N_Segmenti_Max), RIB_Sig_eff_SisDw2_D2(N_Segmenti_Max)
        ReDim Sig_eff_ko1_D2(N_Segmenti_Max), Sig_eff_ko2_D2(N_Segmenti_Max)
        ReDim Delta_Sig_eff_SisUp_ko_D2(N_Segmenti_Max), Delta_Sig_eff_SisDw_ko_D2(N_Segmenti_Max)

        ReDim SigmaTA_v1_D2(N_Segmenti_Max), SigmaTA_v2_D2(N_Segmenti_Max)
        ReDim Sig_effA_kp1_D2(N_Segmenti_Max), Sig_effA_SisUp1_D2(N_Segmenti_Max), Sig_effA_SisDw1_D2(N_Segmenti_Max)
        ReDim Sig_effA_kp2_D2(N_Segmenti_Max), Sig_effA_SisUp2_D2(N_Segmenti_Max), Sig_effA_SisDw2_D2(N_Segmenti_Max)
        ReDim RIB_Sig_effA_SisUp1_D2(N_Segmenti_Max), RIB_Sig_effA_SisDw1_D2(N_Segmenti_Max)
        ReDim RIB_Sig_effA_SisUp2_D2(N_Segmenti_Max), RIB_Sig_effA_SisDw2_D2(N_Segmenti_Max)
        ReDim Sig_effA_ko1_D2(N_Segmenti_Max), Sig_effA_ko2_D2(N_Segmenti_Max)
        ReDim Delta_Sig_effA_SisUp_ko_D2(N_Segmenti_Max), Delta_Sig_effA_SisDw_ko_D2(N_Segmenti_Max)

        ReDim Sig_q_ka_D2(N_Segmenti_Max), Sig_q_SisUp_D2(N_Segmenti_Max), Sig_q_SisDw_D2(N_Segmenti_Max)
        ReDim RIB_Sig_q_SisUp_D2(N_Segmenti_Max), RIB_Sig_q_SisDw_D2(N_Segmenti_Max)
        ReDim Sig_q_ko_D2(N_Segmenti_Max), Delta_Sig_q_ko_SisUp_D2(N_Segmenti_Max), Delta_Sig_q_ko_SisDw_D2(N_Segmenti_Max)


        ReDim Sig_qV_kp_D2(N_Segmenti_Max), Sig_qV_SisUp_D2(N_Segmenti_Max), Sig_qV_SisDw_D2(N_Segmenti_Max)
        ReDim RIB_Sig_qV_SisUp_D2(N_Segmenti_Max), RIB_Sig_qV_SisDw_D2(N_Segmenti_Max)
        ReDim Sig_qV_ko_D2(N_Segmenti_Max), Delta_Sig_qV_ko_SisUp_D2(N_Segmenti_Max), Delta_Sig_qV_ko_SisDw_D2(N_Segmenti_Max)
        ReDim RIB_Delta_Sig_qV_ko_SisUp_D2(N_Segmenti_Max), RIB_Delta_Sig_qV_ko_SisDw_D2(N_Segmenti_Max)

        'LE SPINTE SONO CALCOLATE A D1 IN CASO STATICO E DINAMICO, AD D2 SOLO IN CASO SISMICO
        ReDim Sigma_Stat_ris1(N_Comb, N_Segmenti_Max), Sigma_Stat_ris2(N_Comb, N_Segmenti_Max)
        ' From here through the water arrays, results are two-dimensional with the combination
        ' first: element (c, s) is combination c, segment s. With N_Comb = 10 and N_Segmenti_Max =
        ' 20, each array holds 11 × 21 = 231 slots.
        ReDim y_Sigma_0(N_Comb, N_Segmenti_Max), S_Stat_FT(N_Comb, N_Segmenti_Max), S_Stat_FX(N_Comb, N_Segmenti_Max), S_Stat_FY(N_Comb, N_Segmenti_Max)
        ReDim S_Stat_Px(N_Comb, N_Segmenti_Max), S_Stat_Py(N_Comb, N_Segmenti_Max)

        ReDim Sigma_Sism_ris1(N_Comb, N_Segmenti_Max), Sigma_Sism_ris2(N_Comb, N_Segmenti_Max)
        ReDim S_Sism_FT(N_Comb, N_Segmenti_Max), S_Sism_FX(N_Comb, N_Segmenti_Max), S_Sism_FY(N_Comb, N_Segmenti_Max)
        ReDim S_Sism_Px(N_Comb, N_Segmenti_Max), S_Sism_Py(N_Comb, N_Segmenti_Max)

        ReDim RIB_Sigma_Sism_ris1(N_Comb, N_Segmenti_Max), RIB_Sigma_Sism_ris2(N_Comb, N_Segmenti_Max)
        ReDim RIB_S_Sism_FT(N_Comb, N_Segmenti_Max), RIB_S_Sism_FX(N_Comb, N_Segmenti_Max), RIB_S_Sism_FY(N_Comb, N_Segmenti_Max)
        ReDim RIB_S_Sism_Px(N_Comb, N_Segmenti_Max), RIB_S_Sism_Py(N_Comb, N_Segmenti_Max)

        'RISULTANTI SPINTE METODO V

        ReDim SigmaV_Stat_ris1(N_Comb, N_Segmenti_Max), SigmaV_Stat_ris2(N_Comb, N_Segmenti_Max)
        ' The V and VR arrays keep the same (combination, segment) layout as the static thrust
        ' arrays.
        ReDim y_SigmaV_0(N_Comb, N_Segmenti_Max)
        ReDim SigmaVR_Stat_ris1(N_Comb, N_Segmenti_Max), SigmaVR_Stat_ris2(N_Comb, N_Segmenti_Max)
        ReDim y_SigmaVR_0(N_Comb, N_Segmenti_Max)
        ReDim SV_Stat_FT(N_Comb, N_Segmenti_Max), SV_Stat_FX(N_Comb, N_Segmenti_Max), SV_Stat_FY(N_Comb, N_Segmenti_Max)
        ReDim SV_Stat_Px(N_Comb, N_Segmenti_Max), SV_Stat_Py(N_Comb, N_Segmenti_Max)

        ReDim SigmaV_Sism_ris1(N_Comb, N_Segmenti_Max), SigmaV_Sism_ris2(N_Comb, N_Segmenti_Max)
        ReDim SigmaVR_Sism_ris1(N_Comb, N_Segmenti_Max), SigmaVR_Sism_ris2(N_Comb, N_Segmenti_Max)
        ReDim SV_Sism_FT(N_Comb, N_Segmenti_Max), SV_Sism_FX(N_Comb, N_Segmenti_Max), SV_Sism_FY(N_Comb, N_Segmenti_Max)
        ReDim SV_Sism_Px(N_Comb, N_Segmenti_Max), SV_Sism_Py(N_Comb, N_Segmenti_Max)

        ReDim RIB_SigmaV_Sism_ris1(N_Comb, N_Segmenti_Max), RIB_SigmaV_Sism_ris2(N_Comb, N_Segmenti_Max)
        ReDim RIB_SigmaVR_Sism_ris1(N_Comb, N_Segmenti_Max), RIB_SigmaVR_Sism_ris2(N_Comb, N_Segmenti_Max)
        ReDim RIB_SV_Sism_FT(N_Comb, N_Segmenti_Max), RIB_SV_Sism_FX(N_Comb, N_Segmenti_Max), RIB_SV_Sism_FY(N_Comb, N_Segmenti_Max)
        ReDim RIB_SV_Sism_Px(N_Comb, N_Segmenti_Max), RIB_SV_Sism_Py(N_Comb, N_Segmenti_Max)

        'risultante acqua
        ReDim Sig_W1_Stat(N_Comb, N_Segmenti_Max), Sig_W2_Stat(N_Comb, N_Segmenti_Max), Sig_W1_Din(N_Comb, N_Segmenti_Max), Sig_W2_Din(N_Comb, N_Segmenti_Max)
        ' The water totals, components and application points share the (combination, segment)
        ' layout with the Sig_W stress arrays, so one (c, s) pair addresses a complete record.
        ReDim SW_Tot(N_Comb, N_Segmenti_Max), SW_FX(N_Comb, N_Segmenti_Max), SW_FY(N_Comb, N_Segmenti_Max)
        ReDim SW_Px(N_Comb, N_Segmenti_Max), SW_Py(N_Comb, N_Segmenti_Max)

        ReDim RIB_Sig_W1_Stat(N_Comb, N_Segmenti_Max), RIB_Sig_W2_Stat(N_Comb, N_Segmenti_Max), RIB_Sig_W1_Din(N_Comb, N_Segmenti_Max), RIB_Sig_W2_Din(N_Comb, N_Segmenti_Max)
        ReDim RIB_SW_Tot(N_Comb, N_Segmenti_Max), RIB_SW_FX(N_Comb, N_Segmenti_Max), RIB_SW_FY(N_Comb, N_Segmenti_Max)
        ReDim RIB_SW_Px(N_Comb, N_Segmenti_Max), RIB_SW_Py(N_Comb, N_Segmenti_Max)

        ' SigV and SWV have only a combination index, so each combination keeps one value rather
        ' than one per segment, unlike the Sig_W and SW arrays above.
        ReDim SigV_W1_Stat(N_Comb), SigV_W2_Stat(N_Comb), SigV_W1_Din(N_Comb), SigV_W2_Din(N_Comb)
        ReDim SWV_Tot(N_Comb), SWV_FX(N_Comb), SWV_FY(N_Comb)
        ReDim SWV_Px(N_Comb), SWV_Py(N_Comb)

        ReDim RIB_SigV_W1_Stat(N_Comb), RIB_SigV_W2_Stat(N_Comb), RIB_SigV_W1_Din(N_Comb), RIB_SigV_W2_Din(N_Comb)
        ReDim RIB_SWV_Tot(N_Comb), RIB_SWV_FX(N_Comb), RIB_SWV_FY(N_Comb)
        ReDim RIB_SWV_Px(N_Comb), RIB_SWV_Py(N_Comb)

        'RISULTANTI SULL'OPERA
        ReDim RISULTANTE(N_Comb), RISULTANTE_V(N_Comb), RISULTANTE_H(N_Comb), X_RISULTANTE(N_Comb), Y_RISULTANTE(N_Comb), MOM_RIBALTANTE(N_Comb), MOM_STABILIZZANTE(N_Comb)
        ' From here the results are per combination; index c matches the first index of the
        ' (combination, segment) arrays.
        ReDim X_SigmaT_Valle(N_Comb), X_SigmaT_Monte(N_Comb), SigmaT_Valle(N_Comb), SigmaT_Monte(N_Comb)

        'VERIFICHE SCIVOLAMENTO/RIBALTAMENTO/CAPACITA PORTANTE

        ReDim Azione_Sciv(N_Comb), Resistenza_Sciv(N_Comb), Fatt_sic_Sciv(N_Comb), GammaR_Sciv(N_Comb)
        ReDim Azione_Sciv_Senza_Tir(N_Comb), Res_Sciv_Senza_Tir(N_Comb)
        ReDim Azione_Rib(N_Comb), Resistenza_Rib(N_Comb), Fatt_sic_Rib(N_Comb), GammaR_Rib(N_Comb), Mrib_Senza_Tir(N_Comb), Mstab_Senza_Tir(N_Comb)
        ReDim Azione_Cap(N_Comb), Resistenza_Cap(N_Comb), Fatt_sic_Cap(N_Comb), GammaR_Cap(N_Comb)


        'VERIFICHE PALI
        ReDim Azione_su_Pali_Valle(N_Comb), Azione_su_Pali_Monte(N_Comb)
        ' The Valle and Monte pile arrays are paired per combination on N_Comb.
        ReDim Resistenza_Pali_Valle(N_Comb), Resistenza_Pali_Monte(N_Comb)
        ReDim Fatt_sic_Pali_Valle(N_Comb), Fatt_sic_Pali_Monte(N_Comb)
        ReDim Momento_Resitente_Pali(N_Comb)

        'TIRANTI e Roccia
        ReDim TIRO_Tirante(N_Comb), TIRO_H(N_Comb), TIRO_V(N_Comb), Azione_su_Tiranti(N_Comb)
        ReDim Resistenza_Tiranti(N_Comb), Fatt_sic_Tirante(N_Comb), Forza_Resitente_Tiranti(N_Comb), Momento_Resitente_Tiranti(N_Comb)
        ' The RP maxima and the used values are kept in separate per-combination arrays, so both
        ' can be held for the same combination.
        ReDim H_MAX_RP(N_Comb), M_MAX_RP(N_Comb), H_RP_USED(N_Comb), M_RP_USED(N_Comb)
        ReDim TIRO_Tirante(N_Comb), Forza_Resitente_Tiranti(N_Comb), Momento_Resitente_Tiranti(N_Comb), Momento_Resitente_Pali(N_Comb)

        'FX
        ReDim x_FX(NumFXMax), y_FX(NumFXMax), FX(NumFXMax), Tipo_FX(NumFXMax), Csi2_FX(NumFXMax)
        'FY
        ReDim x_FY(NumFYMax), y_FY(NumFYMax), FY(NumFYMax), Tipo_FY(NumFYMax), Csi2_FY(NumFYMax)

        'CE
        ReDim x_Ce(NumCeMax), y_Ce(NumCeMax), Ce(NumCeMax), Tipo_Ce(NumCeMax), Csi2_Ce(NumCeMax)

        'CALCOLI OPERA
        'SEZIONI ELEVAZIONE
        ReDim Y_Sez(N_Sezioni_Max), X1_Sez(N_Sezioni_Max), X2_Sez(N_Sezioni_Max)
        ' Section arrays put the section first and the combination second, element (i, c), which
        ' is the reverse of the segment results. Swapping the two indices can go out of range when
        ' N_Sezioni_Max and N_Comb differ.
        ReDim MRib_Sez(N_Sezioni_Max, N_Comb), MStab_Sez(N_Sezioni_Max, N_Comb), N_Sez(N_Sezioni_Max, N_Comb), Ecc_Sez(N_Sezioni_Max, N_Comb), MOM_Sez(N_Sezioni_Max, N_Comb), TGL_Sez(N_Sezioni_Max, N_Comb)

        'COMBINAZIONE SINGOLA CONSIDERATA
        ReDim M_Singola(N_Comb), N_Singola(N_Comb), T_Singola(N_Comb)
        ' The Max/Min arrays have no combination index, so each section holds a single value
        ' across all combinations. M_Singola, N_Singola and T_Singola instead hold one value per
        ' combination.
        ReDim MOM_Elev_Max(N_Sezioni_Max), MOM_Elev_Min(N_Sezioni_Max), NRM_Elev_Max(N_Sezioni_Max), NRM_Elev_Min(N_Sezioni_Max), TGL_Elev_Max(N_Sezioni_Max), TGL_Elev_Min(N_Sezioni_Max)

        'SEZIONI POSTERIORI
        ReDim X_Sez_Post(N_Sez_Post_Max), Y1_Sez_Post(N_Sez_Post_Max), Y2_Sez_Post(N_Sez_Post_Max)
        ' The Post foundation arrays share N_Sez_Post_Max with the Post section geometry, so index
        ' j addresses the same section in geometry, area, weight and centroid.
        ReDim Area_Fond_Post(N_Sez_Post_Max), Peso_Fond_Post(N_Sez_Post_Max), Xg_Fond_Post(N_Sez_Post_Max), Yg_Fond_Post(N_Sez_Post_Max)


        ' Nr_AT has one entry per Post section, and Nr_strato_AT and Nr_pti_AT have one per
        ' (section, layer). x_AT and y_AT add a point index up to Nmax_pti_AT. With 20 sections,
        ' 10 layers and 50 points, each coordinate array takes 21 × 11 × 51 = 11,781 elements, so
        ' memory grows with the product of the three bounds.
        ReDim Nr_AT(N_Sez_Post_Max), Nr_strato_AT(N_Sez_Post_Max, NumstratiMax), Nr_pti_AT(N_Sez_Post_Max, NumstratiMax), x_AT(N_Sez_Post_Max, NumstratiMax, Nmax_pti_AT), y_AT(N_Sez_Post_Max, NumstratiMax, Nmax_pti_AT)
        ReDim Area_AT(N_Sez_Post_Max, NumstratiMax), Peso_AT(N_Sez_Post_Max, NumstratiMax), Xg_AT(N_Sez_Post_Max, NumstratiMax), Yg_AT(N_Sez_Post_Max, NumstratiMax)


        ' From here the Post results are (section, combination), the same order as the elevation
        ' section arrays.
        ReDim PRT_V(N_Sez_Post_Max, N_Comb), PRT_H(N_Sez_Post_Max, N_Comb), PX_RTV(N_Sez_Post_Max, N_Comb)

        'SPINTA ORIZZONTALE TEORICA DEL LIQUIDO E PRESSIONI NEI PUNTI DI RIDUZIONE
        ReDim PRP_V(N_Sez_Post_Max, N_Comb), PRP_H(N_Sez_Post_Max, N_Comb), PRP_VV(N_Sez_Post_Max, N_Comb), PRP_HV(N_Sez_Post_Max, N_Comb)

        'SPINTA E POSSIZIONE FORZA RISULTANTE SPINTA  ACQUA
        ReDim PRW_V(N_Sez_Post_Max, N_Comb), PX_RW(N_Sez_Post_Max, N_Comb)

        'MOMENTO SU SEZIONE CONSIDERATA
        ReDim MOM_Sez_Post(N_Sez_Post_Max, N_Comb), NRM_Sez_Post(N_Sez_Post_Max, N_Comb), TGL_Sez_Post(N_Sez_Post_Max, N_Comb)

        'COMBINAZIONE SINGOLA CONSIDERATA
        ReDim MOM_Post_Max(N_Sez_Post_Max), MOM_Post_Min(N_Sez_Post_Max), NRM_Post_Max(N_Sez_Post_Max), NRM_Post_Min(N_Sez_Post_Max), TGL_Post_Max(N_Sez_Post_Max), TGL_Post_Min(N_Sez_Post_Max)


        'SEZIONI ANTERIORI
        ReDim X_Sez_Ant(N_Sez_Ant_Max), Y1_Sez_Ant(N_Sez_Ant_Max), Y2_Sez_Ant(N_Sez_Ant_Max)
        ' The Ant foundation arrays mirror the Post ones on their own bound N_Sez_Ant_Max.
        ReDim Area_Fond_Ant(N_Sez_Ant_Max), Peso_Fond_Ant(N_Sez_Ant_Max), Xg_Fond_Ant(N_Sez_Ant_Max), Yg_Fond_Ant(N_Sez_Ant_Max)

        ReDim ART_V(N_Sez_Ant_Max, N_Comb), ART_H(N_Sez_Ant_Max, N_Comb), AX_RTV(N_Sez_Ant_Max, N_Comb)

        'SPINTA PRESSIONI I9N OGNI PUNTO DI RIDUZIONE DEL CUNEO CALCOLATO CON I VARI METODI E RELATIVE AREE INFLUENZA

        ReDim ARP_V(N_Sez_Ant_Max, N_Comb), ARP_H(N_Sez_Ant_Max, N_Comb), ARP_VV(N_Sez_Ant_Max, N_Comb), ARP_HV(N_Sez_Ant_Max, N_Comb)

        'SPINTA E POSIZIONE RISULTANTE SPINTA LIQUIDO
        ReDim ARW_V(N_Sez_Ant_Max, N_Comb), AX_RW(N_Sez_Ant_Max, N_Comb)

        'MOMENTO SU SEZIONE CONSIDERATA

        ReDim MOM_Sez_Ant(N_Sez_Ant_Max, N_Comb), NRM_Sez_Ant(N_Sez_Ant_Max, N_Comb), TGL_Sez_Ant(N_Sez_Ant_Max, N_Comb)

        'COMBINAZIONE SINGOLA CONSIDERATA
        ReDim MOM_Ant_Max(N_Sez_Ant_Max), MOM_Ant_Min(N_Sez_Ant_Max), NRM_Ant_Max(N_Sez_Ant_Max), NRM_Ant_Min(N_Sez_Ant_Max), TGL_Ant_Max(N_Sez_Ant_Max), TGL_Ant_Min(N_Sez_Ant_Max)

        'VERIFICHE OPERA
        'FERRI PER LO STATO LIMITE ULTIMO
        ReDim Ferro_Fond_Inf(N_Sez_Post_Max + N_Sez_Ant_Max + 1, 2), Ferro_Fond_sup(N_Sez_Post_Max + N_Sez_Ant_Max + 1, 2), Ferro_Elev_post(N_Sezioni_Max + 1, 2)
        ' The Ferro_Fond tables have a row bound of N_Sez_Post_Max + N_Sez_Ant_Max + 1. With 10
        ' and 5 the upper bound is 16, giving rows 0 to 16. A column bound of 2 gives three
        ' columns, 0 to 2. The elevation and Ripr tables use N_Sezioni_Max + 1, one row more than
        ' the section arrays.
        ReDim Ferro_Elev_ant(N_Sezioni_Max + 1, 2), Ferro_Ripr_post(N_Sezioni_Max + 1, 2), Ferro_Ripr_ant(N_Sezioni_Max + 1, 2)


        'ELEVAZIONE POSTERIORE
        ReDim As_min_Elev(N_Sezioni_Max), As_Max_Elev(N_Sezioni_Max)
        'FONDAZIONE POSTERIORE
        ReDim As_min_Fond_Post(N_Sez_Post_Max), As_Max_Fond_Post(N_Sez_Post_Max)
        'FONDAZIONE ANTERIORE
        ReDim As_min_Fond_Ant(N_Sez_Ant_Max), As_Max_Fond_Ant(N_Sez_Ant_Max)

        ' The As_MOM_Elev arrays get N_Sezioni_Max + 1, while As_min_Elev and As_PRG_Elev get
        ' N_Sezioni_Max. A loop that runs to the larger bound must not reuse its index on the
        ' shorter arrays.
        ReDim As_MOM_Elev_Post(N_Sezioni_Max + 1), As_MOM_Elev_Ant(N_Sezioni_Max + 1)
        ReDim As_MOM_Fond_Post_Inf(N_Sez_Post_Max), As_MOM_Fond_Post_Sup(N_Sez_Post_Max)
        ReDim As_MOM_Fond_Ant_Inf(N_Sez_Ant_Max), As_MOM_Fond_Ant_Sup(N_Sez_Ant_Max)

        ' Each PRG array has the same bound as its As_min counterpart, with Inf and Sup kept as
        ' separate arrays for each foundation side.
        ReDim As_PRG_Elev_Post(N_Sezioni_Max), As_PRG_Elev_Ant(N_Sezioni_Max)
        ReDim As_PRG_Fond_Post_Inf(N_Sez_Post_Max), As_PRG_Fond_Post_Sup(N_Sez_Post_Max)
        ReDim As_PRG_Fond_Ant_Inf(N_Sez_Ant_Max), As_PRG_Fond_Ant_Sup(N_Sez_Ant_Max)

        ReDim As_PRG_Ripresa_Post(N_Sezioni_Max), As_PRG_Ripresa_Ant(N_Sezioni_Max)

        'FERRI PER LO  STATO SERVIZIO

        ReDim As_Utente_Elev_Post(N_Sezioni_Max), As_Utente_Elev_Ant(N_Sezioni_Max)
        ' The As_Utente arrays repeat the PRG bounds one for one, so any index valid on a PRG
        ' array is valid on its Utente counterpart.
        ReDim As_Utente_Fond_Post_Inf(N_Sez_Post_Max), As_Utente_Fond_Post_Sup(N_Sez_Post_Max)
        ReDim As_Utente_Fond_Ant_Inf(N_Sez_Ant_Max), As_Utente_Fond_Ant_Sup(N_Sez_Ant_Max)
        ' The MOM_Resistente arrays sized next follow the same per-side bounds, N_Sezioni_Max,
        ' N_Sez_Post_Max and N_Sez_Ant_Max. Like every other array here, they start at their
        ' default value after the call.
        ReDim As_Utente_Ripresa_Post(N_Sezioni_Max), As_Utente_Ripresa_Ant(N_Sezioni_Max)

        'MOMENTO RESISTENTE
        ReDim MOM_Resistente_Elev(N_Sezioni_Max), MOM_Resistente_Fond_Post(N_Sez_Post_Max), MOM_Resistente_Fond_Ant(N_Sez_Ant_Max)

    End Sub

End Module
