' Svuota_Tutto first runs the four ini readers and then puts the module's shared state back to a
' blank project. It zeroes the geometry, soil, water, load and seismic inputs and the option
' flags, and sets defaults for the slip-circle search grid. It clears the per-section and
' per-combination result arrays, using their current counts before setting those counts to zero.
' Finally it calls Ridimensiona_Conci and writes the cleared state with Salva_Dati to FILE_TEMP1,
' leaving NomeFileInput empty.
Partial Module Module2

    Public Sub Svuota_Tutto()
        Dim Sez, Comb, Fas As Integer

        ' The ini readers run before any assignment below, so wherever they set the same globals,
        ' the values assigned here are the ones that remain.
        Leggi_File_ini()
        Leggi_File_SIS_ini()
        Leggi_File_PT_ini()
        Leggi_File_CB_ini()

        'tutto a ZERO!
        Calcolato = 0 : Primo_Calcolo = 0
        Calcolato_Gstab = False : Primo_Calcolo_Gstab = False
        Considera_Idrodinamica = 1
        Considera_Sottospinta = 1
        Considera_Resistenza_Passiva = False

        Considera_Terreno_Anteriore = False
        Considera_Terreno_Su_Fondazione = False
        Spinte_ko = 0


        NomeFileInput = "" : NomeFileOutput = ""
        Titolo1 = "" : Titolo2 = "" : Titolo3 = "" : Titolo4 = ""
        Tipologia = 1 : Numero_Materiali = 1
        B_Fond = 0.0#
        H_Fond = 0.0#
        S_Dente = 0.0#
        S_DenteM = 0.0#
        H_elev = 0.0#
        i_Elev = 0.0#
        S_Testa = 0.0#
        i_Post = 0.0#

        H_Gradone = 0.0#
        S_Gradone = 0.0#

        H_Nervatura = 0.0#
        St_Nervatura = 0.0#
        Sb_Nervatura = 0.0#
        Inter_Nervatura = 0.0#
        SL_Nervatura = 0.0#
        Gamma_Materiale = 0.0#
        Gamma_Nervatura = 0.0#

        ' Only entry 1 of each material array is reset, and the counts are set to a single
        ' material.
        Nummat = 1 : N_materiale = 1
        Tipo_Mat(1) = Tipo_Forza(1)
        Numnp(1) = 2
        Gamma_Mat(1) = 0.0#

        ' Only the first layer is cleared, and Numstrati = 1 marks just that one layer as in use.
        Numstrati = 1
        H_Strato(1) = 0.0#
        Gamma_Strato(1) = 0.0#
        Coe_Strato(1) = 0.0#
        Phi_Strato(1) = 0.0#
        Alpha_Strato(1) = 0.0#

        Ht_tot = 0.0#
        Xt_tot = 0.0#
        Xt2_tot = 0.0#
        Yt2_tot = 0.0#
        Gamma_Base = 0.0#
        Coe_Base = 0.0#
        Phi_Base = 0.0#
        Alpha_Monte_Base = 0.0#
        Alpha_Valle_Base = 0.0#
        ' Both water levels start at -50, and the "_Originaria" copies are taken after that
        ' assignment so they hold the same -50.
        Hw = -50.0# : HwA = -50.0#
        Hw_Originaria = Hw : HwA_Originaria = HwA

        Num_FX = 0 : FX_max = 0.0#
        Num_FY = 0 : FY_max = 0.0#
        Num_Ce = 0 : Ce_max = 0.0#

        x1_Sovra = 0.0#
        ' The surcharge range runs from 0 to 999 while its intensity Sovra is 0.
        x2_Sovra = 999.0#
        Sovra = 0.0#
        Tipo_Sovra = Tipo_Forza(3)
        Csi2_Sovra = CSI2(3)

        QValle = 0.0#
        Tipo_QValle = Tipo_Forza(1)
        Csi2_QValle = CSI2(1)

        Ag_su_G = 0.0#
        ' Ss and St start at 1, while Ag_su_G and both k_sism coefficients start at 0.
        Ss = 1.0#
        St = 1.0#
        Categoria_Suolo = Tipo_Suolo(1)
        k_sism_H = 0.0#
        k_sism_V = 0.0#

        Incr_Coeff_Betam = Incr_Coeff_Betam_NTC18

        Considera_Idrodinamica = 1
        Considera_Sottospinta = 1
        ' The micropile fields are cleared only when i_micro is nonzero. i_micro is then zeroed
        ' either way, so if it was already 0 these fields keep whatever they held.
        If i_micro <> 0 Then
            xv_Micro = 0.0#
            iv_Micro = 0.0#
            xm_Micro = 0.0#
            im_Micro = 0.0#
            TIPOLOGIA_PALI = Tipologie_Pali(2)
            Coeff_X = CSng(Correl_Pali(1, 1))

            Rcal_Later_Palo_Valle = 0.0#
            Rcal_Base_Palo_Valle = 0.0#
            Rcal_Taglio_Palo_Valle = 0.0#
            Rcal_Later_Palo_Monte = 0.0#
            Rcal_Base_Palo_Monte = 0.0#
            Rcal_Taglio_Palo_Monte = 0.0#
            Rk_Later_Palo_Valle = 0.0#
            Rk_Base_Palo_Valle = 0.0#
            Rk_Taglio_Palo_Valle = 0.0#
            Rk_Later_Palo_Monte = 0.0#
            Rk_Base_Palo_Monte = 0.0#
            Rk_Taglio_Palo_Monte = 0.0#
            Rd_Compr_Palo_Valle = 0.0#
            Rd_Traz_Palo_Valle = 0.0#
            Rd_Taglio_Palo_Valle = 0.0#
            Rd_Compr_Palo_Monte = 0.0#
            Rd_Traz_Palo_Monte = 0.0#
            Rd_Taglio_Palo_Monte = 0.0#
        End If
        i_micro = 0
        ' The anchor fields follow the same rule as the piles: they are cleared only if i_tiranti
        ' is nonzero, and i_tiranti is then set to 0.
        If i_tiranti <> 0 Then
            xo_Tir = 0.0#
            yo_Tir = 0.0#
            alpha_Tir = 0.0#
            int_Tir = 0.0#
            To_Tir = 0.0#
            TIPOLOGIA_TIRANTE = Tipologie_Tiranti(2)
            Coeff_XT = CSng(Correl_Tiranti(1, 1))

            Rcal_Tirante = 0.0#
            Rk_Tirante = 0.0#
            Rd_Tirante = 0.0#
        End If
        i_tiranti = 0

        ' These per-phase arrays are cleared over a fixed range of 1 to 9.
        For Fas = 1 To 9
            H_MAX_RP(Fas) = 0.0#
            M_MAX_RP(Fas) = 0.0#
            H_RP_USED(Fas) = 0.0#
            M_RP_USED(Fas) = 0.0#
            TIRO_Tirante(Fas) = 0.0#
            Forza_Resitente_Tiranti(Fas) = 0.0#
            Momento_Resitente_Tiranti(Fas) = 0.0#
            Momento_Resitente_Pali(Fas) = 0.0#
        Next Fas
        ' These loops read N_Tot_Sezioni before it is zeroed further down; reversing that order
        ' would skip the clearing. With N_Tot_Sezioni = 12 and N_Comb = 4, each per-combination
        ' array gets 48 entries reset.
        For Sez = 1 To N_Tot_Sezioni
            Y_Sez(Sez) = 0.0#
            X1_Sez(Sez) = 0.0#
            X2_Sez(Sez) = 0.0#
        Next Sez
        For Sez = 1 To N_Tot_Sezioni
            For Comb = 1 To N_Comb
                MRib_Sez(Sez, Comb) = 0.0#
                MStab_Sez(Sez, Comb) = 0.0#
                N_Sez(Sez, Comb) = 0.0#
                Ecc_Sez(Sez, Comb) = 0.0#
                MOM_Sez(Sez, Comb) = 0.0#
                TGL_Sez(Sez, Comb) = 0.0#

            Next Comb
            MOM_Elev_Max(Sez) = 0.0#
            MOM_Elev_Min(Sez) = 0.0#
            NRM_Elev_Max(Sez) = 0.0#
            NRM_Elev_Min(Sez) = 0.0#
            TGL_Elev_Max(Sez) = 0.0#
            TGL_Elev_Min(Sez) = 0.0#
        Next Sez
        N_Tot_Sezioni = 0 : N_Sez_Spiccato = 0 : N_Sez_Tirante = 0
        ' N_Comb is never reset here, so it still bounds this loop and the later combination
        ' loops.
        For Comb = 1 To N_Comb
            M_Singola(Comb) = 0.0#
            N_Singola(Comb) = 0.0#
            T_Singola(Comb) = 0.0#
        Next Comb
        For Sez = 1 To N_Sezioni_Post
            X_Sez_Post(Sez) = 0.0#
            Y1_Sez_Post(Sez) = 0.0#
            Y2_Sez_Post(Sez) = 0.0#
            Area_Fond_Post(Sez) = 0.0#
            Peso_Fond_Post(Sez) = 0.0#
            Xg_Fond_Post(Sez) = 0.0#
            Yg_Fond_Post(Sez) = 0.0#
            ' Nr_AT is cleared from 1 up to N_Sezioni_Post here and again from 1 up to
            ' N_Sezioni_Ant in the loop further down.
            Nr_AT(Sez) = 0
        Next Sez
        T_sez00 = 0.0#
        N_sez00 = 0.0#
        NW_idrost_sez00 = 0.0#
        NW_Idrodin_sez00 = 0.0#

        For Sez = 1 To N_Sezioni_Post
            For Comb = 1 To N_Comb
                MOM_Sez_Post(Sez, Comb) = 0.0#
                NRM_Sez_Post(Sez, Comb) = 0.0#
                TGL_Sez_Post(Sez, Comb) = 0.0#
            Next Comb
            MOM_Post_Max(Sez) = 0.0#
            MOM_Post_Min(Sez) = 0.0#
            NRM_Post_Max(Sez) = 0.0#
            NRM_Post_Min(Sez) = 0.0#
            TGL_Post_Max(Sez) = 0.0#
            TGL_Post_Min(Sez) = 0.0#
        Next Sez
        ' The count is zeroed only after both loops over N_Sezioni_Post have used it.
        N_Sezioni_Post = 0


        For Sez = 1 To N_Sezioni_Ant
            X_Sez_Ant(Sez) = 0.0#
            Y1_Sez_Ant(Sez) = 0.0#
            Y2_Sez_Ant(Sez) = 0.0#
            Area_Fond_Ant(Sez) = 0.0#
            Peso_Fond_Ant(Sez) = 0.0#
            Xg_Fond_Ant(Sez) = 0.0#
            Yg_Fond_Ant(Sez) = 0.0#
            Nr_AT(Sez) = 0
        Next Sez
        For Sez = 1 To N_Sezioni_Ant
            For Comb = 1 To N_Comb
                MOM_Sez_Ant(Sez, Comb) = 0.0#
                NRM_Sez_Ant(Sez, Comb) = 0.0#
                TGL_Sez_Ant(Sez, Comb) = 0.0#
            Next Comb
            MOM_Ant_Max(Sez) = 0.0#
            MOM_Ant_Min(Sez) = 0.0#
            NRM_Ant_Max(Sez) = 0.0#
            NRM_Ant_Min(Sez) = 0.0#
            TGL_Ant_Max(Sez) = 0.0#
            TGL_Ant_Min(Sez) = 0.0#
        Next Sez
        ' The count is zeroed only after both loops over N_Sezioni_Ant have used it.
        N_Sezioni_Ant = 0
        DisegnaOK = 0
        XminZoom = 0.0#
        YminZoom = 0.0#
        XmaxZoom = 0.0#
        YmaxZoom = 0.0#
        clik_zoom = 0
        xmax = 0.0#
        xmin = 0.0#
        ymax = 0.0#
        ymin = 0.0#
        Xo = 0.0#
        Yo = 0.0#
        kH_GSTAB = 0.0#
        kV_GSTAB = 0.0#
        ' A 15 by 15 grid of centres gives the 225 set in Nro_Tot_Centri below, so the three
        ' values must change together.
        Nro_Centri_X = 15
        Nro_Centri_Y = 15
        Passo = 0.2!
        Leggi_Origine_Maglia = False : Origine_Maglia.X = 0.0! : Origine_Maglia.Y = 0.0!
        Leggi_Punto_Base_1 = False : Punto_Base_1.X = 0.0! : Punto_Base_1.Y = 0.0!
        Leggi_Punto_Base_2 = False : Punto_Base_2.X = 0.0! : Punto_Base_2.Y = 0.0!
        Larghezza_Conci = 0.5
        Nro_Tot_Centri = 225

        ' Ridimensiona_Conci is called only after the grid and slice width defaults are set.
        Ridimensiona_Conci()

        ' The GSTAB calculated flags are cleared again after Ridimensiona_Conci returns.
        Calcolato_Gstab = False : Primo_Calcolo_Gstab = False

        Numstrati_Ant = 1
        H_Strato_Ant(1) = 0.0#
        Gamma_Strato_Ant(1) = 0.0#
        Coe_Strato_Ant(1) = 0.0#
        Phi_Strato_Ant(1) = 0.0#
        Alpha_Strato_Ant(1) = 0.0#

        ' The save runs after every reset, so FILE_TEMP1 receives the blank defaults.
        ' NomeFileInput is cleared again afterwards, so it is empty on return whatever Salva_Dati
        ' does with it.
        Salva_Dati(FILE_TEMP1)
        NomeFileInput = ""

    End Sub

End Module
