Partial Module Module4_Dettagli

    ''' <summary>
    ''' Builds the foundation-resultant block of combination NC: one Scrivi_Record row for every
    ''' term that Calcola_Risultanti adds for that combination, with the same partial factor,
    ''' sign rule and seismic scaling, then the sums. The sums are kept in the same order as
    ''' Calcola_Risultanti keeps them, so after the same transfer of a negative overturning moment
    ''' and, with anchors, the anchor row that Calcola_Verifiche folds in, they equal RISULTANTE_V,
    ''' RISULTANTE_H, MOM_RIBALTANTE and MOM_STABILIZZANTE of NC.
    ''' </summary>
    Function Scrivi_calcolo_RISULTANTI(ByVal NC As Integer) As String

        Dim s As String
        Dim St As String
        ' Scrivi_Righe_Azioni fills these four sums through ByRef. Nota_Mr receives its Mr_Prima,
        ' the overturning sum before a negative value is moved into the stabilising one, so it is
        ' the only trace of that transfer left for the note below.
        Dim Tot_V, Tot_H, Tot_Mr, Tot_Ms, Nota_Mr As Single

        s = ""
        s = s & vbCrLf
        s = s & vbCrLf
        ' Format with "#" gives the bare combination number, for example "3". Comb_Description
        ' supplies the caption of that combination.
        s = s & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
        s = s & "==============================================================" & vbCrLf
        s = s & vbCrLf
        ' The header comes from Scrivi_Intest_record, and the rows that follow come from
        ' Scrivi_Record. Sezione = 0 below selects that path in Scrivi_Riga_Azione.
        s = s & Scrivi_Intest_record()
        ' With Sezione = 0 and Semi_B = 0, x and both moments are printed as Calcola_Risultanti
        ' uses them, about the foundation origin, with no shift to a section centre.
        s = s & Scrivi_Righe_Azioni(NC, 0, 0, Tot_V, Tot_H, Tot_Mr, Tot_Ms, Nota_Mr)

        s = s & "-----------------------------------------------------------------------------------------------------------------------" & vbCrLf
        ' The sums sit under the F_Vd, F_Hd, Mrib and Mstab columns of Scrivi_Record.
        St = Format(Tot_V, "######0.00")
        ' Format follows the current culture, so the number is left-padded to the 10-character
        ' column first. Then the separator, always third from the end with two decimals, is forced
        ' to ".". Example in an Italian culture: 1234.5 gives "1234,50", padded to "   1234,50",
        ' then "   1234.50". A number wider than 10 characters is not padded and pushes the later
        ' fields right.
        If Len(St) < 10 Then St = StrDup(10 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        ' The label is padded to 65 characters, so the 10-wide Tot_V field fills columns 66 to 75.
        s = s & LSet("SOMMA:", 65) & St
        St = Format(Tot_H, "#####0.00")
        If Len(St) < 9 Then St = StrDup(9 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        ' The 14 blanks fill the positions between the Tot_H field and the overturning-moment
        ' field, so Tot_Mr and Tot_Ms land under their own columns.
        s = s & St & StrDup(14, " ")
        St = Format(Tot_Mr, "######0.00")
        If Len(St) < 10 Then St = StrDup(10 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        s = s & St
        St = Format(Tot_Ms, "######0.00")
        If Len(St) < 10 Then St = StrDup(10 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        s = s & St & vbCrLf
        ' Tot_Mr printed above is already 0 when this holds, and Tot_Ms already contains the moved
        ' amount. The note reports the value before the transfer, so the reader can follow the
        ' SOMMA line back to the rows.
        If Nota_Mr < 0 Then
            St = Format(Nota_Mr, "######0.00")
            ' No padding here, because the number sits inside a sentence and not in a column.
            Mid(St, Len(St) - 2, 1) = "."
            s = s & "N.B. La somma dei momenti ribaltanti e' negativa (" & St & "): e' portata tra gli stabilizzanti" & vbCrLf
        End If
        s = s & vbCrLf

        ' Summary block: each value is padded to 12 characters with the separator forced to ".". A
        ' unit label is appended only for Units 1, 2 or 3, and moments take the tm, kgm or kNm
        ' form.
        St = Format(Tot_V, "########0.00")
        If Len(St) < 12 Then St = StrDup(12 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        If Units = 3 Then St = St & " [kN]"
        If Units = 2 Then St = St & " [kg]"
        If Units = 1 Then St = St & " [t]"
        s = s & "Risultante verticale      V     = " & St & vbCrLf
        St = Format(Tot_H, "########0.00")
        If Len(St) < 12 Then St = StrDup(12 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        If Units = 3 Then St = St & " [kN]"
        If Units = 2 Then St = St & " [kg]"
        If Units = 1 Then St = St & " [t]"
        s = s & "Risultante orizzontale    H     = " & St & vbCrLf
        St = Format(Tot_Mr, "########0.00")
        If Len(St) < 12 Then St = StrDup(12 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        If Units = 3 Then St = St & " [kNm]"
        If Units = 2 Then St = St & " [kgm]"
        If Units = 1 Then St = St & " [tm]"
        s = s & "Momento ribaltante        Mrib  = " & St & vbCrLf
        St = Format(Tot_Ms, "########0.00")
        If Len(St) < 12 Then St = StrDup(12 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        If Units = 3 Then St = St & " [kNm]"
        If Units = 2 Then St = St & " [kgm]"
        If Units = 1 Then St = St & " [tm]"
        s = s & "Momento stabilizzante     Mstab = " & St & vbCrLf

        ' The block ends with the four resultants, which equal Calcola_Risultanti's values for NC,
        ' as stated above.
        Scrivi_calcolo_RISULTANTI = s

    End Function

    ''' <summary>
    ''' Builds the Janbu factor-of-safety report for the surface of centre X_Centro(i, j),
    ''' Y_Centro(i, j) under combination NC, in the layout of Scrivi_MRIB and Scrivi_MSTAB_BISHOP.
    ''' It repeats the last pass of Calcola_FS_JANBU with the converged factor Fs_tmp_Janbu(i, j,
    ''' NC) and the same D1/D2 parameter choice: the load shared over the slices under the wall,
    ''' the slice forces, the horizontal external forces, the piles and the anchors. Janbu balances
    ''' horizontal forces, so the totals are stored as forces: Mrib_1 (along the surface), Mrib_2
    ''' (driving external forces), Mstab_1 to Mstab_4 (slice resistance, resisting external
    ''' forces, piles, anchors), with Mrib_3 = Mrib_4 = 0. The driving and resisting sums are
    ''' built in the order Calcola_FS_JANBU builds them, so they equal FSCIV_Janbu(i, j, NC) and
    ''' FSTAB_Janbu(i, j, NC).
    ''' </summary>
    Function Scrivi_Dettaglio_Fs_JANBU(ByVal i As Integer, ByVal j As Integer, ByVal NC As Integer) As String

        Dim Stringa, Stringa1 As String
        Dim Kv, Kp, KKv, Coeff As Single
        ' fA(1) to fA(8) hold one action-factor set. fA(2t-1) is used when a load of type t is
        ' favourable and fA(2t) when it is unfavourable. For NC above 3 the array stays at zero,
        ' and every use below is guarded by NC < 4.
        Dim fA(8) As Single
        Dim Gam_FF, K, Forza_Verticale_P, Dx_c, Dx_ls_corretto As Single
        Dim Estremo_SX, Estremo_DX As Single
        Dim Ltratto, DY1, ang_Conci, Ds_ls, DxP, D_D1, c_D1, SigmaH, SommaFymP, Qdelta, SommaF_Concio As Single
        Dim Sommaf, Sommafps, F_sciv, F_stab, Somma_sciv, Somma_stab As Single
        Dim Ic, jt, nvert, t, N_Strato_rt As Integer
        Dim qd, qe, Ncol, qs_ls, cos_i_tir As Single

        ' Same factor sets as Calcola_FS_JANBU: A1 for 1, A2 for 2, EQU for 3, CSI2 above.
        If NC = 1 Then
            fA(1) = A1_1 : fA(2) = A1_2 : fA(3) = A1_3 : fA(4) = A1_4
            fA(5) = A1_5 : fA(6) = A1_6 : fA(7) = A1_7 : fA(8) = A1_8
        End If
        If NC = 2 Then
            fA(1) = A2_1 : fA(2) = A2_2 : fA(3) = A2_3 : fA(4) = A2_4
            fA(5) = A2_5 : fA(6) = A2_6 : fA(7) = A2_7 : fA(8) = A2_8
        End If
        If NC = 3 Then
            fA(1) = EQU_1 : fA(2) = EQU_2 : fA(3) = EQU_3 : fA(4) = EQU_4
            fA(5) = EQU_5 : fA(6) = EQU_6 : fA(7) = EQU_7 : fA(8) = EQU_8
        End If

        ' These are the global-stability seismic coefficients. They are separate from k_sism_V and
        ' k_sism_H, which Scrivi_Righe_Azioni uses for the wall checks.
        Kv = kV_GSTAB
        Kp = kH_GSTAB
        ' KKv only fills the printed "+- kv" column: -kv for 4 and 6, +kv for 5 and 7, 0 below 4.
        KKv = 0
        ' The printed kv column shows the factor's sign. For NC 4 and 6, with kv = 0.05, it prints
        ' -0.0500; the loads in those combinations are multiplied by 0.95.
        If NC = 4 Or NC = 6 Then KKv = -Kv
        If NC = 5 Or NC = 7 Then KKv = Kv
        ' Janbu's N depends on Fs itself. The report therefore takes the stored converged factor
        ' instead of iterating again, and every slice row below is evaluated with this one value.
        Coeff = Fs_tmp_Janbu(i, j, NC)

        Stringa = ""
        Stringa = Stringa & "===================================================================" & vbCrLf
        Stringa = Stringa & "             DETTAGLIO CALCOLO FATTORE DI SICUREZZA                " & vbCrLf
        Stringa = Stringa & "===================================================================" & vbCrLf
        Stringa = Stringa & vbCrLf
        Stringa = Stringa & vbCrLf
        Stringa = Stringa & "CARICO AGENTE SUI CONCI SOTTO FONDAZIONE MURO" & vbCrLf
        Stringa = Stringa & "----------------------------------------------------" & vbCrLf
        Stringa = Stringa & vbCrLf
        Stringa = Stringa & "Componente di carico         Valore   +- kv    Azione" & vbCrLf
        Stringa = Stringa & "-----------------------------------------------------" & vbCrLf

        ' The vertical load on the foundation is built up here. The foundation base runs from
        ' outline point 1 to point 2, so, for example, X(1,1) = -0.5 and X(1,2) = 3.0 give a width
        ' of 3.50 m.
        Forza_Verticale_P = 0
        Dx_c = X(1, 2) - X(1, 1)

        For t = 1 To Nummat
            ' The printed "Valore" is the stored P_Muro. K is that value scaled by 1 - Kv or 1 +
            ' Kv in the seismic combinations. Only K enters the total.
            If NC < 4 Then K = P_Muro(i, j, t, NC)
            If NC = 4 Or NC = 6 Then K = P_Muro(i, j, t, NC) * (1 - Kv)
            If NC = 5 Or NC = 7 Then K = P_Muro(i, j, t, NC) * (1 + Kv)
            Stringa = Stringa & "Muro:           Mat. n." & Format(t, "00")
            Stringa1 = Format(P_Muro(i, j, t, NC), "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            ' Example for NC 4 with Kv = 0.05: "##0.0000" gives "-0,0500" in an Italian culture.
            ' Padding to 8 gives " -0,0500", and the separator, fifth from the end with four
            ' decimals, becomes ".". For NC 5 and 7 the "+" in the pattern prints a leading plus
            ' sign.
            Stringa1 = Format(KKv, "##0.0000")
            If NC = 5 Or NC = 7 Then Stringa1 = Format(KKv, "#+0.0000")
            If Len(Stringa1) < 8 Then Stringa1 = StrDup(8 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 4, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa1 = Format(K, "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa = Stringa & vbCrLf
            ' The total adds the scaled K, so the distributed load below already contains the
            ' vertical seismic effect.
            Forza_Verticale_P = Forza_Verticale_P + K
        Next t

        ' Back-soil areas resting on the foundation get the same kv scaling as the wall materials.
        For t = 1 To Num_Aree_Terreno
            If NC < 4 Then K = Massa_Terreno(t)
            If NC = 4 Or NC = 6 Then K = Massa_Terreno(t) * (1 - Kv)
            If NC = 5 Or NC = 7 Then K = Massa_Terreno(t) * (1 + Kv)
            Stringa = Stringa & "Terr. su muro:  Area n." & Format(t, "00")
            Stringa1 = Format(Massa_Terreno(t), "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa1 = Format(KKv, "##0.0000")
            If NC = 5 Or NC = 7 Then Stringa1 = Format(KKv, "#+0.0000")
            If Len(Stringa1) < 8 Then Stringa1 = StrDup(8 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 4, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa1 = Format(K, "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa = Stringa & vbCrLf
            Forza_Verticale_P = Forza_Verticale_P + K
        Next t

        ' Front-soil areas count only when the front soil is both considered and resting on the
        ' foundation, the same test Scrivi_Righe_Azioni applies. Their numbering continues after
        ' the back areas: with 3 back areas, the first front area prints as 04.
        If Considera_Terreno_Anteriore = True And Considera_Terreno_Su_Fondazione = True Then
            For t = 1 To Num_Aree_TerrenoA
                If NC < 4 Then K = Massa_TerrenoA(t)
                If NC = 4 Or NC = 6 Then K = Massa_TerrenoA(t) * (1 - Kv)
                If NC = 5 Or NC = 7 Then K = Massa_TerrenoA(t) * (1 + Kv)
                Stringa = Stringa & "Terr. su muro:  Area n." & Format(t + Num_Aree_Terreno, "00")
                Stringa1 = Format(Massa_TerrenoA(t), "######0.00")
                If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                Stringa = Stringa & Stringa1
                Stringa1 = Format(KKv, "##0.0000")
                If NC = 5 Or NC = 7 Then Stringa1 = Format(KKv, "#+0.0000")
                If Len(Stringa1) < 8 Then Stringa1 = StrDup(8 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 4, 1) = "."
                Stringa = Stringa & Stringa1
                Stringa1 = Format(K, "######0.00")
                If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                Stringa = Stringa & Stringa1
                Stringa = Stringa & vbCrLf
                Forza_Verticale_P = Forza_Verticale_P + K
            Next t
        End If

        ' The surcharge on the wall is Q1_Muro, or Q1_Muro and Q2_Muro when its strip straddles
        ' the centre, as Calcola_FS_JANBU stored them.
        If Sovra <> 0 Then
            ' Estremo_SX is where the top back layer meets the wall, as set by
            ' Calcola_Estremi_Strati. Estremo_DX is the end of the last thrust segment; the
            ' surcharge strip on the wall lies between the two.
            Estremo_SX = Estremo_SX_Strato(Numstrati).X
            Estremo_DX = x2_Segm(N_Segmenti)
            ' When the two ends coincide within Tolleranza, no strip rests on the wall and no
            ' surcharge row is written.
            If Math.Abs(Estremo_SX - Estremo_DX) > Tolleranza Then
                ' Two rows are written only when the strip extends more than Tolleranza past the
                ' circle centre on both sides. Otherwise the whole surcharge is in Q1_Muro.
                If Estremo_SX < X_Centro(i, j) - Tolleranza And Estremo_DX > X_Centro(i, j) + Tolleranza Then
                    If NC < 4 Then K = Q1_Muro(i, j, NC)
                    If NC = 4 Or NC = 6 Then K = Q1_Muro(i, j, NC) * (1 - Kv)
                    If NC = 5 Or NC = 7 Then K = Q1_Muro(i, j, NC) * (1 + Kv)
                    Stringa = Stringa & "Sovracc. su muro (SX):   "
                    Stringa1 = Format(Q1_Muro(i, j, NC), "######0.00")
                    If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
                    Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                    Stringa = Stringa & Stringa1
                    Stringa1 = Format(KKv, "##0.0000")
                    If NC = 5 Or NC = 7 Then Stringa1 = Format(KKv, "#+0.0000")
                    If Len(Stringa1) < 8 Then Stringa1 = StrDup(8 - Len(Stringa1), " ") & Stringa1
                    Mid$(Stringa1, Len(Stringa1) - 4, 1) = "."
                    Stringa = Stringa & Stringa1
                    Stringa1 = Format(K, "######0.00")
                    If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
                    Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                    Stringa = Stringa & Stringa1
                    Stringa = Stringa & vbCrLf
                    Forza_Verticale_P = Forza_Verticale_P + K
                    If NC < 4 Then K = Q2_Muro(i, j, NC)
                    If NC = 4 Or NC = 6 Then K = Q2_Muro(i, j, NC) * (1 - Kv)
                    If NC = 5 Or NC = 7 Then K = Q2_Muro(i, j, NC) * (1 + Kv)
                    Stringa = Stringa & "Sovracc. su muro (DX):   "
                    Stringa1 = Format(Q2_Muro(i, j, NC), "######0.00")
                    If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
                    Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                    Stringa = Stringa & Stringa1
                    Stringa1 = Format(KKv, "##0.0000")
                    If NC = 5 Or NC = 7 Then Stringa1 = Format(KKv, "#+0.0000")
                    If Len(Stringa1) < 8 Then Stringa1 = StrDup(8 - Len(Stringa1), " ") & Stringa1
                    Mid$(Stringa1, Len(Stringa1) - 4, 1) = "."
                    Stringa = Stringa & Stringa1
                    Stringa1 = Format(K, "######0.00")
                    If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
                    Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                    Stringa = Stringa & Stringa1
                    Stringa = Stringa & vbCrLf
                    Forza_Verticale_P = Forza_Verticale_P + K
                Else
                    If NC < 4 Then K = Q1_Muro(i, j, NC)
                    If NC = 4 Or NC = 6 Then K = Q1_Muro(i, j, NC) * (1 - Kv)
                    If NC = 5 Or NC = 7 Then K = Q1_Muro(i, j, NC) * (1 + Kv)
                    Stringa = Stringa & "Sovracc. su muro:        "
                    Stringa1 = Format(Q1_Muro(i, j, NC), "######0.00")
                    If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
                    Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                    Stringa = Stringa & Stringa1
                    Stringa1 = Format(KKv, "##0.0000")
                    If NC = 5 Or NC = 7 Then Stringa1 = Format(KKv, "#+0.0000")
                    If Len(Stringa1) < 8 Then Stringa1 = StrDup(8 - Len(Stringa1), " ") & Stringa1
                    Mid$(Stringa1, Len(Stringa1) - 4, 1) = "."
                    Stringa = Stringa & Stringa1
                    Stringa1 = Format(K, "######0.00")
                    If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
                    Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                    Stringa = Stringa & Stringa1
                    Stringa = Stringa & vbCrLf
                    Forza_Verticale_P = Forza_Verticale_P + K
                End If
            End If
        End If

        ' Point forces: FY times its arm about the centre >= 0 takes the odd factor of its type,
        ' < 0 the even one; above combination 3 it is Csi2_FY, and 0 for the third type in the
        ' first case. FY is subtracted and gets no kv scaling.
        For nvert = 1 To Num_FY
            ' A zero force would add nothing, so it gets no row.
            If FY(nvert) = 0 Then Continue For
            ' The arm is measured from the circle centre, not from the foundation origin, because
            ' the favourable or unfavourable choice refers to rotation about the slip circle.
            Dx_ls_corretto = x_FY(nvert) - X_Centro(i, j)
            If FY(nvert) * Dx_ls_corretto >= 0 Then
                If NC < 4 Then Gam_FF = fA(5) Else Gam_FF = Csi2_FY(nvert)
                For t = 1 To 4
                    If Tipo_FY(nvert) = Tipo_Forza(t) Then
                        If NC < 4 Then
                            Gam_FF = fA(2 * t - 1)
                        ElseIf t = 3 Then
                            Gam_FF = 0
                        End If
                    End If
                Next t
            Else
                If NC < 4 Then Gam_FF = fA(6) Else Gam_FF = Csi2_FY(nvert)
                For t = 1 To 4
                    If Tipo_FY(nvert) = Tipo_Forza(t) And NC < 4 Then Gam_FF = fA(2 * t)
                Next t
            End If
            ' K is printed as -K and subtracted, so a negative FY loads the foundation downward.
            ' Example: FY = -20 with a factor of 1.5 gives K = -30, prints 30.00 and raises the
            ' total by 30.
            K = FY(nvert) * Gam_FF
            Stringa = Stringa & "Forze Fy su muro: Fy n." & Format(nvert, "00")
            Stringa1 = Format(-K, "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            ' The dash fills the kv column, which has no value for point forces.
            Stringa = Stringa & "     -  "
            Stringa1 = Format(-K, "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa = Stringa & vbCrLf
            Forza_Verticale_P = Forza_Verticale_P - K
        Next nvert

        Stringa = Stringa & "-----------------------------------------------------" & vbCrLf
        Stringa = Stringa & "Azione totale:                             "
        Stringa1 = Format(Forza_Verticale_P, "######0.00")
        If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        If Units = 3 Then Stringa1 = Stringa1 & " kN"
        If Units = 2 Then Stringa1 = Stringa1 & " kg"
        If Units = 1 Then Stringa1 = Stringa1 & "  t"
        Stringa = Stringa & Stringa1 & vbCrLf
        Stringa = Stringa & "Larghezza Fondazione:                      "
        Stringa1 = Format(Dx_c, "######0.00")
        If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        Stringa = Stringa & Stringa1 & " m" & vbCrLf
        ' With piles the load is carried by the piles and no slice takes a share of it.
        If i_micro = 1 Then Forza_Verticale_P = 0
        Stringa = Stringa & "Carico distribuito:                        "
        ' The total is spread evenly over the base width. Example: 350.00 kN over 3.50 m gives
        ' 100.00. With piles the total was zeroed just above, so the line reads 0.00 with the
        ' note.
        Stringa1 = Format(Forza_Verticale_P / Dx_c, "######0.00")
        If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        If Units = 3 Then Stringa1 = Stringa1 & " kN/m2"
        If Units = 2 Then Stringa1 = Stringa1 & " kg/m2"
        If Units = 1 Then Stringa1 = Stringa1 & " t/m2"
        If i_micro = 1 Then Stringa1 = Stringa1 & " (**) Trasferito ai pali di fondazione"
        Stringa = Stringa & Stringa1 & vbCrLf
        Stringa = Stringa & vbCrLf

        Stringa = Stringa & vbCrLf
        Stringa = Stringa & "FORZE LUNGO LA SUPERFICIE DI SCIVOLAMENTO" & vbCrLf
        Stringa = Stringa & "---------------------------------------------------------------------" & vbCrLf
        Stringa = Stringa & "(N.B. Dettaglio risultati di calcolo relativi a Fs min ="
        ' Stringa1 is reused in the legend line below, as in Scrivi_MSTAB_BISHOP.
        Stringa1 = Format(FsMin_Janbu(NC), "##0.000")
        If Len(Stringa1) < 7 Then Stringa1 = StrDup(7 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 3, 1) = "."
        If Versione_DEMO = 1 Then Stringa1 = "    -  "
        Stringa = Stringa & Stringa1 & ")" & vbCrLf & vbCrLf
        Stringa = Stringa & "Legenda:" & vbCrLf
        Stringa = Stringa & " Dx    = Larghezza del concio" & vbCrLf
        Stringa = Stringa & " DL    = Lunghezza Base inclinata del concio" & vbCrLf
        Stringa = Stringa & " Alpha = Inclinazione Base concio" & vbCrLf
        Stringa = Stringa & " Phi   = Angolo di attrito alla Base" & vbCrLf
        Stringa = Stringa & " Coe   = Coesione alla Base" & vbCrLf
        Stringa = Stringa & " W     = Peso del concio (di combinazione)" & vbCrLf
        Stringa = Stringa & " Q     = Carico aggiuntivo soprastante (di combinazione)" & vbCrLf
        Stringa = Stringa & " N     = Risultante Normale alla Base del concio" & vbCrLf
        Stringa = Stringa & " U     = (u*DL) Sottospinta idrostatica" & vbCrLf
        Stringa = Stringa & " Fs    = Fattore di sicurezza minimo a convergenza (Fs min =" & Stringa1 & ")" & vbCrLf & vbCrLf
        Stringa = Stringa & "                            tan(Phi) * tg(Alpha)  " & vbCrLf
        Stringa = Stringa & " M_alpha = cos(alpha)*(1 + ----------------------)" & vbCrLf
        Stringa = Stringa & "                                   Fs             " & vbCrLf & vbCrLf
        ' This formula is the one that builds SommaF_Concio below, and M_alpha is DxP.
        Stringa = Stringa & "                     DL * sin(Alpha)                                     " & vbCrLf
        Stringa = Stringa & " N = [ (W + Q)  -   ---------------- * ( coe - u * tan(Phi) ) ] / M_alpha" & vbCrLf
        Stringa = Stringa & "                            Fs                                           " & vbCrLf & vbCrLf
        Stringa = Stringa & " F_sciv = Forza (Azione) Scivolante orizzontale" & vbCrLf
        Stringa = Stringa & " F_stab = Forza (Resistenza) Stabilizzante orizzontale" & vbCrLf & vbCrLf
        Stringa = Stringa & " F_sciv = N * sin(Alpha) + kh * (W + Q) / (1 +- kv)" & vbCrLf
        Stringa = Stringa & " F_stab = [(N - u*DL)*tan(Phi) + Coe*DL ] * cos(Alpha)" & vbCrLf & vbCrLf & vbCrLf

        Stringa = Stringa & "Concio    Dx       DL     Alpha      Phi     Coe        W        Q        N        U   F_sciv   F_stab" & vbCrLf
        ' A unit row is written only for Units 1, 2 or 3. Its labels follow the header columns
        ' from Dx to F_stab.
        If Units = 1 Then Stringa = Stringa & "  n.      [m]      [m]      [°]      [°]   [t/m2]     [ t]     [ t]     [ t]     [ t]     [ t]     [ t]" & vbCrLf
        If Units = 2 Then Stringa = Stringa & "  n.      [m]      [m]      [°]      [°]  [kg/m2]     [kg]     [kg]     [kg]     [kg]     [kg]     [kg]" & vbCrLf
        If Units = 3 Then Stringa = Stringa & "  n.      [m]      [m]      [°]      [°]  [kN/m2]     [kN]     [kN]     [kN]     [kN]     [kN]     [kN]" & vbCrLf
        Stringa = Stringa & "-------------------------------------------------------------------------------------------------------" & vbCrLf

        ' Sommaf collects the driving horizontal forces and Sommafps the resisting ones. Both
        ' carry on through the external forces, piles and anchors, and finish as the TOTALI line.
        Sommaf = 0
        Sommafps = 0
        For Ic = 1 To NCONCI(i, j)
            ' For the first slice, Ic - 1 = 0, so index 0 of XCONCI and Y1CONCI holds the left end
            ' of the surface. Example: width 1.00 and base rise 0.50 give Alpha = 26.57° and DL =
            ' 1.00 / cos(26.57°) = 1.118.
            Ltratto = XCONCI(i, j, Ic) - XCONCI(i, j, Ic - 1)
            DY1 = Y1CONCI(i, j, Ic) - Y1CONCI(i, j, Ic - 1)
            ang_Conci = System.Math.Atan(DY1 / Ltratto)
            Ds_ls = Ltratto / System.Math.Cos(ang_Conci)
            ' The layer number is the one under the slice base; 0 means the base soil below all
            ' the layers, which takes Phi_Base and Coe_Base.
            N_Strato_rt = N_Strato_Tratto(i, j, Ic, 1)

            ' Parameters with M1 factors (the D1 set) serve combinations 1, 4 and 5, and
            ' combination 3 under NTC18, whose caption reads EQU + M1. The M2 set (D2) serves 2,
            ' 6, 7, and 3 under NTC08.
            If NC = 1 Or (NC = 3 And Normativa = "NTC18") Or NC = 4 Or NC = 5 Then
                If N_Strato_rt > 0 Then
                    D_D1 = Phi_Strato_D1(N_Strato_rt)
                    c_D1 = Coe_Strato_D1(N_Strato_rt)
                Else
                    ' The base soil is factored here, because only the layers have stored D1 and
                    ' D2 values: tan(phi) and c are each divided by their M factor, and the angle
                    ' is converted back to degrees.
                    D_D1 = System.Math.Atan(Math.Tan(Phi_Base * Math.PI / 180) / M1_1) * (180 / Math.PI)
                    c_D1 = Coe_Base / M1_2
                End If
            Else
                If N_Strato_rt > 0 Then
                    D_D1 = Phi_Strato_D2(N_Strato_rt)
                    c_D1 = Coe_Strato_D2(N_Strato_rt)
                Else
                    ' Example: Phi_Base = 30° with a divisor of 1.25 gives atan(0.5774 / 1.25) =
                    ' atan(0.4619) = 24.79°. Coe_Base = 10 gives 8.00.
                    D_D1 = System.Math.Atan(Math.Tan(Phi_Base * Math.PI / 180) / M2_1) * (180 / Math.PI)
                    c_D1 = Coe_Base / M2_2
                End If
            End If
            ' DxP is M_alpha. Example: phi = 30°, Alpha = 26.57° and Fs = 1.20 give 1 + 0.5774 ×
            ' 0.5 / 1.2 = 1.2406, times cos(Alpha) 0.8944, which is 1.1097.
            DxP = Math.Tan(D_D1 * Math.PI / 180) * Math.Tan(ang_Conci)
            DxP = 1 + DxP / Coeff
            DxP = DxP * Math.Cos(ang_Conci)

            ' Uc is the pore pressure at the slice base. It is scaled with the weights in the
            ' seismic combinations and printed as U = SigmaH × DL.
            SigmaH = Uc(i, j, Ic)
            If NC = 4 Or NC = 6 Then SigmaH = SigmaH * (1 - Kv)
            If NC = 5 Or NC = 7 Then SigmaH = SigmaH * (1 + Kv)

            ' The slice weight is the sum of its vertical strips, one for each material or layer
            ' crossed.
            SommaFymP = 0
            For jt = 1 To Ntratti_Concio(i, j, Ic)
                SommaFymP = SommaFymP + Peso_Tratto(i, j, Ic, jt)
            Next jt
            If NC = 4 Or NC = 6 Then SommaFymP = SommaFymP * (1 - Kv)
            If NC = 5 Or NC = 7 Then SommaFymP = SommaFymP * (1 + Kv)

            ' Surcharge on the slices beyond the wall, as stored in Q_Conci by Calcola_FS_JANBU.
            Qdelta = 0
            If Sovra <> 0 And XCONCI(i, j, Ic - 1) >= x2_Segm(N_Segmenti) - Tolleranza Then
                If NC < 4 Then Qdelta = Q_Conci(i, j, Ic, NC)
                If NC = 4 Or NC = 6 Then Qdelta = Q_Conci(i, j, Ic, NC) * (1 - Kv)
                If NC = 5 Or NC = 7 Then Qdelta = Q_Conci(i, j, Ic, NC) * (1 + Kv)
            End If
            ' Slices wholly under the foundation share the load above in proportion to width.
            If XCONCI(i, j, Ic - 1) >= X(1, 1) - Tolleranza And XCONCI(i, j, Ic) <= X(1, 2) + Tolleranza Then Qdelta = (Forza_Verticale_P / Dx_c) * Ltratto
            ' Downhill load on slices ending at or left of the wall toe. The factor is chosen here
            ' again, because other reports rewrite Q_Conci for these slices.
            If QValle <> 0 And XCONCI(i, j, Ic) <= X(1, 1) + Tolleranza Then
                If NC < 4 Then Gam_FF = fA(5) Else Gam_FF = CSI2(3)
                For t = 1 To 4
                    If Tipo_QValle = Tipo_Forza(t) Then
                        If NC < 4 Then
                            If QValle < 0 Then Gam_FF = fA(2 * t)
                            If QValle > 0 Then Gam_FF = fA(2 * t - 1)
                        Else
                            Gam_FF = Csi2_QValle
                            If QValle > 0 And t = 3 Then Gam_FF = 0
                        End If
                    End If
                Next t
                Qdelta = QValle * Gam_FF * Ltratto
                If NC = 4 Or NC = 6 Then
                    If QValle > 0 Then Qdelta = Qdelta * (1 - Kv)
                    If QValle < 0 Then Qdelta = Qdelta * (1 + Kv)
                End If
                If NC = 5 Or NC = 7 Then
                    If QValle > 0 Then Qdelta = Qdelta * (1 + Kv)
                    If QValle < 0 Then Qdelta = Qdelta * (1 - Kv)
                End If
            End If

            SommaF_Concio = SommaFymP + Qdelta
            ' Ltratto × tan(Alpha) equals DL × sin(Alpha), because DL = Ltratto / cos(Alpha).
            ' Example: W + Q = 50, width 1, tan(Alpha) = 0.5, Fs = 1.2, c = 10, u = 0 give 50 -
            ' 0.5 / 1.2 × 10 = 45.83. Dividing by M_alpha 1.1097 gives N = 41.30.
            SommaF_Concio = SommaF_Concio - Ltratto * Math.Tan(ang_Conci) / Coeff * (c_D1 - SigmaH * Math.Tan(D_D1 * Math.PI / 180))
            SommaF_Concio = SommaF_Concio / DxP

            ' The sums are built exactly as in Calcola_FS_JANBU; the row values are for printing.
            Sommaf = Sommaf + SommaF_Concio * Math.Sin(ang_Conci)
            F_sciv = SommaF_Concio * Math.Sin(ang_Conci)
            ' Dividing by 1 - Kv (or 1 + Kv) undoes the vertical scaling applied to the weight and
            ' load. The horizontal inertia therefore uses kh times the unscaled value. Example: W
            ' = 100 in NC 4 with Kv = 0.05 is carried as 95, then 95 / 0.95 = 100 is multiplied by
            ' kh.
            If NC = 4 Or NC = 6 Then
                K = SommaFymP + Qdelta
                K = K / (1 - Kv)
                Sommaf = Sommaf + K * Kp
                F_sciv = F_sciv + K * Kp
            End If
            If NC = 5 Or NC = 7 Then
                K = SommaFymP + Qdelta
                K = K / (1 + Kv)
                Sommaf = Sommaf + K * Kp
                F_sciv = F_sciv + K * Kp
            End If
            ' The resisting force of the slice is the effective normal force times tan(phi) plus
            ' the base cohesion, projected horizontally by cos(Alpha). The row value F_stab
            ' repeats the same expression.
            Sommafps = Sommafps + ((SommaF_Concio - SigmaH * Ds_ls) * Math.Tan(D_D1 * Math.PI / 180) + c_D1 * Ds_ls) * Math.Cos(ang_Conci)
            F_stab = ((SommaF_Concio - SigmaH * Ds_ls) * Math.Tan(D_D1 * Math.PI / 180) + c_D1 * Ds_ls) * Math.Cos(ang_Conci)

            ' The row prints W as SommaFymP, Q as Qdelta, N as SommaF_Concio and U as SigmaH × DL.
            ' After the 4-character slice number, every column is 9 wide.
            Stringa = Stringa & Format(Ic, " 000")
            Stringa1 = Format(Ltratto, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa1 = Format(Ds_ls, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa1 = Format(ang_Conci * 180 / Math.PI, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa1 = Format(D_D1, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa1 = Format(c_D1, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa1 = Format(SommaFymP, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa1 = Format(Qdelta, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa1 = Format(SommaF_Concio, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa1 = Format(SigmaH * Ds_ls, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa1 = Format(F_sciv, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            ' In the demo setting only the force results are hidden; geometry and loads stay
            ' visible.
            If Versione_DEMO = 1 Then Stringa1 = "      -  "
            Stringa = Stringa & Stringa1
            Stringa1 = Format(F_stab, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            If Versione_DEMO = 1 Then Stringa1 = "      -  "
            Stringa = Stringa & Stringa1
            Stringa = Stringa & vbCrLf
        Next Ic

        Stringa = Stringa & "-------------------------------------------------------------------------------------------------------" & vbCrLf
        ' 85 is the 4-character slice number plus nine 9-wide columns from Dx to U, so the two
        ' sums line up under F_sciv and F_stab.
        Stringa = Stringa & LSet("SOMMA:", 85)
        Stringa1 = Format(Sommaf, "#####0.00")
        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        If Versione_DEMO = 1 Then Stringa1 = "      -  "
        Stringa = Stringa & Stringa1
        Stringa1 = Format(Sommafps, "#####0.00")
        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        If Versione_DEMO = 1 Then Stringa1 = "      -  "
        Stringa = Stringa & Stringa1
        Stringa = Stringa & vbCrLf
        ' These globals are set before the external forces are added, so they keep the slice sums
        ' alone while Sommaf and Sommafps keep growing.
        Mrib_1 = Sommaf
        Mstab_1 = Sommafps

        ' External horizontal actions: the downhill load's inertia and the forces FX.
        Somma_sciv = 0
        Somma_stab = 0
        ' The section is printed only when there is a horizontal force or a downhill load;
        ' otherwise both external sums stay 0.
        If Num_FX > 0 Or QValle <> 0 Then
            Stringa = Stringa & vbCrLf
            Stringa = Stringa & vbCrLf
            Stringa = Stringa & "FORZE ESTERNE AGGIUNTIVE (ORIZZONTALI)" & vbCrLf
            Stringa = Stringa & "------------------------------------------------------------------" & vbCrLf
            Stringa = Stringa & "Legenda:" & vbCrLf
            Stringa = Stringa & " Fx     = Forza orizzontale" & vbCrLf
            Stringa = Stringa & " F      = Valore dell'azione" & vbCrLf
            Stringa = Stringa & " Coef   = Coefficiente di combinazione" & vbCrLf
            Stringa = Stringa & " F_sciv = Forza (Azione) Scivolante orizzontale" & vbCrLf
            Stringa = Stringa & " F_stab = Forza (Resistenza) Stabilizzante orizzontale" & vbCrLf
            Stringa = Stringa & " Sovr.Valle: F_sciv = |F * kh| (solo combinazioni sismiche)" & vbCrLf
            Stringa = Stringa & vbCrLf
            Stringa = Stringa & "                  F     Coef   F_sciv   F_stab" & vbCrLf
            If Units = 1 Then Stringa = Stringa & "Componente       [t]      [-]      [t]      [t]" & vbCrLf
            If Units = 2 Then Stringa = Stringa & "Componente      [kg]      [-]     [kg]     [kg]" & vbCrLf
            If Units = 3 Then Stringa = Stringa & "Componente      [kN]      [-]     [kN]     [kN]" & vbCrLf
            Stringa = Stringa & "------------------------------------------------------------------" & vbCrLf

            ' The downhill load counts only when XA_Centro lies left of 0, with its factor not 0.
            If QValle <> 0 And XA_Centro(i, j) < 0 - Tolleranza Then
                If NC < 4 Then Gam_FF = fA(5) Else Gam_FF = CSI2(3)
                For t = 1 To 4
                    If Tipo_QValle = Tipo_Forza(t) Then
                        If NC < 4 Then
                            If QValle < 0 Then Gam_FF = fA(2 * t)
                            If QValle > 0 Then Gam_FF = fA(2 * t - 1)
                        Else
                            Gam_FF = Csi2_QValle
                            If QValle > 0 And t = 3 Then Gam_FF = 0
                        End If
                    End If
                Next t
                ' A zero factor, such as a favourable variable load in a seismic combination,
                ' leaves out both the force and its row.
                If Gam_FF <> 0 Then
                    ' The loaded strip runs from XA_Centro to 0. Example: XA_Centro = -4, QValle =
                    ' 10, factor 1 give K = 40; with kh = 0.1 in a seismic combination the driving
                    ' force is 4.00. In the static combinations the row still appears, with 0.00.
                    Ltratto = Math.Abs(0 - XA_Centro(i, j))
                    K = QValle * Gam_FF * Ltratto
                    F_sciv = 0
                    If NC > 3 Then F_sciv = Math.Abs(K * Kp)
                    Sommaf = Sommaf + F_sciv
                    Somma_sciv = Somma_sciv + F_sciv
                    Stringa = Stringa & "Sovr.Valle"
                    ' The printed F is the unfactored load on the strip; Coef and F_sciv show the
                    ' factor and the driving part.
                    Stringa1 = Format(QValle * Ltratto, "######0.00")
                    If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
                    Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                    Stringa = Stringa & Stringa1
                    Stringa1 = Format(Gam_FF, "#####0.00")
                    If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                    Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                    Stringa = Stringa & Stringa1
                    Stringa1 = Format(F_sciv, "#####0.00")
                    If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                    Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                    If Versione_DEMO = 1 Then Stringa1 = "      -  "
                    Stringa = Stringa & Stringa1
                    Stringa1 = Format(0, "#####0.00")
                    If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                    Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                    If Versione_DEMO = 1 Then Stringa1 = "      -  "
                    Stringa = Stringa & Stringa1
                    Stringa = Stringa & vbCrLf
                End If
            End If

            ' FX >= 0 resists with the odd factor of its type, FX < 0 drives with the even one.
            For nvert = 1 To Num_FX
                If FX(nvert) >= 0 Then
                    If NC < 4 Then Gam_FF = fA(5) Else Gam_FF = Csi2_FX(nvert)
                    For t = 1 To 4
                        If Tipo_FX(nvert) = Tipo_Forza(t) And NC < 4 Then Gam_FF = fA(2 * t - 1)
                    Next t
                    ' A favourable force of the third type is dropped in the seismic combinations;
                    ' an unfavourable one keeps Csi2_FX whatever its type.
                    If NC > 3 And Tipo_FX(nvert) = Tipo_Forza(3) Then Gam_FF = 0
                    F_sciv = 0
                    ' The sign of FX only chooses the side. Its magnitude is added to the
                    ' resisting or the driving sum.
                    F_stab = Math.Abs(FX(nvert)) * Gam_FF
                    Sommafps = Sommafps + Math.Abs(FX(nvert)) * Gam_FF
                    Somma_stab = Somma_stab + F_stab
                Else
                    If NC < 4 Then Gam_FF = fA(6) Else Gam_FF = Csi2_FX(nvert)
                    For t = 1 To 4
                        If Tipo_FX(nvert) = Tipo_Forza(t) And NC < 4 Then Gam_FF = fA(2 * t)
                    Next t
                    F_sciv = Math.Abs(FX(nvert)) * Gam_FF
                    F_stab = 0
                    Sommaf = Sommaf + Math.Abs(FX(nvert)) * Gam_FF
                    Somma_sciv = Somma_sciv + F_sciv
                End If
                Stringa = Stringa & "Fx n. " & Format(nvert, "00")
                Stringa1 = Format(FX(nvert), "########0.00")
                If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                Stringa = Stringa & Stringa1
                Stringa1 = Format(Gam_FF, "#####0.00")
                If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                Stringa = Stringa & Stringa1
                Stringa1 = Format(F_sciv, "#####0.00")
                If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                If Versione_DEMO = 1 Then Stringa1 = "      -  "
                Stringa = Stringa & Stringa1
                Stringa1 = Format(F_stab, "#####0.00")
                If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                If Versione_DEMO = 1 Then Stringa1 = "      -  "
                Stringa = Stringa & Stringa1
                Stringa = Stringa & vbCrLf
            Next nvert

            Stringa = Stringa & "------------------------------------------------------------------" & vbCrLf
            ' 29 is the 8-character label plus the 12-wide F and the 9-wide Coef, so the sums fall
            ' under F_sciv and F_stab. The downhill-load row has the same width: 10 + 10 + 9.
            Stringa = Stringa & LSet("SOMMA:", 29)
            Stringa1 = Format(Somma_sciv, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            If Versione_DEMO = 1 Then Stringa1 = "      -  "
            Stringa = Stringa & Stringa1
            Stringa1 = Format(Somma_stab, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            If Versione_DEMO = 1 Then Stringa1 = "      -  "
            Stringa = Stringa & Stringa1
            Stringa = Stringa & vbCrLf
        End If
        ' Mrib_2 and Mstab_2 hold only the external-force sums, for the summary table below.
        Mrib_2 = Somma_sciv
        Mstab_2 = Somma_stab

        Mstab_3 = 0
        If i_micro = 1 Then
            ' Rlat_Pali holds the R1, R2 and R3 factors read from the transverse-load line of
            ' File_PT_ini. R1 serves NC 1, 4 and 5, R2 serves 2 and 3, and R3 serves 6 and 7. With
            ' the file defaults 1.00, 1.60 and 1.30, Rtr,k = 100 gives 62.50 in NC 2.
            If NC = 1 Then qd = Rlat_Pali(1)
            If NC = 2 Or NC = 3 Then qd = Rlat_Pali(2)
            If NC = 4 Or NC = 5 Then qd = Rlat_Pali(1)
            If NC = 6 Or NC = 7 Then qd = Rlat_Pali(3)
            qe = Rk_Taglio_Palo_Valle / qd
            Stringa = Stringa & vbCrLf
            Stringa = Stringa & vbCrLf
            Stringa = Stringa & "RESISTENZA PALI DI FONDAZIONE" & vbCrLf
            Stringa = Stringa & "---------------------------------------------------------------------" & vbCrLf
            Stringa = Stringa & " Tipologia Pali:           " & TIPOLOGIA_PALI & vbCrLf
            Stringa1 = Format(Rk_Taglio_Palo_Valle, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Resist. Caratteristica Trasv.:   Rtr,k                 =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf
            Stringa1 = Format(qd, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Coeff. Parz.                     gR,TR                 =" & Stringa1
            If Normativa = "NTC08" Then Stringa1 = Stringa1 & "   (NTC08-Tab.6.4.VI)"
            If Normativa = "NTC18" Then Stringa1 = Stringa1 & "   (NTC18-Tab.6.4.VI)"
            Stringa = Stringa & Stringa1 & vbCrLf
            Stringa1 = Format(qe, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Resist. Trasv. di Calcolo:       Rtr,d = Rtr,k/gR,TR   =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf
            Stringa1 = Format(iv_Micro, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & " interasse pali di valle:            iv =" & Stringa1 & " m" & vbCrLf
            Stringa1 = Format(im_Micro, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & " interasse pali di monte:            im =" & Stringa1 & " m" & vbCrLf
            Stringa = Stringa & "---------------------------------------------------------------------" & vbCrLf
            ' The design resistance per pile becomes a resistance per metre of wall from one front
            ' and one back row of piles. Example: 62.50 with iv = im = 2.00 m gives 62.50 × (0.5 +
            ' 0.5) = 62.50.
            qe = qe * (1 / iv_Micro + (1 / im_Micro))
            Sommafps = Sommafps + qe
            Mstab_3 = qe
            Stringa1 = Format(qe, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            If Versione_DEMO = 1 Then Stringa1 = "      -  "
            Stringa1 = " Resistenza a metro di muro: Rp,d = Rtr,d*(1/iv + 1/im) =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf
        End If

        Mstab_4 = 0
        If i_tiranti = 1 Then
            ' The factor is found by name: any type other than the first takes the second entry of
            ' R_Tiranti.
            If TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1) Then
                Ncol = R_Tiranti(1, 1)
            Else
                Ncol = R_Tiranti(2, 1)
            End If
            Stringa = Stringa & vbCrLf
            Stringa = Stringa & vbCrLf
            Stringa = Stringa & "RESISTENZA TIRANTI DI ANCORAGGIO" & vbCrLf
            Stringa = Stringa & "---------------------------------------------------------------------" & vbCrLf
            Stringa = Stringa & " Tipologia Tiranti         " & TIPOLOGIA_TIRANTE & vbCrLf
            Stringa1 = Format(Rk_Tirante, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Resist. Caratteristica:          Ra,k                  =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf
            Stringa1 = Format(Ncol, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            If Normativa = "NTC08" Then Stringa1 = " Coeff. Parz.                     gR                    =" & Stringa1 & " (NTC08 - Tab.6.6.I)"
            If Normativa = "NTC18" Then Stringa1 = " Coeff. Parz.                     gR                    =" & Stringa1 & " (NTC18 - Tab.6.6.I)"
            Stringa = Stringa & Stringa1 & vbCrLf
            ' Example: Ra,k = 300 with gR = 1.20 gives 250.00. With an interasse of 2.50 m this is
            ' 100.00 per metre, and at 15° the horizontal part is 100 × 0.9659 = 96.59.
            qs_ls = Rk_Tirante / Ncol
            Stringa1 = Format(qs_ls, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Resist. di calcolo Tirante:      Ra,d  = Ra,k/gR       =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf
            Stringa1 = Format(int_Tir, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & " interasse:                it     =" & Stringa1 & " m" & vbCrLf
            qs_ls = qs_ls / int_Tir
            Stringa1 = Format(qs_ls, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Resistenza a metro di muro:      RT,d  = Ra,d/it       =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf
            Stringa1 = Format(alpha_Tir, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & " inclinazione:             at     =" & Stringa1 & " °" & vbCrLf
            Stringa = Stringa & "---------------------------------------------------------------------" & vbCrLf
            ' Only the horizontal component resists sliding.
            cos_i_tir = Math.Cos(alpha_Tir * Math.PI / 180)
            qs_ls = qs_ls * cos_i_tir
            Sommafps = Sommafps + qs_ls
            Mstab_4 = qs_ls
            Stringa1 = Format(qs_ls, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            If Versione_DEMO = 1 Then Stringa1 = "      -  "
            Stringa1 = "  componente orizzontale:         RH,d  = RT,d*cos(at)  =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf
        End If

        Mrib_3 = 0
        Mrib_4 = 0

        Stringa = Stringa & vbCrLf & vbCrLf
        Stringa = Stringa & "CALCOLO FORZE ORIZZONTALI SCIVOLANTI/STABILIZZANTI TOTALI:" & vbCrLf
        Stringa = Stringa & "---------------------------------------------------------------------" & vbCrLf
        ' The 51 blanks right-align "F_sciv" with the 12-wide field that ends at column 57, after
        ' the 45-character label; "F_stab" then ends at column 69.
        Stringa = Stringa & StrDup(51, " ") & "F_sciv      F_stab" & vbCrLf
        Stringa = Stringa & LSet("AZIONI LUNGO LA SUP. DI SCIVOL. ...........", 45)
        Stringa1 = Format(Mrib_1, "########0.00")
        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        If Versione_DEMO = 1 Then Stringa1 = "         -  "
        Stringa = Stringa & Stringa1
        Stringa1 = Format(Mstab_1, "########0.00")
        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        If Versione_DEMO = 1 Then Stringa1 = "         -  "
        Stringa = Stringa & Stringa1
        Stringa = Stringa & vbCrLf
        Stringa = Stringa & LSet("FORZE ESTERNE AGGIUNTIVE (ORIZZONTALI) ....", 45)
        Stringa1 = Format(Mrib_2, "########0.00")
        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        If Versione_DEMO = 1 Then Stringa1 = "         -  "
        Stringa = Stringa & Stringa1
        Stringa1 = Format(Mstab_2, "########0.00")
        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        If Versione_DEMO = 1 Then Stringa1 = "         -  "
        Stringa = Stringa & Stringa1
        Stringa = Stringa & vbCrLf
        If i_micro = 1 Then
            ' The label is padded to 57, past the F_sciv field, because piles and anchors only
            ' resist.
            Stringa = Stringa & LSet("RESISTENZA PALI DI FONDAZIONE .............", 57)
            Stringa1 = Format(Mstab_3, "########0.00")
            If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            If Versione_DEMO = 1 Then Stringa1 = "         -  "
            Stringa = Stringa & Stringa1
            Stringa = Stringa & vbCrLf
        End If
        If i_tiranti = 1 Then
            Stringa = Stringa & LSet("RESISTENZA TIRANTI DI ANCORAGGIO ..........", 57)
            Stringa1 = Format(Mstab_4, "########0.00")
            If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            If Versione_DEMO = 1 Then Stringa1 = "         -  "
            Stringa = Stringa & Stringa1
            Stringa = Stringa & vbCrLf
        End If
        Stringa = Stringa & "---------------------------------------------------------------------" & vbCrLf
        ' Sommaf and Sommafps are FSCIV_Janbu and FSTAB_Janbu of this surface.
        Stringa = Stringa & LSet("TOTALI:", 45)
        Stringa1 = Format(Sommaf, "########0.00")
        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        If Versione_DEMO = 1 Then Stringa1 = "         -  "
        Stringa = Stringa & Stringa1
        Stringa1 = Format(Sommafps, "########0.00")
        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        If Versione_DEMO = 1 Then Stringa1 = "         -  "
        If Units = 3 Then Stringa1 = Stringa1 & " kN"
        If Units = 2 Then Stringa1 = Stringa1 & " kg"
        If Units = 1 Then Stringa1 = Stringa1 & "  t"
        Stringa = Stringa & Stringa1 & vbCrLf
        Stringa = Stringa & vbCrLf

        ' The printed factor is the stored FsMin_Janbu(NC), not a ratio of the two totals just
        ' computed.
        Stringa = Stringa & "FATTORE DI SICUREZZA: Fs = F_STAB/F_SCIV =     "
        Stringa1 = Format(FsMin_Janbu(NC), "#######0.000")
        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 3, 1) = "."
        If Versione_DEMO = 1 Then Stringa1 = "         -  "
        Stringa = Stringa & Stringa1 & vbCrLf

        ' Fs_Gstab is the required global-stability factor (1.10 in the default ini file). "0.00"
        ' gives two decimals, so the separator is third from the end.
        Stringa1 = Format(Fs_Gstab, "0.00")
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        If Normativa = "NTC08" Then Stringa1 = "Verifica:  Coeff. parz.(NTC08-Tab.6.8.I) [Gamma_R=" & Stringa1 & "]"
        If Normativa = "NTC18" Then Stringa1 = "Verifica:  Coeff. parz.(NTC18-Tab.6.8.I) [Gamma_R=" & Stringa1 & "]"
        ' In the demo setting no verdict is appended. Otherwise the verdict is "ok" when the
        ' minimum factor reaches the required one: 1.08 against 1.10 gives NV(**).
        If Versione_DEMO = 1 Then
        ElseIf FsMin_Janbu(NC) >= Fs_Gstab Then
            Stringa1 = Stringa1 & "    ok "
        Else
            Stringa1 = Stringa1 & " NV(**)"
        End If
        Stringa = Stringa & Stringa1 & vbCrLf

        ' The function also leaves Mrib_1 to Mrib_4 and Mstab_1 to Mstab_4 set for this surface
        ' and combination.
        Scrivi_Dettaglio_Fs_JANBU = Stringa

    End Function

    ''' <summary>
    ''' Builds the M-N-T detail of combination NC at the stem section nro_sezione_trovata, the
    ''' counterpart of Scrivi_Dettaglio_Calcolo_MNT_F_POSTERIORE. No per-term data is kept for the
    ''' stem, so, as Calcola_MNT_Elevazione does, the data are saved to a temporary project file
    ''' and the model is cut at Y_Sez(nro_sezione_trovata) with
    ''' Calcola_MNT_Elevazione_Singola_Sezione. Each term that Calcola_Risultanti adds for the cut
    ''' model is then written with Scrivi_Record1, with x taken from the centre of the section and
    ''' its moment M = Fv*h/2 - (Mstab - Mrib) about that centre. The totals are N, T and M of the
    ''' section, as MOM_Sez, N_Sez and TGL_Sez hold them. The saved data are read back at the end,
    ''' but everything computed from them must be solved again by the caller.
    ''' </summary>
    Function Scrivi_Dettaglio_Calcolo_MNT_ELEVAZIONE(ByVal NC As Integer) As String

        Dim s As String
        Dim St As String
        Dim Tot_V, Tot_H, Tot_Mr, Tot_Ms, Mr_Prima As Single

        ' The save file sits in the installation directory. It is deleted at the end, after the
        ' data have been read back from it.
        Dim File_Sez As String
        Dim x1_Cut, x2_Cut, Semi_B, M_Tot As Single
        Dim Larghezza_Sez, Netto_Sez, x_Ris_Sez, Braccio_Sez As Single

        ' The cut rewrites the shared model, so the data are saved first and, as in
        ' Calcola_MNT_Elevazione, read back before the cut and again at the end.
        File_Sez = Directory_Installazione & "\TMP_.txt"
        Salva_Dati(File_Sez)
        Leggi_Dati_Input(File_Sez)
        ' nro_sezione_trovata must already point to the wanted stem section. X1_Sez and X2_Sez are
        ' that section's ends at level Y_Sez.
        x1_Cut = X1_Sez(nro_sezione_trovata)
        x2_Cut = X2_Sez(nro_sezione_trovata)
        ' Scrivi_Righe_Azioni below reads the globals as this cut leaves them, so the cut must
        ' come before the rows are written.
        Calcola_MNT_Elevazione_Singola_Sezione(Y_Sez(nro_sezione_trovata), x1_Cut, x2_Cut)
        ' The cut model has its origin at the section end x1_Cut, so the centre is at h/2.
        Semi_B = (x2_Cut - x1_Cut) / 2

        s = ""
        s = s & vbCrLf
        s = s & vbCrLf
        s = s & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
        s = s & "==============================================================" & vbCrLf
        s = s & vbCrLf
        s = s & "===============================================================================================================" & vbCrLf
        ' The column order matches Scrivi_Record1, which Scrivi_Riga_Azione calls for every row
        ' because Sezione = 1.
        s = s & "Azione                     Tipo Azione                   F     Coef     Fv(N)    Fh(T)     x      y         M   " & vbCrLf
        If Units = 3 Then s = s & "                                                       [kN]    [-]       [kN]     [kN]    [m]    [m]      [kNm]" & vbCrLf
        If Units = 2 Then s = s & "                                                       [kg]    [-]       [kg]     [kg]    [m]    [m]      [kgm]" & vbCrLf
        If Units = 1 Then s = s & "                                                       [ t]    [-]       [ t]     [ t]    [m]    [m]      [ tm]" & vbCrLf
        s = s & "===============================================================================================================" & vbCrLf
        ' Mr_Prima is not used here; the section moment is built from Tot_Ms - Tot_Mr after the
        ' transfer.
        s = s & Scrivi_Righe_Azioni(NC, 1, Semi_B, Tot_V, Tot_H, Tot_Mr, Tot_Ms, Mr_Prima)

        ' M, N and T follow from the sums as in Calcola_MNT_Elevazione_Singola_Sezione: N and T are
        ' the vertical and horizontal resultants, M is N times its eccentricity from the centre.
        Larghezza_Sez = x2_Cut - x1_Cut
        If Larghezza_Sez = 0 Then Larghezza_Sez = Tolleranza
        Netto_Sez = Tot_Ms - Tot_Mr
        ' Both branches give M = N × h/2 - (Mstab - Mrib); with N = 0 the first term vanishes.
        ' Example: N = 100, h = 0.50, Mstab - Mrib = 20 give x = 0.20, an arm of 0.05 and M =
        ' 5.00. The sum of the rows' M column gives the same figure.
        If Tot_V = 0 Then
            M_Tot = -Netto_Sez
        Else
            x_Ris_Sez = Netto_Sez / Tot_V
            Braccio_Sez = Larghezza_Sez / 2 - x_Ris_Sez
            M_Tot = Tot_V * Braccio_Sez
        End If

        s = s & "===============================================================================================================" & vbCrLf
        ' The label is padded to 66 because the Scrivi_Record1 header places Fv(N) one column
        ' further right than the foundation block.
        s = s & LSet("Totali:", 66)
        St = Format(Tot_V, "######0.00")
        If Len(St) < 10 Then St = StrDup(10 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        s = s & St
        St = Format(Tot_H, "#####0.00")
        If Len(St) < 9 Then St = StrDup(9 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        ' The 14 blanks skip the x and y columns, so M_Tot sits under M.
        s = s & St & StrDup(14, " ")
        St = Format(M_Tot, "######0.00")
        If Len(St) < 10 Then St = StrDup(10 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        s = s & St & vbCrLf
        s = s & vbCrLf

        St = Format(M_Tot, "######0.00")
        If Len(St) < 10 Then St = StrDup(10 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        If Units = 3 Then St = St & "   kNm"
        If Units = 2 Then St = St & "   kgm"
        If Units = 1 Then St = St & "    tm"
        s = s & "Momento Flettente:  M =  " & St & vbCrLf

        St = Format(Tot_V, "######0.00")
        If Len(St) < 10 Then St = StrDup(10 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        If Units = 3 Then St = St & "   kN"
        If Units = 2 Then St = St & "   kg"
        If Units = 1 Then St = St & "    t"
        s = s & "Forza Assiale:      N =  " & St & vbCrLf

        St = Format(Tot_H, "######0.00")
        If Len(St) < 10 Then St = StrDup(10 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        If Units = 3 Then St = St & "   kN"
        If Units = 2 Then St = St & "   kg"
        If Units = 1 Then St = St & "    t"
        s = s & "Forza di Taglio:    T =  " & St & vbCrLf

        ' The model cut at the section is replaced by the saved data; the caller solves again.
        Leggi_Dati_Input(File_Sez)
        ' The file is removed only after it has been read back, so the model in memory is the
        ' saved one again.
        Kill(File_Sez)

        Scrivi_Dettaglio_Calcolo_MNT_ELEVAZIONE = s

    End Function

    ''' <summary>
    ''' Writes one row for every term that Calcola_Risultanti adds for combination NC, with the same
    ''' partial factor, sign rule and seismic scaling, and returns in Tot_V, Tot_H, Tot_Mr and Tot_Ms
    ''' the sums, kept in the same order as Calcola_Risultanti keeps them. Mr_Prima is Tot_Mr
    ''' before a negative overturning moment is moved to the stabilising one. With Sezione = 1
    ''' the rows are those of the stem section of half width Semi_B (see Scrivi_Riga_Azione).
    ''' </summary>
    Private Function Scrivi_Righe_Azioni(ByVal NC As Integer, ByVal Sezione As Integer, ByVal Semi_B As Single, ByRef Tot_V As Single, ByRef Tot_H As Single, ByRef Tot_Mr As Single, ByRef Tot_Ms As Single, ByRef Mr_Prima As Single) As String

        Dim s As String
        Dim img, t, Indice_Segm As Integer
        ' fA stays at zero for NC above 3, and each use of it below is guarded by NC < 4.
        Dim fA(8) As Single
        Dim kV, kH, fVp, fVn, fq As Single
        Dim Fz, Mr, Ms, M1, MI As Single
        Dim Fav As String
        Dim Fx_s, Fy_s, Px_s, Py_s, Ft_s As Single
        Dim x_min_sovra, x_max_sovra, larg_Sovra, x_baric_sovra, y_baric_sovra, Q_sovra As Single

        ' Combinations 1 to 3 take the A1, A2 and EQU factor sets with no seismic terms. The
        ' others take the CSI2 factors, with k_sism (RIB_k_sism for 8 and 9); 4, 6 and 8 scale
        ' downward loads by (1 - kv), 5, 7 and 9 by (1 + kv), and upward loads the other way.
        If NC = 1 Then
            fA(1) = A1_1 : fA(2) = A1_2 : fA(3) = A1_3 : fA(4) = A1_4
            fA(5) = A1_5 : fA(6) = A1_6 : fA(7) = A1_7 : fA(8) = A1_8
        End If
        If NC = 2 Then
            fA(1) = A2_1 : fA(2) = A2_2 : fA(3) = A2_3 : fA(4) = A2_4
            fA(5) = A2_5 : fA(6) = A2_6 : fA(7) = A2_7 : fA(8) = A2_8
        End If
        If NC = 3 Then
            fA(1) = EQU_1 : fA(2) = EQU_2 : fA(3) = EQU_3 : fA(4) = EQU_4
            fA(5) = EQU_5 : fA(6) = EQU_6 : fA(7) = EQU_7 : fA(8) = EQU_8
        End If
        kV = 0 : kH = 0
        ' Combinations 1 to 3 keep kV = kH = 0, so every inertia term below adds zero and the
        ' vertical scaling factors stay 1.
        If NC >= 4 And NC <= 7 Then kV = k_sism_V : kH = k_sism_H
        If NC = 8 Or NC = 9 Then kV = RIB_k_sism_V : kH = RIB_k_sism_H
        ' fVp scales downward loads and fVn upward ones. Example: NC 4 with kV = 0.05 gives fVp =
        ' 0.95 and fVn = 1.05; NC 5 gives the reverse.
        fVp = 1 : fVn = 1
        If NC = 4 Or NC = 6 Or NC = 8 Then fVp = 1 - kV : fVn = 1 + kV
        If NC = 5 Or NC = 7 Or NC = 9 Then fVp = 1 + kV : fVn = 1 - kV

        ' The ByRef sums are reset here, so a caller's earlier values never carry over.
        Tot_V = 0 : Tot_H = 0 : Tot_Mr = 0 : Tot_Ms = 0

        s = ""

        'Pesi propri del muro
        For img = 1 To Nummat
            If NC < 4 Then Fz = fA(1) Else Fz = CSI2(1)
            Mr = 0 : Ms = 0
            ' A weight whose centroid lies at negative x overturns and takes the unfavourable
            ' factor. Example: weight 50 at Xg = -0.4 with factor 1.3 and fVp = 1 gives M1 = -26,
            ' so Tot_Mr rises by 26 and the row shows 26.
            If Peso_mat(img) * Xg_mat(img) < 0 Then
                For t = 1 To 4
                    If Tipo_Mat(img) = Tipo_Forza(t) Then
                        If NC < 4 Then Fz = fA(2 * t) Else Fz = CSI2(t)
                    End If
                Next t
                M1 = Peso_mat(img) * fVp * Xg_mat(img) * Fz
                Tot_Mr = Tot_Mr - M1
                Mr = -M1
                Fav = "Sfav"
            Else
                For t = 1 To 4
                    If Tipo_Mat(img) = Tipo_Forza(t) Then
                        If NC < 4 Then
                            Fz = fA(2 * t - 1)
                        Else
                            ' In the seismic combinations a favourable weight of the third type is
                            ' dropped, while an unfavourable one keeps CSI2(t) for every type.
                            If t = 3 Then Fz = 0 Else Fz = CSI2(t)
                        End If
                    End If
                Next t
                Ms = Peso_mat(img) * fVp * Xg_mat(img) * Fz
                Tot_Ms = Tot_Ms + Ms
                Fav = "Fav "
            End If
            ' Horizontal inertia of the weight; zero in combinations 1 to 3.
            MI = Peso_mat(img) * kH * Yg_mat(img) * Fz
            Tot_Mr = Tot_Mr + MI
            Tot_V = Tot_V + Peso_mat(img) * fVp * Fz
            Tot_H = Tot_H + Peso_mat(img) * kH * Fz
            ' The row's overturning moment joins the weight's own moment and its inertia, as both
            ' went into Tot_Mr.
            s = s & Scrivi_Riga_Azione(Sezione, Semi_B, LSet("Muro: Mat. n." & Format(img, "00"), 27), Tipo_Mat(img), Fav, Peso_mat(img), Fz, Peso_mat(img) * fVp * Fz, Peso_mat(img) * kH * Fz, Xg_mat(img), Yg_mat(img), Mr + MI, Ms)
        Next img

        'Terreno sulla fondazione (primo tipo di azione)
        For img = 1 To Num_Aree_Terreno
            If NC < 4 Then Fz = fA(1) Else Fz = CSI2(1)
            Mr = 0 : Ms = 0
            ' Soil areas always count as the first action type. The static combinations use fA(1)
            ' or fA(2); the seismic combinations keep CSI2(1) on both sides.
            If Massa_Terreno(img) * Xg_massa_Terreno(img) < 0 Then
                If NC < 4 Then Fz = fA(2)
                M1 = Massa_Terreno(img) * fVp * Xg_massa_Terreno(img) * Fz
                Tot_Mr = Tot_Mr - M1
                Mr = -M1
                Fav = "Sfav"
            Else
                If NC < 4 Then Fz = fA(1)
                Ms = Massa_Terreno(img) * fVp * Xg_massa_Terreno(img) * Fz
                Tot_Ms = Tot_Ms + Ms
                Fav = "Fav "
            End If
            MI = Massa_Terreno(img) * kH * Yg_Massa_Terreno(img) * Fz
            Tot_Mr = Tot_Mr + MI
            Tot_V = Tot_V + Massa_Terreno(img) * fVp * Fz
            Tot_H = Tot_H + Massa_Terreno(img) * kH * Fz
            s = s & Scrivi_Riga_Azione(Sezione, Semi_B, LSet("Terreno monte: Area n." & Format(img, "00"), 27), Tipo_Forza(1), Fav, Massa_Terreno(img), Fz, Massa_Terreno(img) * fVp * Fz, Massa_Terreno(img) * kH * Fz, Xg_massa_Terreno(img), Yg_Massa_Terreno(img), Mr + MI, Ms)
        Next img

        'Terreno anteriore sulla fondazione
        If Numstrati_Ant > 0 Then
            ' Front-soil areas enter only with both flags set and at least one area, the same test
            ' the Janbu report uses for its load on the foundation.
            If (Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione) And Num_Aree_TerrenoA > 0 Then
                For img = 1 To Num_Aree_TerrenoA
                    If NC < 4 Then Fz = fA(1) Else Fz = CSI2(1)
                    Mr = 0 : Ms = 0
                    If Massa_TerrenoA(img) * Xg_massa_TerrenoA(img) < 0 Then
                        If NC < 4 Then Fz = fA(2)
                        M1 = Massa_TerrenoA(img) * fVp * Xg_massa_TerrenoA(img) * Fz
                        Tot_Mr = Tot_Mr - M1
                        Mr = -M1
                        Fav = "Sfav"
                    Else
                        If NC < 4 Then Fz = fA(1)
                        Ms = Massa_TerrenoA(img) * fVp * Xg_massa_TerrenoA(img) * Fz
                        Tot_Ms = Tot_Ms + Ms
                        Fav = "Fav "
                    End If
                    MI = Massa_TerrenoA(img) * kH * Yg_Massa_TerrenoA(img) * Fz
                    Tot_Mr = Tot_Mr + MI
                    Tot_V = Tot_V + Massa_TerrenoA(img) * fVp * Fz
                    Tot_H = Tot_H + Massa_TerrenoA(img) * kH * Fz
                    s = s & Scrivi_Riga_Azione(Sezione, Semi_B, LSet("Terreno valle: Area n." & Format(img, "00"), 27), Tipo_Forza(1), Fav, Massa_TerrenoA(img), Fz, Massa_TerrenoA(img) * fVp * Fz, Massa_TerrenoA(img) * kH * Fz, Xg_massa_TerrenoA(img), Yg_Massa_TerrenoA(img), Mr + MI, Ms)
                Next img
            End If
        End If

        'Sovraccarico a monte
        If Sovra <> 0 Then
            ' The strip is measured from the point where the top back layer meets the wall and is
            ' cut at the end of the last thrust segment. Example: Xt_tot = 3.0, x1 = 0, x2 = 5,
            ' end at 4.5 give a strip from 3.0 to 4.5, 1.5 wide, centred at 3.75. A strip starting
            ' past the end is left out.
            x_min_sovra = Xt_tot + x1_Sovra
            x_max_sovra = Xt_tot + x2_Sovra
            If x_min_sovra < x2_Segm(N_Segmenti) Then
                If x_max_sovra >= x2_Segm(N_Segmenti) Then x_max_sovra = x2_Segm(N_Segmenti)
                larg_Sovra = x_max_sovra - x_min_sovra
                x_baric_sovra = (x_max_sovra + x_min_sovra) / 2
                ' The strip centroid lies on the top layer line, which starts at height Ht_tot at
                ' Xt_tot and rises at Alpha_Strato(Numstrati).
                y_baric_sovra = Ht_tot + (x_baric_sovra - Xt_tot) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)
                Q_sovra = larg_Sovra * Sovra
                ' A downward (positive) load scales like the weights and an upward one the other
                ' way.
                If Q_sovra >= 0 Then fq = fVp Else fq = fVn
                If NC < 4 Then Fz = fA(5) Else Fz = CSI2(3)
                Mr = 0 : Ms = 0
                If Q_sovra * x_baric_sovra < 0 Then
                    For t = 1 To 4
                        If Tipo_Sovra = Tipo_Forza(t) Then
                            If NC < 4 Then Fz = fA(2 * t) Else Fz = Csi2_Sovra
                        End If
                    Next t
                    M1 = Q_sovra * fq * x_baric_sovra * Fz
                    Tot_Mr = Tot_Mr - M1
                    Mr = -M1
                    Fav = "Sfav"
                Else
                    For t = 1 To 4
                        If Tipo_Sovra = Tipo_Forza(t) Then
                            If NC < 4 Then
                                Fz = fA(2 * t - 1)
                            Else
                                If t = 3 Then Fz = 0 Else Fz = Csi2_Sovra
                            End If
                        End If
                    Next t
                    Ms = Q_sovra * fq * x_baric_sovra * Fz
                    Tot_Ms = Tot_Ms + Ms
                    Fav = "Fav "
                End If
                ' The magnitude is used, so the surcharge inertia adds to the horizontal and
                ' overturning sums whatever the sign of Sovra.
                MI = Math.Abs(Q_sovra) * kH * y_baric_sovra * Fz
                Tot_Mr = Tot_Mr + MI
                Tot_V = Tot_V + Q_sovra * fq * Fz
                Tot_H = Tot_H + Math.Abs(Q_sovra) * kH * Fz
                s = s & Scrivi_Riga_Azione(Sezione, Semi_B, LSet("Sovraccarico monte", 27), Tipo_Sovra, Fav, Q_sovra, Fz, Q_sovra * fq * Fz, Math.Abs(Q_sovra) * kH * Fz, x_baric_sovra, y_baric_sovra, Mr + MI, Ms)
            End If
        End If

        'Sovraccarico a valle
        If QValle <> 0 Then
            If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
                ' The downhill strip runs from XmaxPassiva to X_Intersect, on the front soil over
                ' the foundation.
                x_min_sovra = XmaxPassiva
                x_max_sovra = X_Intersect
                larg_Sovra = x_max_sovra - x_min_sovra
                ' A strip narrower than Tolleranza is left out, as in Calcola_Risultanti.
                If larg_Sovra >= Tolleranza Then
                    Q_sovra = larg_Sovra * QValle
                    x_baric_sovra = (x_max_sovra + x_min_sovra) / 2
                    ' The height is taken from the intersection point back along the slope of the
                    ' top front layer to the strip centroid.
                    y_baric_sovra = Y_Intersect + (X_Intersect - x_baric_sovra) * Math.Tan(Alpha_Strato_Ant(Numstrati_Ant) * Math.PI / 180)
                    If Q_sovra >= 0 Then fq = fVp Else fq = fVn
                    If NC < 4 Then Fz = fA(5) Else Fz = CSI2(3)
                    Mr = 0 : Ms = 0
                    If Q_sovra * x_baric_sovra < 0 Then
                        For t = 1 To 4
                            If Tipo_QValle = Tipo_Forza(t) Then
                                If NC < 4 Then Fz = fA(2 * t) Else Fz = Csi2_QValle
                            End If
                        Next t
                        M1 = Q_sovra * fq * x_baric_sovra * Fz
                        Tot_Mr = Tot_Mr - M1
                        Mr = -M1
                        Fav = "Sfav"
                    Else
                        For t = 1 To 4
                            If Tipo_QValle = Tipo_Forza(t) Then
                                If NC < 4 Then
                                    Fz = fA(2 * t - 1)
                                Else
                                    If t = 3 Then Fz = 0 Else Fz = Csi2_QValle
                                End If
                            End If
                        Next t
                        Ms = Q_sovra * fq * x_baric_sovra * Fz
                        Tot_Ms = Tot_Ms + Ms
                        Fav = "Fav "
                    End If
                    MI = Math.Abs(Q_sovra) * kH * y_baric_sovra * Fz
                    Tot_Mr = Tot_Mr + MI
                    Tot_V = Tot_V + Q_sovra * fq * Fz
                    Tot_H = Tot_H + Math.Abs(Q_sovra) * kH * Fz
                    s = s & Scrivi_Riga_Azione(Sezione, Semi_B, LSet("Sovraccarico valle", 27), Tipo_QValle, Fav, Q_sovra, Fz, Q_sovra * fq * Fz, Math.Abs(Q_sovra) * kH * Fz, x_baric_sovra, y_baric_sovra, Mr + MI, Ms)
                End If
            End If
        End If

        'Spinta delle terre (gia' di combinazione)
        For Indice_Segm = 1 To N_Segmenti
            ' The thrusts are stored already combined, so the row shows Coef 1. NC 1 to 3 read the
            ' static tables, 4 to 7 the seismic ones, and 8 and 9 the RIB tables.
            If NC < 4 Then
                Ft_s = S_Stat_FT(NC, Indice_Segm) : Fx_s = S_Stat_FX(NC, Indice_Segm) : Fy_s = S_Stat_FY(NC, Indice_Segm)
                Px_s = S_Stat_Px(NC, Indice_Segm) : Py_s = S_Stat_Py(NC, Indice_Segm)
            ElseIf NC < 8 Then
                Ft_s = S_Sism_FT(NC, Indice_Segm) : Fx_s = S_Sism_FX(NC, Indice_Segm) : Fy_s = S_Sism_FY(NC, Indice_Segm)
                Px_s = S_Sism_Px(NC, Indice_Segm) : Py_s = S_Sism_Py(NC, Indice_Segm)
            Else
                Ft_s = RIB_S_Sism_FT(NC, Indice_Segm) : Fx_s = RIB_S_Sism_FX(NC, Indice_Segm) : Fy_s = RIB_S_Sism_FY(NC, Indice_Segm)
                Px_s = RIB_S_Sism_Px(NC, Indice_Segm) : Py_s = RIB_S_Sism_Py(NC, Indice_Segm)
            End If
            Tot_H = Tot_H + Fx_s
            Tot_V = Tot_V + Fy_s
            ' The horizontal part overturns about the origin and the vertical part counteracts it.
            ' Example: Fx = 40 at y = 1.5 and Fy = 10 at x = 3 add 60 - 30 = 30.
            Tot_Mr = Tot_Mr + Fx_s * Py_s
            Tot_Mr = Tot_Mr - Fy_s * Px_s
            s = s & Scrivi_Riga_Azione(Sezione, Semi_B, LSet("Spinta terreno: Segm. n." & Format(Indice_Segm, "00"), 27), "", "    ", Ft_s, 1, Fy_s, Fx_s, Px_s, Py_s, Fx_s * Py_s - Fy_s * Px_s, 0)
        Next Indice_Segm

        'Resistenza passiva del terreno anteriore
        If Numstrati_Ant > 0 And Spinte_ko = 1 And Considera_Resistenza_Passiva = True And Considera_Terreno_Anteriore = True Then
            For Indice_Segm = 1 To Nro_SegmA
                ' When the front soil does not rest on the foundation, segments starting at or
                ' above YmaxPassiva are skipped.
                If Considera_Terreno_Su_Fondazione = False And y1_SegmA(Indice_Segm) >= YmaxPassiva - Tolleranza Then Continue For
                If NC < 4 Then
                    Ft_s = SV_Stat_FT(NC, Indice_Segm) : Fx_s = SV_Stat_FX(NC, Indice_Segm) : Fy_s = SV_Stat_FY(NC, Indice_Segm)
                    Px_s = SV_Stat_Px(NC, Indice_Segm) : Py_s = SV_Stat_Py(NC, Indice_Segm)
                ElseIf NC < 8 Then
                    Ft_s = SV_Sism_FT(NC, Indice_Segm) : Fx_s = SV_Sism_FX(NC, Indice_Segm) : Fy_s = SV_Sism_FY(NC, Indice_Segm)
                    Px_s = SV_Sism_Px(NC, Indice_Segm) : Py_s = SV_Sism_Py(NC, Indice_Segm)
                Else
                    Ft_s = RIB_SV_Sism_FT(NC, Indice_Segm) : Fx_s = RIB_SV_Sism_FX(NC, Indice_Segm) : Fy_s = RIB_SV_Sism_FY(NC, Indice_Segm)
                    Px_s = RIB_SV_Sism_Px(NC, Indice_Segm) : Py_s = RIB_SV_Sism_Py(NC, Indice_Segm)
                End If
                ' Passive resistance opposes the thrust: it is subtracted from H, and both of its
                ' moment parts are stabilising. The row therefore prints Fh as -Fx and puts the
                ' moment in Mstab.
                Tot_H = Tot_H - Fx_s
                Tot_V = Tot_V + Fy_s
                Tot_Ms = Tot_Ms + Fx_s * Py_s
                Tot_Ms = Tot_Ms + Fy_s * Px_s
                s = s & Scrivi_Riga_Azione(Sezione, Semi_B, LSet("Resist. passiva: Segm. n." & Format(Indice_Segm, "00"), 27), "", "    ", Ft_s, 1, Fy_s, -Fx_s, Px_s, Py_s, 0, Fx_s * Py_s + Fy_s * Px_s)
            Next Indice_Segm
        End If

        'Spinta idrostatica a monte (gia' di combinazione)
        If Hw > 0 Then
            ' The water tables have no static and seismic split; one table serves combinations 1
            ' to 7 and the RIB table serves 8 and 9.
            For Indice_Segm = 1 To Nro_Segmenti_SottoFalda
                If NC < 8 Then
                    Ft_s = SW_Tot(NC, Indice_Segm) : Fx_s = SW_FX(NC, Indice_Segm) : Fy_s = SW_FY(NC, Indice_Segm)
                    Px_s = SW_Px(NC, Indice_Segm) : Py_s = SW_Py(NC, Indice_Segm)
                Else
                    Ft_s = RIB_SW_Tot(NC, Indice_Segm) : Fx_s = RIB_SW_FX(NC, Indice_Segm) : Fy_s = RIB_SW_FY(NC, Indice_Segm)
                    Px_s = RIB_SW_Px(NC, Indice_Segm) : Py_s = RIB_SW_Py(NC, Indice_Segm)
                End If
                Tot_H = Tot_H + Fx_s
                Tot_V = Tot_V + Fy_s
                Tot_Mr = Tot_Mr + Fx_s * Py_s
                Tot_Mr = Tot_Mr - Fy_s * Px_s
                s = s & Scrivi_Riga_Azione(Sezione, Semi_B, LSet("Spinta acqua: Segm. n." & Format(Indice_Segm, "00"), 27), "", "    ", Ft_s, 1, Fy_s, Fx_s, Px_s, Py_s, Fx_s * Py_s - Fy_s * Px_s, 0)
            Next Indice_Segm
        End If

        'Spinta idrostatica a valle
        If HwA > 0 Then
            If NC < 8 Then
                Ft_s = SWV_Tot(NC) : Fx_s = SWV_FX(NC) : Px_s = SWV_Px(NC) : Py_s = SWV_Py(NC)
            Else
                Ft_s = RIB_SWV_Tot(NC) : Fx_s = RIB_SWV_FX(NC) : Px_s = RIB_SWV_Px(NC) : Py_s = RIB_SWV_Py(NC)
            End If
            ' Front water pushes back against the wall: it reduces H, adds only a stabilising
            ' moment and has no vertical part.
            Tot_H = Tot_H - Fx_s
            Tot_Ms = Tot_Ms + Fx_s * Py_s
            s = s & Scrivi_Riga_Azione(Sezione, Semi_B, LSet("Spinta acqua valle", 27), "", "    ", Ft_s, 1, 0, -Fx_s, Px_s, Py_s, 0, Fx_s * Py_s)
        End If

        'Sottospinta idrostatica sotto la fondazione
        If Considera_Sottospinta = 1 Then
            If Hw > 0 Or HwA > 0 Then
                Dim SigV_W1_2_valle, SigV_W1_2_monte As Single
                Dim x_valle, x_monte As Single
                Dim Sist_W1_2, y_Sist_W1_2, my_W1_2 As Single

                x_valle = X(1, 1)
                x_monte = X(1, 2)
                SigV_W1_2_valle = 0 : SigV_W1_2_monte = 0
                If NC < 8 Then
                    If HwA > 0 Then SigV_W1_2_valle = SigV_W1_Stat(NC)
                    If Hw > 0 Then SigV_W1_2_monte = Sig_W1_Stat(NC, 1)
                Else
                    If HwA > 0 Then SigV_W1_2_valle = RIB_SigV_W1_Stat(NC)
                    If Hw > 0 Then SigV_W1_2_monte = RIB_Sig_W1_Stat(NC, 1)
                End If
                ' Uplift is a trapezoid across the base. Example: 10 at the toe, 30 at the heel
                ' and width 4 give a resultant of 80. The moment about the toe is 80 + 106.67 =
                ' 186.67, an arm of 2.333 m measured from X(1,1).
                Sist_W1_2 = 0.5 * (SigV_W1_2_valle + SigV_W1_2_monte) * (x_monte - x_valle)
                my_W1_2 = 0.5 * SigV_W1_2_valle * (x_monte - x_valle) ^ 2
                my_W1_2 = my_W1_2 + 0.5 * (SigV_W1_2_monte - SigV_W1_2_valle) * (x_monte - x_valle) * 2 / 3 * (x_monte - x_valle)
                y_Sist_W1_2 = my_W1_2 / Sist_W1_2
                Tot_V = Tot_V - Sist_W1_2
                Tot_Mr = Tot_Mr + Sist_W1_2 * y_Sist_W1_2
                s = s & Scrivi_Riga_Azione(Sezione, Semi_B, LSet("Sottospinta fondazione", 27), "", "    ", Sist_W1_2, 1, -Sist_W1_2, 0, y_Sist_W1_2, 0, Sist_W1_2 * y_Sist_W1_2, 0)
            End If
        End If

        'Forze orizzontali esterne
        For img = 1 To Num_FX
            If NC < 4 Then Fz = fA(6) Else Fz = CSI2(3)
            Mr = 0 : Ms = 0 : Fav = "    "
            ' The force overturns when FX × y is negative, or, at zero arm, when FX is negative.
            ' Subtracting the negative product adds to Tot_Mr: FX = -5 at y = 2 with factor 1.5
            ' adds 15.
            If (FX(img) * y_FX(img) < 0) Or (FX(img) * y_FX(img) = 0 And FX(img) < 0) Then
                For t = 1 To 4
                    If Tipo_FX(img) = Tipo_Forza(t) Then
                        If NC < 4 Then Fz = fA(2 * t) Else Fz = Csi2_FX(img)
                    End If
                Next t
                Mr = -(FX(img) * y_FX(img) * Fz)
                Tot_Mr = Tot_Mr - FX(img) * y_FX(img) * Fz
                Fav = "Sfav"
            End If
            If (FX(img) * y_FX(img) > 0 Or FX(img) * y_FX(img) = 0 And FX(img) > 0) Then
                For t = 1 To 4
                    If Tipo_FX(img) = Tipo_Forza(t) Then
                        If NC < 4 Then
                            Fz = fA(2 * t - 1)
                        Else
                            If t = 3 Then Fz = 0 Else Fz = Csi2_FX(img)
                        End If
                    End If
                Next t
                Ms = FX(img) * y_FX(img) * Fz
                Tot_Ms = Tot_Ms + Ms
                Fav = "Fav "
            End If
            ' Positive FX is subtracted from H, which is the resisting direction in the Janbu
            ' report too.
            Tot_H = Tot_H - FX(img) * Fz
            s = s & Scrivi_Riga_Azione(Sezione, Semi_B, LSet("Forza Fx n." & Format(img, "00"), 27), Tipo_FX(img), Fav, FX(img), Fz, 0, -FX(img) * Fz, x_FX(img), y_FX(img), Mr, Ms)
        Next img

        'Forze verticali esterne
        For img = 1 To Num_FY
            If NC < 4 Then Fz = fA(6) Else Fz = CSI2(3)
            Mr = 0 : Ms = 0 : Fav = "    "
            ' Positive FY is subtracted from V, so FY × x > 0 lifts the side away from the origin
            ' and overturns.
            If (FY(img) * x_FY(img) > 0 Or FY(img) * x_FY(img) = 0 And FY(img) < 0) Then
                For t = 1 To 4
                    If Tipo_FY(img) = Tipo_Forza(t) Then
                        If NC < 4 Then Fz = fA(2 * t) Else Fz = Csi2_FY(img)
                    End If
                Next t
                Mr = FY(img) * x_FY(img) * Fz
                Tot_Mr = Tot_Mr + Mr
                Fav = "Sfav"
            End If
            If (FY(img) * x_FY(img) < 0 Or FY(img) * x_FY(img) = 0 And FY(img) > 0) Then
                For t = 1 To 4
                    If Tipo_FY(img) = Tipo_Forza(t) Then
                        If NC < 4 Then
                            Fz = fA(2 * t - 1)
                        Else
                            If t = 3 Then Fz = 0 Else Fz = Csi2_FY(img)
                        End If
                    End If
                Next t
                Ms = -(FY(img) * x_FY(img) * Fz)
                Tot_Ms = Tot_Ms - FY(img) * x_FY(img) * Fz
                Fav = "Fav "
            End If
            Tot_V = Tot_V - FY(img) * Fz
            s = s & Scrivi_Riga_Azione(Sezione, Semi_B, LSet("Forza Fy n." & Format(img, "00"), 27), Tipo_FY(img), Fav, FY(img), Fz, -FY(img) * Fz, 0, x_FY(img), y_FY(img), Mr, Ms)
        Next img

        'Coppie esterne
        For img = 1 To Num_Ce
            If NC < 4 Then Fz = fA(6) Else Fz = CSI2(3)
            Mr = 0 : Ms = 0
            ' A couple has no force part. A zero couple takes the unfavourable branch, with zero
            ' moment.
            If Ce(img) <= 0 Then
                For t = 1 To 4
                    If Tipo_Ce(img) = Tipo_Forza(t) Then
                        If NC < 4 Then Fz = fA(2 * t) Else Fz = Csi2_Ce(img)
                    End If
                Next t
                Mr = -(Ce(img) * Fz)
                Tot_Mr = Tot_Mr - Ce(img) * Fz
                Fav = "Sfav"
            Else
                For t = 1 To 4
                    If Tipo_Ce(img) = Tipo_Forza(t) Then
                        If NC < 4 Then
                            Fz = fA(2 * t - 1)
                        Else
                            If t = 3 Then Fz = 0 Else Fz = Csi2_Ce(img)
                        End If
                    End If
                Next t
                Ms = Ce(img) * Fz
                Tot_Ms = Tot_Ms + Ms
                Fav = "Fav "
            End If
            s = s & Scrivi_Riga_Azione(Sezione, Semi_B, LSet("Coppia Ce n." & Format(img, "00"), 27), Tipo_Ce(img), Fav, Ce(img), Fz, 0, 0, x_Ce(img), y_Ce(img), Mr, Ms)
        Next img

        ' The anchor pull is folded into the resultants by Calcola_Verifiche (on the cut stem model by
        ' Calcola_MNT_Elevazione_Singola_Sezione) after Calcola_Risultanti has moved any negative
        ' overturning moment, so its row comes last.
        Mr_Prima = Tot_Mr
        ' Example: Tot_Mr = -12.5 and Tot_Ms = 100 become 0 and 112.5. Mr_Prima keeps -12.5 for
        ' the note that Scrivi_calcolo_RISULTANTI prints.
        If Tot_Mr < 0 Then
            Tot_Ms = Tot_Ms - Tot_Mr
            Tot_Mr = 0
        End If
        If i_tiranti = 1 Then
            ' The anchor's horizontal pull reduces H and its vertical part adds to V. Both moments
            ' about its point xo_Tir, yo_Tir are stabilising, and they are added after the
            ' transfer above.
            Tot_H = Tot_H - TIRO_H(NC)
            Tot_V = Tot_V + TIRO_V(NC)
            Tot_Ms = Tot_Ms + TIRO_H(NC) * yo_Tir + TIRO_V(NC) * xo_Tir
            s = s & Scrivi_Riga_Azione(Sezione, Semi_B, LSet("Tirante di ancoraggio", 27), "", "    ", TIRO_Tirante(NC), 1, TIRO_V(NC), -TIRO_H(NC), xo_Tir, yo_Tir, 0, TIRO_H(NC) * yo_Tir + TIRO_V(NC) * xo_Tir)
        End If

        Scrivi_Righe_Azioni = s

    End Function

    ''' <summary>
    ''' One row of Scrivi_Righe_Azioni, given as Scrivi_Record takes it. With Sezione = 1 it is the
    ''' Scrivi_Record1 row of the stem section instead: x from the centre of the section of half
    ''' width Semi_B and the moment M = Fv*h/2 - (Mstab - Mrib) about that centre.
    ''' </summary>
    Private Function Scrivi_Riga_Azione(ByVal Sezione As Integer, ByVal Semi_B As Single, ByVal Decrizione As String, ByVal Tipo_Az As String, ByVal Fav As String, ByVal ForzaTot As Single, ByVal coeff As Single, ByVal ForzaV As Single, ByVal ForzaH As Single, ByVal x_coord As Single, ByVal y_coord As Single, ByVal M_rib As Single, ByVal M_stab As Single) As String

        If Sezione = 1 Then
            ' Example: Fv = 20, Semi_B = 0.25, Mstab = 4 and Mrib = 0 give M = 5 - 4 = 1. Summed
            ' over the rows, this gives N × h/2 - (Mstab - Mrib), the section M.
            Scrivi_Riga_Azione = Scrivi_Record1(Decrizione, Tipo_Az, Fav & " ", ForzaTot, coeff, ForzaV, ForzaH, x_coord - Semi_B, y_coord, ForzaV * Semi_B - (M_stab - M_rib))
        Else
            ' For the foundation block the two moments stay in separate columns, in the signs
            ' Scrivi_Righe_Azioni accumulated.
            Scrivi_Riga_Azione = Scrivi_Record(Decrizione, Tipo_Az, Fav, ForzaTot, coeff, ForzaV, ForzaH, x_coord, y_coord, M_rib, M_stab)
        End If

    End Function

End Module
