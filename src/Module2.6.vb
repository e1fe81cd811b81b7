Imports System.IO
Imports System.Math

Partial Module Module2

    ''' <summary>
    ''' Reads a sequential text data file through file number 1, filling module-level variables in
    ''' exactly the order the file stores them. No field names are stored, so each Input call must
    ''' match the writer's order, including the conditional blocks and the version cut-offs below.
    ''' File number 1 must not already be open when this runs.
    ''' </summary>
    Sub Leggi_Dati_Input(ByVal FILENAME As String)

        Dim i As Integer, j As Integer, k As Integer, IMat As Integer
        Dim k_Gamma As Integer, k_Coe As Integer

        ' This is reset before the file is opened, so if FileOpen throws, the version stays
        ' "0.00". FileOpen is outside the Try, so a failed open never reaches the Catch below.
        Versione_Dati_Input = "0.00"

        FileOpen(1, FILENAME, OpenMode.Input)
        Try


        Dim StrAppoggio As String
        StrAppoggio = LineInput(1)
        StrAppoggio = Trim(StrAppoggio)


        ' A header line such as "MB_Muro 3.05" gives "3.05" from its last four characters. A
        ' version that differs from the program's only raises a warning, and reading continues.
        If Left(StrAppoggio, 7) = "MB_Muro" Then
            Versione_Dati_Input = Right(StrAppoggio, 4)
            If Versione_Dati_Input <> Right(Versione_Programma, 4) Then
                MsgBox("Il file di dati che si sta aprendo è stato generato con la versione " & Versione_Dati_Input & vbCrLf & "E' quindi possibile che manchino alcuni dati")
            End If
        Else
            ' A file with no header is treated as version 2.00. Its first line has already been
            ' consumed and is the first title, so the GoTo skips the second Titolo1 read to keep
            ' the rest of the sequence aligned.
            Versione_Dati_Input = "2.00"
            MsgBox("Il file di dati che si sta aprendo è stato generato con una versione inferiore alla " & Versione_Dati_Input & vbCrLf & "E' quindi possibile che manchino alcuni dati")
            Titolo1 = StrAppoggio
            GoTo Salta_Lettura_Titolo1
        End If


        Titolo1 = LineInput(1)
