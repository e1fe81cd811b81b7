' Allocates the module's shared analysis arrays to the current bounds: per-centre values on an
' NMax_Centri_X by NMax_Centri_Y grid, per-slice and per-segment values below each centre, and
' per-combination results for the Fellenius, Bishop and Janbu methods. The bound variables must
' hold their final values before the call. Filling the arrays must happen after it, because every
' array is recreated empty.
Partial Module Module2
    ''' <summary>
    ''' ReDim without Preserve throws away the old contents, so calling this again wipes every
    ''' stored result. Numeric entries go back to zero, Boolean entries to False and object entries
    ''' to Nothing.
    ''' </summary>
    Public Sub Ridimensiona_Conci()
        ' Visual Basic upper bounds are inclusive, so NMax_Centri_X = 10 and NMax_Centri_Y = 8
        ' give indices 0..10 by 0..8, which is 99 cells.
        ReDim Centro_Valido(NMax_Centri_X, NMax_Centri_Y)
        ReDim X_Centro(NMax_Centri_X, NMax_Centri_Y)
        ReDim Y_Centro(NMax_Centri_X, NMax_Centri_Y)
        ReDim R_Centro(NMax_Centri_X, NMax_Centri_Y)
        ReDim XA_Centro(NMax_Centri_X, NMax_Centri_Y)
        ReDim YA_Centro(NMax_Centri_X, NMax_Centri_Y)
        ReDim XB_Centro(NMax_Centri_X, NMax_Centri_Y)
        ReDim YB_Centro(NMax_Centri_X, NMax_Centri_Y)

        'CONCI
        'Variabili associate ai Conci per superficie con centro Ps'
        ReDim NCONCI(NMax_Centri_X, NMax_Centri_Y)
        ' The third index runs 0..Nro_Max_CONCI, so every grid cell reserves the full slice count
        ' even when it uses fewer.
        ReDim XCONCI(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI)
        ReDim Y1CONCI(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI)
        ReDim Y2CONCI(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI)
        ReDim interseca_falda(NMax_Centri_X, NMax_Centri_Y)
        ReDim interseca_falda_valle(NMax_Centri_X, NMax_Centri_Y)
        ReDim due_intersezioni_falda(NMax_Centri_X, NMax_Centri_Y)
        ReDim X1_falda(NMax_Centri_X, NMax_Centri_Y)
        ReDim X2_falda(NMax_Centri_X, NMax_Centri_Y)
        ReDim Uc(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI)
        ReDim Inters_Strato(NMax_Centri_X, NMax_Centri_Y, NumstratiMax)
        ReDim Ntratti_Concio(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI)
        ' Four-dimensional arrays grow fast: bounds of 10, 10, 50 and 5 give 11*11*51*6 = 37026
        ' elements, and nine arrays of this shape are allocated here.
        ReDim Y1i_Tratto(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI, Nro_Max_Tratti)
        ReDim Y1s_Tratto(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI, Nro_Max_Tratti)
        ReDim Y2i_Tratto(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI, Nro_Max_Tratti)
        ReDim Y2s_Tratto(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI, Nro_Max_Tratti)
        ReDim XG_Tratto(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI, Nro_Max_Tratti)
        ReDim YG_Tratto(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI, Nro_Max_Tratti)
        ReDim Area_Tratto(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI, Nro_Max_Tratti)
        ReDim N_Strato_Tratto(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI, Nro_Max_Tratti)
        ReDim Peso_Tratto(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI, Nro_Max_Tratti)
        'Storage and sorting of intersections between sliding surfaces'
        'and strata interfaces'
        ReDim Inters_Strato_Ant(NMax_Centri_X, NMax_Centri_Y, NumstratiMax_Ant)
        'Slope stability factor of safety with Fellenius Method'
        ReDim MSTAB_Fellenius(NMax_Centri_X, NMax_Centri_Y, N_Comb)
        ReDim MRIB_Fellenius(NMax_Centri_X, NMax_Centri_Y, N_Comb)
        ReDim FS_Fellenius(NMax_Centri_X, NMax_Centri_Y, N_Comb)
        ' These are sized 0..N_Comb only, with one entry per combination and no grid indices.
        ReDim i_c_min_fellenius(N_Comb)
        ReDim j_c_min_fellenius(N_Comb)
        ReDim FsMin_Fellenius(N_Comb)

        ReDim MSTAB_Bishop(NMax_Centri_X, NMax_Centri_Y, N_Comb)
        ReDim MRIB_Bishop(NMax_Centri_X, NMax_Centri_Y, N_Comb)
        ReDim FS_Bishop(NMax_Centri_X, NMax_Centri_Y, N_Comb)
        ReDim i_c_min_bishop(N_Comb)
        ReDim j_c_min_bishop(N_Comb)
        ReDim FsMin_Bishop(N_Comb)
        ReDim Fs_tmp_Bishop(NMax_Centri_X, NMax_Centri_Y, N_Comb)

        'Slope stability factor of safety with Janbu Method'
        ReDim FSTAB_Janbu(NMax_Centri_X, NMax_Centri_Y, N_Comb)
        ReDim FSCIV_Janbu(NMax_Centri_X, NMax_Centri_Y, N_Comb)
        ReDim FS_Janbu(NMax_Centri_X, NMax_Centri_Y, N_Comb)
        ReDim i_c_min_janbu(N_Comb)
        ReDim j_c_min_janbu(N_Comb)
        ReDim FsMin_Janbu(N_Comb)
        ReDim Fs_tmp_Janbu(NMax_Centri_X, NMax_Centri_Y, N_Comb)

        '*******************************************************'
        'calcola e salva azioni sui conci-muro derivanti da     *'
        'equilibrio o da combinazioni condizioni limiti e reali*'
        '*******************************************************'

        'Sollecitazioni trasmesse dalle Superfici agli elementi verticali'
        ReDim Q_Conci(NMax_Centri_X, NMax_Centri_Y, Nro_Max_CONCI, N_Comb)
        ' The third index is bounded by Nmax_Mat, not by the slice count.
        ReDim P_Muro(NMax_Centri_X, NMax_Centri_Y, Nmax_Mat, N_Comb)
        ReDim Q1_Muro(NMax_Centri_X, NMax_Centri_Y, N_Comb)
        ReDim Q2_Muro(NMax_Centri_X, NMax_Centri_Y, N_Comb)
    End Sub

End Module
