' Computes the internal bending moment, normal force and shear at one horizontal cut through the
' stem polygon (material 1), for every load combination. It finds where the cut meets the stem
' edges and keeps only the geometry, soil layers and applied loads above the cut. It shifts them
' so the left cut point becomes the origin and writes them back over the module-wide model arrays.
' It then re-runs the normal thrust and resultant pipeline on that reduced model and converts the
' resultants into M_Singola, N_Singola and T_Singola. After the call the shared arrays hold the
' truncated, translated model, not the original one.
Imports System.Math


Partial Module Module3

    ''' <summary>
    ''' Y_Sezione is the cut height in the original coordinates; x1_sezione and x2_sezione come back
    ''' as the abscissas where the cut meets the stem outline, and their difference is later used as
    ''' the section width.
    ''' </summary>
    Public Sub Calcola_MNT_Elevazione_Singola_Sezione(ByVal Y_Sezione As Single, _
                                                      ByRef x1_sezione As Single, _
                                                      ByRef x2_sezione As Single)

        'Procedura per il calcolo del momento massimo lungo l'elevazione nella sezione di area massima

        'dichiarazione delle variabili
        Dim i As Integer
        Dim k As Integer, ii_inizio_sezione As Integer
        Dim SommaH_Strati As Single, Quota_Max_Muro As Single
        Dim MOM_RIBALTANTE_Temp As Single, MOM_Stab_Temp As Single
        Dim M As Single
        Dim RISULTANTE_V_Temp As Single, RISULTANTE_H_Temp As Single
        Dim Braccio As Single
        Dim Nmat As Integer
        Dim Npuntiperlati() As Integer
        Dim wX(,) As Single, wY(,) As Single
        Dim Gamma_Mat_Passivo() As Single, Tipo_Mat_Passivo() As String
        Dim Num_Strati_Temp As Integer
        Dim H_Strato_Temp() As Single, Gamma_Strato_Temp() As Single, Coe_Strato_Temp() As Single, _
            Phi_Strato_Temp() As Single, Alpha_Strato_Temp() As Single
        Dim Num_Strati_Ant_PIU_Temp As Integer
        Dim H_Strato_Temp_Ant_PIU() As Single, Gamma_Strato_Temp_Ant_PIU() As Single, Coe_Strato_Temp_Ant_PIU() As Single, _
            Phi_Strato_Temp_Ant_PIU() As Single, Alpha_Strato_Temp_Ant_PIU() As Single
        Dim NumFX_Temp As Integer, NumFY_Temp As Integer, NumCe_Temp As Integer
        Dim x_FX_Temp() As Single, y_FX_Temp() As Single, FX_Temp() As Single, _
            Tipo_FX_Temp() As String, Csi2_FX_Temp() As Single
        Dim x_FY_Temp() As Single, y_FY_Temp() As Single, FY_Temp() As Single, _
            Tipo_FY_Temp() As String, Csi2_FY_Temp() As Single
        Dim x_Ce_Temp() As Single, y_Ce_Temp() As Single, Ce_Temp() As Single, _
            Tipo_Ce_Temp() As String, Csi2_Ce_Temp() As Single
        Dim sommaH As Single, sommaH_Ant As Single
        Dim Quota_Positiva As Boolean

        ' Walks the stem vertices in order to find the first edge that rises above the cut. A
        ' vertex lying on the cut gives x2 directly only if the next vertex leaves the cut level,
        ' so a horizontal run at the cut height is skipped. The scan continues until a vertex lies
        ' strictly above the cut.
        For k = 2 To Numnp(1)
            If Abs(Y(1, k) - Y_Sezione) <= Tolleranza Then
                If Abs(Y(1, k + 1) - Y_Sezione) <= Tolleranza Then
                Else
                    x2_sezione = X(1, k)
                    ii_inizio_sezione = k + 1
                End If
            End If
            If Y(1, k) > Y_Sezione + Tolleranza Then
                ' Linear interpolation on the rising edge, e.g. Y(k-1)=0, Y(k)=4, X(k-1)=1,
                ' X(k)=0.6 and Y_Sezione=1 give x2 = 1 + 1/4*(-0.4) = 0.9; ii_inizio_sezione
                ' remembers the first vertex above the cut.
                x2_sezione = X(1, k - 1) + (Y_Sezione - Y(1, k - 1)) / (Y(1, k) - Y(1, k - 1)) * (X(1, k) - X(1, k - 1))
                ii_inizio_sezione = k
                Exit For
            End If
        Next k

        ' Continues from the first vertex above the cut to the first vertex that returns to the
        ' cut level or drops below it; that descending crossing gives x1. If neither loop finds a
        ' crossing, the ByRef arguments keep the values passed in.
        For k = ii_inizio_sezione To Numnp(1)
            If Abs(Y(1, k) - Y_Sezione) <= Tolleranza Then
                x1_sezione = X(1, k)
                Exit For
            End If
            If Y(1, k) < Y_Sezione - Tolleranza Then
                ' Same interpolation on the descending edge, this time between vertex k below the
                ' cut and vertex k-1 above it.
                x1_sezione = X(1, k) + (Y_Sezione - Y(1, k)) / (Y(1, k - 1) - Y(1, k)) * (X(1, k - 1) - X(1, k))
                Exit For
            End If
        Next k

        ' Working copies are sized from the current global counts, so they can hold every original
        ' item even though only those above the cut are kept.
        ReDim Npuntiperlati(Nummat)
        ReDim wX(Nummat, NumnpMax)
        ReDim wY(Nummat, NumnpMax)
        ReDim Gamma_Mat_Passivo(Nummat)
        ReDim Tipo_Mat_Passivo(Nummat)
        ReDim H_Strato_Temp(Numstrati)
        ReDim Gamma_Strato_Temp(Numstrati)
        ReDim Coe_Strato_Temp(Numstrati)
        ReDim Phi_Strato_Temp(Numstrati)
        ReDim Alpha_Strato_Temp(Numstrati)

        ReDim H_Strato_Temp_Ant_PIU(Numstrati_Ant)
        ReDim Gamma_Strato_Temp_Ant_PIU(Numstrati_Ant)
        ReDim Coe_Strato_Temp_Ant_PIU(Numstrati_Ant)
        ReDim Phi_Strato_Temp_Ant_PIU(Numstrati_Ant)
        ReDim Alpha_Strato_Temp_Ant_PIU(Numstrati_Ant)

        ReDim x_FX_Temp(Num_FX)
        ReDim y_FX_Temp(Num_FX)
        ReDim FX_Temp(Num_FX)
        ReDim Tipo_FX_Temp(Num_FX)
        ReDim Csi2_FX_Temp(Num_FX)

        ReDim x_FY_Temp(Num_FY)
        ReDim y_FY_Temp(Num_FY)
        ReDim FY_Temp(Num_FY)
        ReDim Tipo_FY_Temp(Num_FY)
        ReDim Csi2_FY_Temp(Num_FY)

        ReDim x_Ce_Temp(Num_Ce)
        ReDim y_Ce_Temp(Num_Ce)
        ReDim Ce_Temp(Num_Ce)
        ReDim Tipo_Ce_Temp(Num_Ce)
        ReDim Csi2_Ce_Temp(Num_Ce)

        '*****************************************************************************************
        'Calcolo dei vertici dei contorni di estradosso delle sezioni e salvataggio in vettori temporanei
        Nmat = 1
        ' The reduced stem polygon starts with the two cut points, then collects the original
        ' vertices strictly above the cut. It stops at the first vertex on or below the cut, so
        ' only the part of the outline between the two crossings is kept.
        Npuntiperlati(1) = 2
        wX(1, 1) = x1_sezione
        wY(1, 1) = Y_Sezione
        wX(1, 2) = x2_sezione
        wY(1, 2) = Y_Sezione
        For k = ii_inizio_sezione To Numnp(1)
            If Y(1, k) > Y_Sezione + Tolleranza Then
                Npuntiperlati(1) = Npuntiperlati(1) + 1
                wX(1, Npuntiperlati(1)) = X(1, k)
                wY(1, Npuntiperlati(1)) = Y(1, k)
            End If
            If Abs(Y(1, k) - Y_Sezione) <= Tolleranza Then
                Exit For
            End If
            If Y(1, k) < Y_Sezione - Tolleranza Then
                Exit For
            End If
        Next k

        Gamma_Mat_Passivo(1) = Gamma_Mat(1)
        Tipo_Mat_Passivo(1) = Tipo_Mat(1)
        ' Other materials are not clipped: a polygon is kept whole only if none of its vertices
        ' lies more than Tolleranza below the cut, otherwise it is dropped entirely. Nmat counts
        ' the kept ones, and each kept one gets the next compacted index.
        If Nummat > 1 Then
            For i = 2 To Nummat
                Quota_Positiva = True
                For k = 1 To Numnp(i)
                    If Y(i, k) < Y_Sezione - Tolleranza Then
                        Quota_Positiva = False
                        Exit For
                    End If
                Next k
                If Quota_Positiva = True Then
                    'Aumento di uno il numero di materiali, sia reale che generato
                    Nmat = Nmat + 1
                    'Calcolo dei vertici dei contorni di estradosso delle sezioni e salvataggio in vettori temporanei
                    Npuntiperlati(Nmat) = Numnp(i)
                    For k = 1 To Numnp(i)
                        wX(Nmat, k) = X(i, k)
                        wY(Nmat, k) = Y(i, k)
                    Next k
                    Gamma_Mat_Passivo(Nmat) = Gamma_Mat(i)
                    Tipo_Mat_Passivo(Nmat) = Tipo_Mat(i)
                End If
            Next i
        End If
        '*****************************************************************************************

        '*****************************************************************************************
        'Calcolo della geometria terreno a monte
        Num_Strati_Temp = 0
        ' Layers are accumulated from index 1 upward, so sommaH is the top elevation of layer i.
        ' The first layer whose top exceeds the cut and every layer after it are kept. Example: H
        ' = 2, 3, 1 with Y_Sezione = 2.5 keeps layers 2 and 3.
        sommaH = 0
        For i = 1 To Numstrati
            sommaH = sommaH + H_Strato(i)
            If sommaH > Y_Sezione + Tolleranza Then
                Num_Strati_Temp = Numstrati - i + 1
                Exit For
            End If
        Next i

        '*****************************************************************************************
        'Calcolo dei vertici dell'aggere evitando di considerare gli strati con quota negativa
        For i = 1 To Num_Strati_Temp
            ' The kept layers are the last Num_Strati_Temp ones, re-indexed from 1. If no layer
            ' top rises above the cut, the count stays 0 and no layer is copied.
            H_Strato_Temp(i) = H_Strato(i + Numstrati - Num_Strati_Temp)
            Gamma_Strato_Temp(i) = Gamma_Strato(i + Numstrati - Num_Strati_Temp)
            Coe_Strato_Temp(i) = Coe_Strato(i + Numstrati - Num_Strati_Temp)
            Phi_Strato_Temp(i) = Phi_Strato(i + Numstrati - Num_Strati_Temp)
            Alpha_Strato_Temp(i) = Alpha_Strato(i + Numstrati - Num_Strati_Temp)
        Next i
        '*****************************************************************************************

        '*****************************************************************************************
        'Calcolo della geometria terreno lato valle
        If Considera_Terreno_Anteriore = True Then
            ' Same layer selection for the downstream soil, done only when downstream soil is
            ' considered; the counter stays 0 otherwise, which later disables the downstream copy.
            Num_Strati_Ant_PIU_Temp = 0
            sommaH_Ant = 0
            For i = 1 To Numstrati_Ant
                sommaH_Ant = sommaH_Ant + H_Strato_Ant(i)
                If sommaH_Ant > Y_Sezione + Tolleranza Then
                    Num_Strati_Ant_PIU_Temp = Numstrati_Ant - i + 1
                    Exit For
                End If
            Next i
            If Num_Strati_Ant_PIU_Temp <= 0 Then
                Num_Strati_Ant_PIU_Temp = 0
            Else
                For i = 1 To Num_Strati_Ant_PIU_Temp
                    H_Strato_Temp_Ant_PIU(i) = H_Strato_Ant(i + Numstrati_Ant - Num_Strati_Ant_PIU_Temp)
                    Gamma_Strato_Temp_Ant_PIU(i) = Gamma_Strato_Ant(i + Numstrati_Ant - Num_Strati_Ant_PIU_Temp)
                    Coe_Strato_Temp_Ant_PIU(i) = Coe_Strato_Ant(i + Numstrati_Ant - Num_Strati_Ant_PIU_Temp)
                    Phi_Strato_Temp_Ant_PIU(i) = Phi_Strato_Ant(i + Numstrati_Ant - Num_Strati_Ant_PIU_Temp)
                    Alpha_Strato_Temp_Ant_PIU(i) = Alpha_Strato_Ant(i + Numstrati_Ant - Num_Strati_Ant_PIU_Temp)
                Next i
            End If
        End If
        '*****************************************************************************************

        '*****************************************************************************************
        'Calcolo delle forze esterne
        'FORZE NORMALI
        If Num_FX > 0 Then
            ' Only loads applied at least Tolleranza above the cut act on the part above it; the
            ' kept loads are compacted to indices 1..NumFX_Temp, and the same rule is repeated for
            ' the other two load families.
            NumFX_Temp = 0
            For i = 1 To Num_FX
                If y_FX(i) >= Y_Sezione + Tolleranza Then
                    NumFX_Temp = NumFX_Temp + 1
                    x_FX_Temp(NumFX_Temp) = x_FX(i)
                    y_FX_Temp(NumFX_Temp) = y_FX(i)
                    FX_Temp(NumFX_Temp) = FX(i)
                    Tipo_FX_Temp(NumFX_Temp) = Tipo_FX(i)
                    Csi2_FX_Temp(NumFX_Temp) = Csi2_FX(i)
                End If
            Next i
        End If
        'FORZE TANGENZIALI
        If Num_FY > 0 Then
            NumFY_Temp = 0
            For i = 1 To Num_FY
                If y_FY(i) >= Y_Sezione + Tolleranza Then
                    NumFY_Temp = NumFY_Temp + 1
                    x_FY_Temp(NumFY_Temp) = x_FY(i)
                    y_FY_Temp(NumFY_Temp) = y_FY(i)
                    FY_Temp(NumFY_Temp) = FY(i)
                    Tipo_FY_Temp(NumFY_Temp) = Tipo_FY(i)
                    Csi2_FY_Temp(NumFY_Temp) = Csi2_FY(i)
                End If
            Next i
        End If
        'FORZE CONCENTRATE
        If Num_Ce > 0 Then
            NumCe_Temp = 0
            For i = 1 To Num_Ce
                If y_Ce(i) >= Y_Sezione + Tolleranza Then
                    NumCe_Temp = NumCe_Temp + 1
                    x_Ce_Temp(NumCe_Temp) = x_Ce(i)
                    y_Ce_Temp(NumCe_Temp) = y_Ce(i)
                    Ce_Temp(NumCe_Temp) = Ce(i)
                    Tipo_Ce_Temp(NumCe_Temp) = Tipo_Ce(i)
                    Csi2_Ce_Temp(NumCe_Temp) = Csi2_Ce(i)
                End If
            Next i
        End If

        '*****************************************************************************************
        'traslo il muro di abs(x_sezione) a sinistra lungo l'asse X e Y_Sezione lungo Y
        'cosi ragiono con momento solo positivo con segno positivo rivolto verso monte
        For i = 1 To Nmat
            ' Translating by (x1_sezione, Y_Sezione) puts the left cut point at the origin, so
            ' moments computed later are taken about that point.
            For k = 1 To Npuntiperlati(i)
                wX(i, k) = wX(i, k) - x1_sezione
                wY(i, k) = wY(i, k) - Y_Sezione
            Next k
        Next i
        ' The bottom kept layer is cut at the section: sommaH still holds its top elevation, so
        ' with the example above its thickness becomes 5 - 2.5 = 2.5.
        H_Strato_Temp(1) = sommaH - Y_Sezione
        If Num_Strati_Ant_PIU_Temp > 0 Then
            H_Strato_Temp_Ant_PIU(1) = sommaH_Ant - Y_Sezione
        End If
        Dim Hw_temp As Single, HwA_temp As Single
        ' Water levels are shifted by the same vertical offset as the geometry so they stay
        ' consistent with the translated model.
        Hw_temp = Hw - Y_Sezione
        HwA_temp = HwA - Y_Sezione
        'FORZE NORMALI
        If NumFX_Temp > 0 Then
            For i = 1 To NumFX_Temp
                x_FX_Temp(i) = x_FX_Temp(i) - x1_sezione
                y_FX_Temp(i) = y_FX_Temp(i) - Y_Sezione
            Next i
        End If
        'FORZE TANGENZIALI
        If NumFY_Temp > 0 Then
            For i = 1 To NumFY_Temp
                x_FY_Temp(i) = x_FY_Temp(i) - x1_sezione
                y_FY_Temp(i) = y_FY_Temp(i) - Y_Sezione
            Next i
        End If
        'FORZE CONCENTRATE
        If NumCe_Temp > 0 Then
            For i = 1 To NumCe_Temp
                x_Ce_Temp(i) = x_Ce_Temp(i) - x1_sezione
                y_Ce_Temp(i) = y_Ce_Temp(i) - Y_Sezione
            Next i
        End If

        '******************************************************************************************
        'con le strutture che contengono i dati geometrici della sezione scorciata ricalcolo la risultante

        'MATERIALE
        Nummat = Nmat
        ' From here the module-wide model is overwritten with the reduced, translated data. The
        ' calculation routines called below read only these shared arrays, which is why the copy
        ' must come before them.
        For i = 1 To Nmat
            Numnp(i) = Npuntiperlati(i)
            For k = 1 To Numnp(i)
                X(i, k) = wX(i, k)
                Y(i, k) = wY(i, k)
            Next k
            Gamma_Mat(i) = Gamma_Mat_Passivo(i)
            Tipo_Mat(i) = Tipo_Mat_Passivo(i)
        Next i

        'STRATI
        Numstrati = Num_Strati_Temp
        For i = 1 To Num_Strati_Temp
            H_Strato(i) = H_Strato_Temp(i)
            Gamma_Strato(i) = Gamma_Strato_Temp(i)
            Coe_Strato(i) = Coe_Strato_Temp(i)
            Phi_Strato(i) = Phi_Strato_Temp(i)
            Alpha_Strato(i) = Alpha_Strato_Temp(i)
        Next i

        ' Downstream layers are passed on only when downstream soil on the footing is enabled and
        ' at-rest thrust (Spinte_ko = 1) is selected; in every other case the reduced model has no
        ' downstream layers.
        Numstrati_Ant = 0
        If Considera_Terreno_Anteriore = True And Considera_Terreno_Su_Fondazione = True Then
            If Spinte_ko = 1 Then
                Numstrati_Ant = Num_Strati_Ant_PIU_Temp
                For i = 1 To Num_Strati_Ant_PIU_Temp
                    H_Strato_Ant(i) = H_Strato_Temp_Ant_PIU(i)
                    Gamma_Strato_Ant(i) = Gamma_Strato_Temp_Ant_PIU(i)
                    Coe_Strato_Ant(i) = Coe_Strato_Temp_Ant_PIU(i)
                    Phi_Strato_Ant(i) = Phi_Strato_Temp_Ant_PIU(i)
                    Alpha_Strato_Ant(i) = Alpha_Strato_Temp_Ant_PIU(i)
                Next i
            End If
        End If
        'MICROPALI e TIRANTI PASSIVI non li considero.....
        Hw = Hw_temp
        HwA = HwA_temp
        ' Uplift is switched off for the section check, and micropiles are dropped a few lines
        ' below.
        Considera_Sottospinta = 0
        ' The tie anchor point is shifted like the rest of the model; an anchor at or below the
        ' cut does not act on the part above it, so ties are disabled for this run.
        If i_tiranti = 1 Then
            xo_Tir = xo_Tir - x1_sezione
            yo_Tir = yo_Tir - Y_Sezione
            If yo_Tir <= 0 Then
                i_tiranti = 0
            End If
        End If
        i_micro = 0

        'FORZE NORMALI
        Num_FX = NumFX_Temp
        If Num_FX > 0 Then
            For i = 1 To NumFX_Temp
                x_FX(i) = x_FX_Temp(i)
                y_FX(i) = y_FX_Temp(i)
                FX(i) = FX_Temp(i)
                Tipo_FX(i) = Tipo_FX_Temp(i)
                Csi2_FX(i) = Csi2_FX_Temp(i)
            Next i
        End If
        'FORZE TANGENZIALI
        Num_FY = NumFY_Temp
        If Num_FY > 0 Then
            For i = 1 To NumFY_Temp
                x_FY(i) = x_FY_Temp(i)
                y_FY(i) = y_FY_Temp(i)
                FY(i) = FY_Temp(i)
                Tipo_FY(i) = Tipo_FY_Temp(i)
                Csi2_FY(i) = Csi2_FY_Temp(i)
            Next i
        End If
        'FORZE CONCENTRATE
        Num_Ce = NumCe_Temp
        If Num_Ce > 0 Then
            For i = 1 To NumCe_Temp
                x_Ce(i) = x_Ce_Temp(i)
                y_Ce(i) = y_Ce_Temp(i)
                Ce(i) = Ce_Temp(i)
                Tipo_Ce(i) = Tipo_Ce_Temp(i)
                Csi2_Ce(i) = Csi2_Ce_Temp(i)
            Next i
        End If

        '*************************************************************************
        'se la quota del terreno coincide con la sommita' del muro abbasso di poco l'ultimo strato
        SommaH_Strati = 0
        ' Compares the total soil height with the highest stem vertex; Quota_Max_Muro starts at 0,
        ' which is enough because after the shift every kept vertex lies at or above the cut.
        For i = 1 To Numstrati
            SommaH_Strati = SommaH_Strati + H_Strato(i)
        Next i
        Quota_Max_Muro = 0
        For i = 1 To Numnp(1)
            If Y(1, i) > Quota_Max_Muro Then
                Quota_Max_Muro = Y(1, i)
            End If
        Next i
        ' The top layer is lowered by Tolleranza/100, a hundredth of the matching tolerance, so
        ' the soil top no longer coincides with the wall top within tolerance.
        If Abs(SommaH_Strati - Quota_Max_Muro) <= Tolleranza Then
            H_Strato(Numstrati) = H_Strato(Numstrati) - Tolleranza / 100
        End If

        ' Areas, effective soil parameters and thrust profiles are rebuilt from the overwritten
        ' shared data, in the same order the full analysis uses, before any thrust is computed.
        Calcola_Aree_Materiali_Muro()
        Calcola_Aree_Terreno_su_Ciabatta()
        'le successive due non sembra servano a nulla
        Calcola_ParamGEO_di_Calcolo()
        Calcola_Profilo_di_Spinta_di_Calcolo()
        If Considera_Terreno_Anteriore = True Then
            Calcola_Profilo_di_Spinta_Passiva()
            If Considera_Terreno_Su_Fondazione = True Then
                Calcola_Aree_Terreno_su_Fondazione()
            End If
        End If
        ' Only method 1 produces resultants here. Case 0 uses active coefficients, with passive
        ' resistance downstream if requested. Case 1 uses at-rest coefficients on both sides.
        ' Hydrostatic terms and Calcola_Risultanti follow both cases.
        Select Case Metodo_Calcolo
            Case 1         'METODO CONGLOMERAZIONE: chiama le relative procedure
                Select Case Spinte_ko
                    Case 0
                        Calcola_Tensioni_VERTICALI()
                        Calcola_Coefficienti_Spinta_ka()
                        Calcola_Tensioni_Efficaci_ka()
                        Calcola_Spinte_ka()
                        Calcola_Spinte_ka_RIB()
                        If Considera_Terreno_Anteriore = True Then
                            Calcola_Tensioni_VERTICALI_VALLE()
                            If Considera_Resistenza_Passiva = True Then
                                Calcola_Coefficienti_Spinta_kp()
                                Calcola_Tensioni_Efficaci_kp()
                                Calcola_SpinteValle_kp()
                                Calcola_SpinteValle_kp_RIB()
                            End If
                        End If
                    Case 1
                        Calcola_Tensioni_VERTICALI()
                        If Considera_Terreno_Anteriore = True Then Calcola_Tensioni_VERTICALI_VALLE()
                        'Calcolo delle tensioni a riposo
                        Calcola_Coefficienti_Spinta_ko()
                        Calcola_Tensioni_Efficaci_ko()
                        Calcola_Spinte_ko()
                        If Considera_Terreno_Anteriore = True And Considera_Resistenza_Passiva = True Then Calcola_SpinteValle_ko()
                End Select
                Calcola_Spinte_Idrostatiche()
                Calcola_Spinte_Idrostatiche_RIB()
                Calcola_Spinte_Idrostatiche_VALLE()
                Calcola_Spinte_Idrostatiche_VALLE_RIB()
                Calcola_Risultanti()
                ' Tie forces are added per combination after the resultants are formed. The
                ' horizontal tie reduces the horizontal resultant, the vertical tie adds to the
                ' vertical one, and both add stabilising moment about the new origin through the
                ' shifted anchor coordinates.
                If i_tiranti = 1 Then
                    For i = 1 To N_Comb
                        RISULTANTE_H(i) = RISULTANTE_H(i) - TIRO_H(i)
                        RISULTANTE_V(i) = RISULTANTE_V(i) + TIRO_V(i)
                        MOM_STABILIZZANTE(i) = MOM_STABILIZZANTE(i) + TIRO_H(i) * yo_Tir + TIRO_V(i) * xo_Tir
                    Next i
                End If
            Case 2 'METODO DIFFERENZE: chiama le relative procedure

        End Select

        Dim Larghezza_Area_Attiva_Temp As Single
        Dim AREA_sicuro_Temp As Single
        Dim x_sezione_Temp As Single


        ' The section width is the distance between the two crossings; a zero width is replaced by
        ' Tolleranza so the half-width below is never exactly zero.
        Larghezza_Area_Attiva_Temp = x2_sezione - x1_sezione
        If Larghezza_Area_Attiva_Temp = 0 Then
            Larghezza_Area_Attiva_Temp = Tolleranza
        End If
        '*****************************************************************************

        For i = 1 To N_Comb
            'Momento ribaltante
            MOM_RIBALTANTE_Temp = MOM_RIBALTANTE(i)
            'Momento stabilizzante
            MOM_Stab_Temp = MOM_STABILIZZANTE(i)
            'Risultante verticale
            RISULTANTE_V_Temp = RISULTANTE_V(i)
            'Risultante orizzontale
            RISULTANTE_H_Temp = RISULTANTE_H(i)
            'Momento netto rispetto al bordo della sezione
            AREA_sicuro_Temp = MOM_Stab_Temp - MOM_RIBALTANTE_Temp
            ' The moment about the section centre follows from moments about the left edge. With V
            ' ≠ 0, x = net/V locates the resultant and M = V*(width/2 - x) = V*width/2 - net.
            ' Example: width 0.6, stabilising 30, overturning 12, V 50 give x = 0.36, Braccio =
            ' -0.06, M = -3. With V = 0 the same expression reduces to -net, which is what this
            ' branch assigns.
            If RISULTANTE_V_Temp = 0 Then
                M = -AREA_sicuro_Temp
                Braccio = 0
            Else
                'Individuo La distanza dalla sezione iniziale
                x_sezione_Temp = AREA_sicuro_Temp / RISULTANTE_V_Temp
                'Individuo l'eccentricita' rispetto al baricentro della sezione
                Braccio = Larghezza_Area_Attiva_Temp / 2 - x_sezione_Temp
                'Individuo il momento nella sezione
                M = RISULTANTE_V_Temp * Braccio
            End If
            ' Results are stored per combination index, so these arrays must already be sized for
            ' N_Comb entries; the normal force is the vertical resultant and the shear is the
            ' horizontal one.
            M_Singola(i) = M
            'Risultante Normale sulla sez
            N_Singola(i) = RISULTANTE_V_Temp
            'Taglio nella sezione
            T_Singola(i) = RISULTANTE_H_Temp
        Next i

    End Sub

End Module