Salta_Lettura_Titolo1:

        Titolo2 = LineInput(1)
        Titolo3 = LineInput(1)
        Titolo4 = LineInput(1)
        ' From here on, Input reads one delimited field per call into each variable, converted to
        ' that variable's type. A missing or extra field shifts every later value.
        Input(1, Units)
        Input(1, Spinte_ko)
        Input(1, Approccio_Calcolo)
        Input(1, Considera_Idrodinamica)
        Input(1, Considera_Sottospinta)
        Input(1, Tipologia)
        Input(1, Numero_Materiali)
        Input(1, B_Fond)
        Input(1, H_Fond)
        Input(1, S_Dente)
        Input(1, S_DenteM)
        Input(1, H_elev)
        Input(1, i_Elev)
        Input(1, S_Testa)
        Input(1, i_Post)
        Input(1, H_Gradone)
        Input(1, S_Gradone)
        Input(1, H_Nervatura)
        Input(1, St_Nervatura)
        Input(1, Sb_Nervatura)
        Input(1, Inter_Nervatura)
        Input(1, SL_Nervatura)
        Input(1, Gamma_Materiale)
        Input(1, Gamma_Nervatura)
        Input(1, f_attr_V)
        Input(1, f_attr_B)
        Input(1, f_Coe_B)
        Input(1, EQU_1)
        Input(1, A1_1)
        Input(1, A2_1)
        Input(1, EQU_2)
        Input(1, A1_2)
        Input(1, A2_2)
        Input(1, EQU_3)
        Input(1, A1_3)
        Input(1, A2_3)
        Input(1, EQU_4)
        Input(1, A1_4)
        Input(1, A2_4)
        Input(1, EQU_5)
        Input(1, A1_5)
        Input(1, A2_5)
        Input(1, EQU_6)
        Input(1, A1_6)
        Input(1, A2_6)
        Input(1, EQU_7)
        Input(1, A1_7)
        Input(1, A2_7)
        Input(1, EQU_8)
        Input(1, A1_8)
        Input(1, A2_8)
        Input(1, M1_1)
        Input(1, M2_1)
        Input(1, M1_2)
        Input(1, M2_2)
        Input(1, M1_3)
        Input(1, M2_3)
        Input(1, M1_4)
        Input(1, M2_4)
        Input(1, R1_CapP)
        Input(1, R2_CapP)
        Input(1, R3_CapP)
        Input(1, R1_Sciv)
        Input(1, R2_Sciv)
        Input(1, R3_Sciv)
        Input(1, R1_Rib)
        Input(1, R2_Rib)
        Input(1, R3_Rib)
        ' Nummat, not Numero_Materiali read above, controls both loops that follow.
        Input(1, Nummat)

        ' For each i, the count Numnp(i) is read first and then that many X/Y pairs. The arrays
        ' are not resized here, so they must already be large enough for the counts in the file.
        For i = 1 To Nummat
            Input(1, Numnp(i))
            For j = 1 To Numnp(i)
                Input(1, X(i, j))
                Input(1, Y(i, j))
            Next

        Next
        For i = 1 To Nummat
            Input(1, Gamma_Mat(i))
            Input(1, IMat)
            ' The file stores an integer index, and the value kept is the Tipo_Forza element at
            ' that index. The same pattern is used for every IMat read below.
            Tipo_Mat(i) = Tipo_Forza(IMat)
        Next

        Input(1, Numstrati)
        For i = 1 To Numstrati
            Input(1, H_Strato(i))
            Input(1, Gamma_Strato(i))
            Input(1, Coe_Strato(i))
            Input(1, Phi_Strato(i))
            Input(1, Alpha_Strato(i))
        Next i

        Input(1, Gamma_Base)
        Input(1, Coe_Base)
        Input(1, Phi_Base)

        Input(1, Hw)
        Input(1, Gw)
        ' Hw_Originaria keeps the value exactly as read, so that later changes to Hw can be
        ' measured against it.
        Hw_Originaria = Hw
        Input(1, x1_Sovra)
        Input(1, x2_Sovra)
        Input(1, Sovra)
        Input(1, Csi2_Sovra)
        Input(1, IMat)
        Tipo_Sovra = Tipo_Forza(IMat)


        Input(1, Num_FX)
        For i = 1 To Num_FX
            Input(1, x_FX(i))
            Input(1, y_FX(i))
            Input(1, FX(i))
            Input(1, Csi2_FX(i))
            Input(1, IMat)
            Tipo_FX(i) = Tipo_Forza(IMat)
        Next i

        Input(1, Num_FY)
        For i = 1 To Num_FY
            Input(1, x_FY(i))
            Input(1, y_FY(i))
            Input(1, FY(i))
            Input(1, Csi2_FY(i))
            Input(1, IMat)
            Tipo_FY(i) = Tipo_Forza(IMat)
        Next i

        Input(1, Num_Ce)
        For i = 1 To Num_Ce
            Input(1, x_Ce(i))
            Input(1, y_Ce(i))
            Input(1, Ce(i))
            Input(1, Csi2_Ce(i))
            Input(1, IMat)
            Tipo_Ce(i) = Tipo_Forza(IMat)
        Next i

        Input(1, Ag_su_G)
        Input(1, Ss)
        Input(1, St)
        Input(1, Categoria_Suolo)

        Input(1, k_sism_H)
        Input(1, k_sism_V)

        Input(1, i_micro)
        ' This block exists in the file only when i_micro is non-zero. Reading it unconditionally
        ' would shift every later field.
        If i_micro <> 0 Then
            Input(1, xv_Micro)
            Input(1, iv_Micro)
            Input(1, xm_Micro)
            Input(1, im_Micro)
            Input(1, IMat)
            TIPOLOGIA_PALI = Tipologie_Pali(IMat)
            Input(1, Coeff_X)

            Input(1, Rcal_Later_Palo_Valle)
            Input(1, Rcal_Base_Palo_Valle)
            Input(1, Rcal_Taglio_Palo_Valle)
            Input(1, Rcal_Later_Palo_Monte)
            Input(1, Rcal_Base_Palo_Monte)
            Input(1, Rcal_Taglio_Palo_Monte)
            Input(1, Rk_Later_Palo_Valle)
            Input(1, Rk_Base_Palo_Valle)
            Input(1, Rk_Taglio_Palo_Valle)
            Input(1, Rk_Later_Palo_Monte)
            Input(1, Rk_Base_Palo_Monte)
            Input(1, Rk_Taglio_Palo_Monte)

        End If

        Input(1, i_tiranti)
        If i_tiranti <> 0 Then
            Input(1, xo_Tir)
            Input(1, yo_Tir)
            Input(1, alpha_Tir)
            Input(1, int_Tir)
            Input(1, To_Tir)
            Input(1, IMat)
            TIPOLOGIA_TIRANTE = Tipologie_Tiranti(IMat)
            Input(1, Coeff_XT)

            Input(1, Rcal_Tirante)
            Input(1, Rk_Tirante)

        End If

        ' Later fields are appended by file version. Val uses '.' as the decimal separator
        ' whatever the locale. For example, "2.05" passes this check and the 2.03 check, reads the
        ' QValle block, and stops at the 2.07 check. Variables in blocks that are not read keep
        ' whatever value they held before this call.
        If Val(Versione_Dati_Input) <= 2.0 Then
            FileClose(1)
            Exit Sub
        End If

        Input(1, Coeff_Beta)
        Input(1, Coeff_Beta_GSTAB)
        Input(1, kH_GSTAB)
        Input(1, kV_GSTAB)
        Input(1, Fs_Gstab)
        Input(1, Nro_Centri_X)
        Input(1, Nro_Centri_Y)
        Input(1, Passo)
        Input(1, Origine_Maglia.X)
        Input(1, Origine_Maglia.Y)
        Input(1, Punto_Base_1.X)
        Input(1, Punto_Base_1.Y)
        Input(1, Punto_Base_2.X)
        Input(1, Punto_Base_2.Y)
        Input(1, Larghezza_Conci)

        ' Files at or below 2.03 end after the grid and conci fields.
        If Val(Versione_Dati_Input) <= 2.03 Then
            FileClose(1)
            Exit Sub
        End If

        Input(1, QValle)
        Input(1, Csi2_QValle)
        Input(1, IMat)
        Tipo_QValle = Tipo_Forza(IMat)

        If Val(Versione_Dati_Input) <= 2.07 Then
            FileClose(1)
            Exit Sub
        End If

        ' The 2.08 cut-off comes only after the Rp block, so a 2.08 file still contains everything
        ' from here to f_Rp.
        Input(1, HwA)
        HwA_Originaria = HwA
        Input(1, Alpha_Valle_Base)
        Input(1, Alpha_Monte_Base)

        Input(1, Considera_Terreno_Anteriore)
        ' Up to 3.02, the front-soil block was written only when Considera_Terreno_Anteriore was
        ' true. From 3.03 on it is always present, which is why the two branches read the same
        ' fields under different conditions.
        If Val(Versione_Dati_Input) <= 3.02 Then
            If Considera_Terreno_Anteriore Then
                Input(1, Considera_Terreno_Su_Fondazione)
                Input(1, Numstrati_Ant)
                For i = 1 To Numstrati_Ant
                    Input(1, H_Strato_Ant(i))
                    Input(1, Gamma_Strato_Ant(i))
                    Input(1, Coe_Strato_Ant(i))
                    Input(1, Phi_Strato_Ant(i))
                    Input(1, Alpha_Strato_Ant(i))
                Next i
            End If
        End If

        If Val(Versione_Dati_Input) > 3.02 Then
            Input(1, Considera_Terreno_Su_Fondazione)
            Input(1, Numstrati_Ant)
            For i = 1 To Numstrati_Ant
                Input(1, H_Strato_Ant(i))
                Input(1, Gamma_Strato_Ant(i))
                Input(1, Coe_Strato_Ant(i))
                Input(1, Phi_Strato_Ant(i))
                Input(1, Alpha_Strato_Ant(i))
            Next i
        End If


        Input(1, R1_Rp)
        Input(1, R2_Rp)
        Input(1, R3_Rp)
        Input(1, Considera_Resistenza_Passiva)
        Input(1, f_Rp)


        If Val(Versione_Dati_Input) <= 2.08 Then
            FileClose(1)
            Exit Sub
        End If
        ' Only "NTC18" files carry the R4 coefficients and Incr_Coeff_Betam. For any other
        ' Normativa value, these keep their previous contents.
        Input(1, Normativa)
        If Normativa = "NTC18" Then
            Input(1, R4_CapP)
            Input(1, R4_Sciv)
            Input(1, R4_Rib)
            Input(1, R4_Rp)

            Input(1, Incr_Coeff_Betam)

        End If

        ' For NTC08 and NTC18, the Coeff_Beta read from the file is replaced. Spinte_ko = 1 forces
        ' 1.0.
        If Normativa = "NTC08" Then
            If Spinte_ko = 1 Then
                Coeff_Beta = 1.0

            Else
                ' k_Gamma becomes the first class k with Ag_su_G <= Limite_BETA(k). For example,
                ' with limits 0.1 and 0.2 and Ag_su_G = 0.15, k_Gamma = 2.
                For k = 1 To Num_Casi_Beta
                    If Ag_su_G <= Limite_BETA(k) Then
                        k_Gamma = k
                        Exit For
                    End If
                Next k

                ' The soil category picks the column of BETA. If no Tipo_Suolo entry matches,
                ' Coeff_Beta keeps the value read from the file.
                For k_Coe = 1 To Num_Tipi_Suolo
                    If Categoria_Suolo = Tipo_Suolo(k_Coe) Then
                        Coeff_Beta = BETA(k_Gamma, k_Coe)
                        Exit For
                    End If
                Next k_Coe

                BETA_NTC08 = Coeff_Beta
            End If
        End If

        If Normativa = "NTC18" Then
            If Spinte_ko = 1 Then
                Coeff_Beta = 1.0

            Else
                ' NTC18 takes whatever value BETA_NTC18 already holds, not the value from the
                ' file.
                Coeff_Beta = BETA_NTC18
            End If

        End If

        FileClose(1)

        Catch
            FileClose(1)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Compares the partial coefficients loaded from the data file with the reference t-prefixed
    ''' values and shows warning boxes. It does not change any loaded value. It reads Normativa,
    ''' Spinte_ko and the Rp fields, so it is meaningful only after Leggi_Dati_Input has run.
    ''' </summary>
    Sub Avvisa_Parametri_non_Standard()

        ' Each flag starts at 1 and drops to 0 on the first mismatch. A single difference is
        ' enough to trigger its warning.
        Dim bEstratti_Standard As Integer, bPass_Standard As Integer

        bEstratti_Standard = 1
        bPass_Standard = 1

        ' Fills the t-prefixed reference values used by every comparison below.
        Call Carica_Coeff_Parziali_di_Norma()

        ' Only sets 1 to 6 of EQU, A1 and A2 are compared, so EQU_7, EQU_8 and the matching A1/A2
        ' values never affect the warning. The comparisons use exact equality, so any difference
        ' at all counts as non-standard.
        If Not (tEQU_1 = EQU_1) Then bEstratti_Standard = 0
        If Not (tEQU_2 = EQU_2) Then bEstratti_Standard = 0
        If Not (tEQU_3 = EQU_3) Then bEstratti_Standard = 0
        If Not (tEQU_4 = EQU_4) Then bEstratti_Standard = 0
        If Not (tEQU_5 = EQU_5) Then bEstratti_Standard = 0
        If Not (tEQU_6 = EQU_6) Then bEstratti_Standard = 0

        If Not (tA1_1 = A1_1) Then bEstratti_Standard = 0
        If Not (tA1_2 = A1_2) Then bEstratti_Standard = 0
        If Not (tA1_3 = A1_3) Then bEstratti_Standard = 0
        If Not (tA1_4 = A1_4) Then bEstratti_Standard = 0
        If Not (tA1_5 = A1_5) Then bEstratti_Standard = 0
        If Not (tA1_6 = A1_6) Then bEstratti_Standard = 0

        If Not (tA2_1 = A2_1) Then bEstratti_Standard = 0
        If Not (tA2_2 = A2_2) Then bEstratti_Standard = 0
        If Not (tA2_3 = A2_3) Then bEstratti_Standard = 0
        If Not (tA2_4 = A2_4) Then bEstratti_Standard = 0
        If Not (tA2_5 = A2_5) Then bEstratti_Standard = 0
        If Not (tA2_6 = A2_6) Then bEstratti_Standard = 0

        If Not (tM1_1 = M1_1) Then bEstratti_Standard = 0
        If Not (tM1_2 = M1_2) Then bEstratti_Standard = 0
        If Not (tM1_3 = M1_3) Then bEstratti_Standard = 0
        If Not (tM1_4 = M1_4) Then bEstratti_Standard = 0

        If Not (tM2_1 = M2_1) Then bEstratti_Standard = 0
        If Not (tM2_2 = M2_2) Then bEstratti_Standard = 0
        If Not (tM2_3 = M2_3) Then bEstratti_Standard = 0
        If Not (tM2_4 = M2_4) Then bEstratti_Standard = 0

        If Not (tR1_CapP = R1_CapP) Then bEstratti_Standard = 0
        If Not (tR2_CapP = R2_CapP) Then bEstratti_Standard = 0
        If Not (tR3_CapP = R3_CapP) Then bEstratti_Standard = 0

        If Not (tR1_Sciv = R1_Sciv) Then bEstratti_Standard = 0
        If Not (tR2_Sciv = R2_Sciv) Then bEstratti_Standard = 0
        If Not (tR3_Sciv = R3_Sciv) Then bEstratti_Standard = 0

        If Not (tR1_Rib = R1_Rib) Then bEstratti_Standard = 0
        If Not (tR2_Rib = R2_Rib) Then bEstratti_Standard = 0
        If Not (tR3_Rib = R3_Rib) Then bEstratti_Standard = 0

        If Not (tR1_Rp = R1_Rp) Then bEstratti_Standard = 0
        If Not (tR2_Rp = R2_Rp) Then bEstratti_Standard = 0
        If Not (tR3_Rp = R3_Rp) Then bEstratti_Standard = 0

        ' The R4 values are part of the check only for NTC18, matching the file format, which
        ' carries them only in that case.
        If Normativa = "NTC18" Then
            If Not (tR4_CapP = R4_CapP) Then bEstratti_Standard = 0
            If Not (tR4_Sciv = R4_Sciv) Then bEstratti_Standard = 0
            If Not (tR4_Rib = R4_Rib) Then bEstratti_Standard = 0
            If Not (tR4_Rp = R4_Rp) Then bEstratti_Standard = 0
        End If

        ' The stability factor read as Fs_Gstab is checked against tR2_Gstab.
        If Not (tR2_Gstab = Fs_Gstab) Then bEstratti_Standard = 0


        ' The passive-resistance share is flagged only when Spinte_ko is 0 and f_Rp exceeds the
        ' reference t_Rp. With Spinte_ko = 1, no value of f_Rp raises this warning.
        If Spinte_ko = 0 And t_Rp < f_Rp Then bPass_Standard = 0

        If bEstratti_Standard = 0 Then
            MsgBox("ATTENZIONE!" & vbCrLf & "I valori dei COEFFICIENTI PARZIALI presenti nel file di dati caricato" & vbCrLf & "sono diversi da quelli Standard di Norma!")
        End If

        ' The passive warning also requires Considera_Resistenza_Passiva, so an excessive f_Rp is
        ' ignored when passive resistance is not used.
        If Considera_Resistenza_Passiva And bPass_Standard = 0 Then
            MsgBox("ATTENZIONE!" & vbCrLf & "Nel file di dati caricato é considerata la RESISTENZA PASSIVA di valle" & vbCrLf & "con una aliquota maggiore di quella Massima di Norma!")
        End If


    End Sub

End Module
