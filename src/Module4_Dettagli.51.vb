Partial Module Module4_Dettagli
    ''' <summary>
    ''' Builds the resisting-moment part of the Bishop report for the curve indexed (i, j) under
    ''' combination NC (1 to 7) and returns it as text. Besides the text, it overwrites the module
    ''' fields Rd_Taglio_Palo_Valle and Mstab_1 to Mstab_4. Every number is rendered with Format and
    ''' then has its decimal separator forced to "." by Mid$.
    ''' </summary>
    Function Scrivi_MSTAB_BISHOP(ByVal i As Integer, ByVal j As Integer, ByVal NC As Integer) As String

        ' Stringa accumulates the whole report by repeated concatenation, and Stringa1 holds one
        ' formatted field at a time. Each number is formatted into Stringa1, left-padded to its
        ' column width and given a "." separator, and only then appended to Stringa. Stringa1 also
        ' carries the Fs min text from the heading down to the legend line further on.
        Dim Stringa, Stringa1 As String

        'Scrittura dettagli Calcolo
        Dim KKv, KKh As Single
        ' ii is the loop index of every section in turn and j1 is the index of the inner loops, so
        ' no loop may be nested inside another that uses the same variable. Most working values
        ' are Single, so sums and products carry single-precision rounding into the printed
        ' figures.
        Dim ii, j1 As Integer
        ' Wi changes meaning as the function proceeds. It is first the running total of the
        ' printed load table, then one load term at a time while azio is rebuilt, then the
        ' vertical component of an external force or of the downstream strip. azio likewise holds
        ' the printed total first and is rebuilt from scratch before the slice table.
        Dim Wi, azio, Btot, DeltaX, DeltaY, Fah, Fh As Single
        Dim DX, DH, DL, AAlpha, PPhi, CCoe, Peso, QqW, Ns, Ui, Momp, M_alpha, QqValle As Single
        Dim NStr As Integer
        Dim Xm_temp, Vv As Single
        ' Somma_Mom is reused for two separate sums, the slice moments and the external moments,
        ' and Mom_Scivol and Mom_Esterne keep each result. All four parts are local Singles
        ' starting at zero, so a section that is skipped adds nothing to the total.
        Dim Somma_Mom, Mom_Scivol, Mom_Esterne, Mom_Pali, Mom_Tiranti, Mstab_Tot As Single
        Dim GammaR_TR, Rp_d As Single

        ' The seismic coefficients are copied into locals so they can be zeroed or negated for
        ' this combination without changing kV_GSTAB or kH_GSTAB. KKh is used only for the
        ' horizontal inertia of the downstream surcharge strip. Every other seismic effect goes
        ' through KKv.
        KKv = kV_GSTAB
        KKh = kH_GSTAB
        If NC < 4 Then
            KKv = 0
            KKh = 0
        End If
        ' NC 4 and 6 use -kv, so the vertical inertia lowers the weights. NC 5 and 7 use +kv.
        ' Example: 100 with kv 0.05 gives 95.00 for NC 4 and 105.00 for NC 5. NC 1 to 3 apply
        ' neither kv nor kh.
        If NC = 4 Or NC = 6 Then KKv = -KKv

        ' The string is built from empty on each call and begins with four blank lines before the
        ' heading, so the returned text never carries content over from an earlier call.
        Stringa = ""

        Stringa = Stringa & vbCrLf
        Stringa = Stringa & vbCrLf
        Stringa = Stringa & vbCrLf
        Stringa = Stringa & vbCrLf

        Stringa = Stringa & "CALCOLO MOMENTO RESISTENTE" & vbCrLf
        Stringa = Stringa & "=====================================================================" & vbCrLf & vbCrLf & vbCrLf
        Stringa = Stringa & "CARICO AGENTE SUI CONCI SOTTO FONDAZIONE MURO" & vbCrLf
        Stringa = Stringa & "----------------------------------------------------" & vbCrLf
        Stringa = Stringa & vbCrLf
        ' The header is laid out to the row widths used below: a 25-character label, a
        ' 10-character value, an 8-character kv field and a 10-character action. For example,
        ' "Muro:           Mat. n.01" is 25 characters, so the value column ends at character 35,
        ' under the last letter of "Valore". Any change to a label or a width must keep these
        ' sums.
        Stringa = Stringa & "Componente di carico         Valore   +- kv    Azione" & vbCrLf
        Stringa = Stringa & "-----------------------------------------------------" & vbCrLf

        ' Wi starts at zero and collects the Azione column of every row printed before the total,
        ' including the sign-adjusted point forces. The printed total therefore equals the sum of
        ' the printed rows, up to rounding.
        Wi = 0

        ' One row is printed per wall material, reading P_Muro for the current curve (i, j) and
        ' combination NC. With Nummat zero the loop does not run and no material rows appear.
        For ii = 1 To Nummat
            ' The label stays 25 characters while the index is below 100, because the "00" pattern
            ' gives 01 to 99. A three-digit index lengthens the label and pushes the rest of the
            ' row one column to the right.
            Stringa1 = "Muro:           Mat. n." & Format(ii, "00")
            Stringa = Stringa & Stringa1
            ' Values are left-padded to 10 characters so the column stays right-aligned. A result
            ' longer than 10 characters, such as a large negative number, is not cut, and it
            ' shifts the rest of that row.
            Stringa1 = Format(P_Muro(i, j, ii, NC), "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            ' The pattern has no grouping and always two decimals, so the separator is always the
            ' third character from the end. Mid$ swaps it for "." whatever the culture's separator
            ' is. Example: 12.5 under a comma culture becomes "     12,50", and position 8 becomes
            ' ".". A pattern with another number of decimals needs a different offset.
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1

            ' The kv text is set once from KKv and then overwritten according to NC. For NC below
            ' 4 the output is 0.0000. For NC 4 and 6, KKv is already negative, so kv 0.05 prints
            ' -0.0500, padded to " -0.0500". For an NC outside 1 to 7 none of the overrides
            ' applies, and this first Format stands.
            Stringa1 = Format(KKv, "##0.0000")
            If NC < 4 Then Stringa1 = Format(0, "##0.0000")
            If NC = 4 Or NC = 6 Then Stringa1 = Format(KKv, "##0.0000")
            ' In this pattern "+" is a literal, so the coefficient is printed with a leading plus.
            ' Its distance from the end is unchanged, so Len-4 still finds the separator.
            If NC = 5 Or NC = 7 Then Stringa1 = Format(KKv, "#+0.0000")
            If Len(Stringa1) < 8 Then Stringa1 = StrDup(8 - Len(Stringa1), " ") & Stringa1
            ' The kv pattern has four decimals, so the separator sits at Len-4. Example: "
            ' 0,0500" has it at position 4.
            Mid$(Stringa1, Len(Stringa1) - 4, 1) = "."
            Stringa = Stringa & Stringa1

            ' The action column is the value scaled by (1 + KKv). With KKv zero it repeats the
            ' value column, and with KKv -0.05 it shows 95 percent of it.
            Stringa1 = Format(P_Muro(i, j, ii, NC) * (1 + KKv), "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa = Stringa & vbCrLf
            ' Wi accumulates the printed "Azione" column, so the total below matches the rows. KKv
            ' is zero for NC below 4, so static combinations add the bare values.
            Wi = Wi + P_Muro(i, j, ii, NC) * (1 + KKv)
        Next ii


        ' Soil areas on the wall use Massa_Terreno, which is indexed only by area, so the same
        ' values appear for every curve and combination. Only the kv scaling varies with NC. The
        ' row layout and the kv handling repeat those of the material rows.
        For ii = 1 To Num_Aree_Terreno
            Stringa1 = "Terr. su muro:  Area n." & Format(ii, "00")
            Stringa = Stringa & Stringa1
            Stringa1 = Format(Massa_Terreno(ii), "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1

            Stringa1 = Format(KKv, "##0.0000")
            If NC < 4 Then Stringa1 = Format(0, "##0.0000")
            If NC = 4 Or NC = 6 Then Stringa1 = Format(KKv, "##0.0000")
            If NC = 5 Or NC = 7 Then Stringa1 = Format(KKv, "#+0.0000")
            If Len(Stringa1) < 8 Then Stringa1 = StrDup(8 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 4, 1) = "."
            Stringa = Stringa & Stringa1

            Stringa1 = Format(Massa_Terreno(ii) * (1 + KKv), "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa = Stringa & vbCrLf
            Wi = Wi + Massa_Terreno(ii) * (1 + KKv)
        Next ii

        ' Front soil areas are listed only when both flags are set. Their labels continue the
        ' numbering of the other areas, so with three soil areas the first front area is printed
        ' as Area n.04.
        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
            For ii = 1 To Num_Aree_TerrenoA
                Stringa1 = "Terr. su muro:  Area n." & Format(ii + Num_Aree_Terreno, "00")
                Stringa = Stringa & Stringa1
                Stringa1 = Format(Massa_TerrenoA(ii), "######0.00")
                If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                Stringa = Stringa & Stringa1

                Stringa1 = Format(KKv, "##0.0000")
                If NC < 4 Then Stringa1 = Format(0, "##0.0000")
                If NC = 4 Or NC = 6 Then Stringa1 = Format(KKv, "##0.0000")
                If NC = 5 Or NC = 7 Then Stringa1 = Format(KKv, "#+0.0000")
                If Len(Stringa1) < 8 Then Stringa1 = StrDup(8 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 4, 1) = "."
                Stringa = Stringa & Stringa1

                Stringa1 = Format(Massa_TerrenoA(ii) * (1 + KKv), "######0.00")
                If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                Stringa = Stringa & Stringa1
                Stringa = Stringa & vbCrLf
                Wi = Wi + Massa_TerrenoA(ii) * (1 + KKv)
            Next ii
        End If

        ' With no surcharge the rows are skipped, but the point forces that follow are still
        ' listed.
        If Sovra = 0 Then GoTo sovraccarico

        ' Xm_temp is the X of the left end of the last stratum and Vv is the x2 of the last ground
        ' segment. Both are compared with the curve centre X_Centro(i, j) to decide whether one
        ' surcharge row or two are printed.
        Xm_temp = Estremo_SX_Strato(Numstrati).X
        Vv = x2_Segm(N_Segmenti)
        ' No surcharge row is printed when the left end of the last stratum coincides with the end
        ' of the last segment within Tolleranza.
        If Math.Abs(Xm_temp - Vv) <= Tolleranza Then GoTo sovraccarico
        ' This test and the test before the SX/DX rows are exact complements, so exactly one of
        ' the two blocks runs. This block prints a single Q1_Muro row when the last stratum starts
        ' at or right of the centre, or when the last segment ends at or left of it, both within
        ' Tolleranza.
        If Xm_temp >= X_Centro(i, j) - Tolleranza Or Vv <= X_Centro(i, j) + Tolleranza Then

            'ufd no strati al muro di monte --> muro inclinato --> sovraccarico solo all'estremo
            Stringa1 = "Sovracc. su muro:        "
            Stringa = Stringa & Stringa1

            Stringa1 = Format(Q1_Muro(i, j, NC), "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1

            Stringa1 = Format(KKv, "##0.0000")
            If NC < 4 Then Stringa1 = Format(0, "##0.0000")
            If NC = 4 Or NC = 6 Then Stringa1 = Format(KKv, "##0.0000")
            If NC = 5 Or NC = 7 Then Stringa1 = Format(KKv, "#+0.0000")
            If Len(Stringa1) < 8 Then Stringa1 = StrDup(8 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 4, 1) = "."
            Stringa = Stringa & Stringa1

            Stringa1 = Format(Q1_Muro(i, j, NC) * (1 + KKv), "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa = Stringa & vbCrLf
            Wi = Wi + Q1_Muro(i, j, NC) * (1 + KKv)
        End If
        ' Here both ends lie strictly on opposite sides of the centre, beyond Tolleranza. The
        ' surcharge is then listed as two rows, Q1_Muro on the left and Q2_Muro on the right, and
        ' both are added to Wi. Example: with the centre at 4, Tolleranza 0.01, Xm_temp 2 and Vv 6
        ' this branch runs. With Vv 4.005 the single row is printed instead.
        If Xm_temp < X_Centro(i, j) - Tolleranza And Vv > X_Centro(i, j) + Tolleranza Then
            Stringa1 = "Sovracc. su muro (SX):   "
            Stringa = Stringa & Stringa1
            Stringa1 = Format(Q1_Muro(i, j, NC), "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1

            Stringa1 = Format(KKv, "##0.0000")
            If NC < 4 Then Stringa1 = Format(0, "##0.0000")
            If NC = 4 Or NC = 6 Then Stringa1 = Format(KKv, "##0.0000")
            If NC = 5 Or NC = 7 Then Stringa1 = Format(KKv, "#+0.0000")
            If Len(Stringa1) < 8 Then Stringa1 = StrDup(8 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 4, 1) = "."
            Stringa = Stringa & Stringa1

            Stringa1 = Format(Q1_Muro(i, j, NC) * (1 + KKv), "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa = Stringa & vbCrLf
            Wi = Wi + Q1_Muro(i, j, NC) * (1 + KKv)

            Stringa1 = "Sovracc. su muro (DX):   "
            Stringa = Stringa & Stringa1
            Stringa1 = Format(Q2_Muro(i, j, NC), "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1

            Stringa1 = Format(KKv, "##0.0000")
            If NC < 4 Then Stringa1 = Format(0, "##0.0000")
            If NC = 4 Or NC = 6 Then Stringa1 = Format(KKv, "##0.0000")
            If NC = 5 Or NC = 7 Then Stringa1 = Format(KKv, "#+0.0000")
            If Len(Stringa1) < 8 Then Stringa1 = StrDup(8 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 4, 1) = "."
            Stringa = Stringa & Stringa1

            Stringa1 = Format(Q2_Muro(i, j, NC) * (1 + KKv), "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1
            Stringa = Stringa & vbCrLf
            Wi = Wi + Q2_Muro(i, j, NC) * (1 + KKv)
        End If
' Control reaches this label after the surcharge rows, or directly from either of the two jumps
' above when there is no surcharge row to print.
sovraccarico:
        ' Each vertical point force on the wall gets one row. Fah is the partial factor picked for
        ' this force and combination, either from the A1_*, A2_* and EQU_* values or from Csi2_FY.
        If Num_FY > 0 Then
            For ii = 1 To Num_FY

                DeltaX = x_FY(ii) - X_Centro(i, j)
                ' When FY*DeltaX is zero or positive, the odd-numbered partial factors (_1, _3,
                ' _5, _7) are used. When it is negative, the even-numbered ones are used. A type
                ' matching none of Tipo_Forza(1..4) falls back to _5 or _6. These selection blocks
                ' are repeated below and in the external-forces section, and all copies must
                ' change together.
                If FY(ii) * DeltaX >= 0 Then
                    ' Within a combination the default is assigned first, and then each matching
                    ' type overwrites it in order. If two Tipo_Forza entries were equal, the later
                    ' one would win. The assignment for Tipo_Forza(3) repeats the default.
                    If NC = 1 Then
                        Fah = A1_5
                        If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = A1_1
                        If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = A1_3
                        If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = A1_5
                        If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = A1_7
                    End If
                    If NC = 2 Then
                        Fah = A2_5
                        If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = A2_1
                        If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = A2_3
                        If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = A2_5
                        If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = A2_7
                    End If
                    If NC = 3 Then
                        Fah = EQU_5
                        If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = EQU_1
                        If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = EQU_3
                        If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = EQU_5
                        If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = EQU_7
                    End If
                    ' In seismic combinations each force carries its own Csi2_FY. In this branch a
                    ' type-3 force gets a factor of zero, while in the negative branch below it
                    ' keeps Csi2_FY.
                    If NC > 3 Then
                        Fah = Csi2_FY(ii)
                        If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = 0
                    End If
                End If
                ' A negative FY*DeltaX selects the even-numbered factors. For any finite product
                ' exactly one of the two blocks runs.
                If FY(ii) * DeltaX < 0 Then
                    If NC = 1 Then
                        Fah = A1_6
                        If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = A1_2
                        If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = A1_4
                        If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = A1_6
                        If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = A1_8
                    End If
                    If NC = 2 Then
                        Fah = A2_6
                        If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = A2_2
                        If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = A2_4
                        If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = A2_6
                        If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = A2_8
                    End If
                    If NC = 3 Then
                        Fah = EQU_6
                        If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = EQU_2
                        If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = EQU_4
                        If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = EQU_6
                        If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = EQU_8
                    End If
                    If NC > 3 Then Fah = Csi2_FY(ii)
                End If

                Stringa1 = "Forze Fy su muro: Fy n." & Format(ii, "00")
                Stringa = Stringa & Stringa1

                ' The printed value is -FY*Fah, the same sign used when it is added to Wi.
                ' Example: FY -15 with Fah 1.3 prints 19.50 in both the value and Azione columns.
                ' No kv applies to point forces, so the kv field holds the fixed placeholder "
                ' -  ", which is 8 characters like the kv values.
                Stringa1 = Format(-FY(ii) * Fah, "######0.00")
                If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                Stringa = Stringa & Stringa1

                Stringa = Stringa & "     -  "
                Stringa1 = Format(-FY(ii) * Fah, "######0.00")
                If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                Stringa = Stringa & Stringa1
                Stringa = Stringa & vbCrLf

                ' The foundation load is decreased by FY*Fah, so a negative FY (printed as
                ' -FY*Fah) adds to it.
                Wi = Wi - FY(ii) * Fah
            Next ii
        End If

        Stringa = Stringa & "-----------------------------------------------------" & vbCrLf
        ' azio takes the running total for the printed line. It is overwritten before the slice
        ' table, so this value serves only the total and distributed-load lines that follow.
        azio = Wi
        Stringa = Stringa & "Azione totale:                             "
        Stringa1 = Format(azio, "######0.00")
        If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        ' The unit suffix depends on Units: 1 gives t, 2 gives kg and 3 gives kN. Any other value
        ' leaves the number with no unit.
        If Units = 3 Then Stringa1 = Stringa1 & " kN"
        If Units = 2 Then Stringa1 = Stringa1 & " kg"
        If Units = 1 Then Stringa1 = Stringa1 & " t"
        Stringa = Stringa & Stringa1 & vbCrLf

        ' The foundation width is taken from the first row of X, from its column 1 to its column
        ' 2.
        Btot = X(1, 2) - X(1, 1)
        Stringa = Stringa & "Larghezza Fondazione:                      "
        Stringa1 = Format(Btot, "######0.00")
        If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        Stringa = Stringa & Stringa1 & " m" & vbCrLf

        ' Without piles the distributed load is the total action divided by the foundation width.
        ' Example: 300 over 3 m prints 100.00.
        If i_micro = 0 Then
            Stringa = Stringa & "Carico distribuito:                        "
            Stringa1 = Format(azio / Btot, "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            If Units = 3 Then Stringa1 = Stringa1 & " kN/m2"
            If Units = 2 Then Stringa1 = Stringa1 & " kg/m2"
            If Units = 1 Then Stringa1 = Stringa1 & " t/m2"
            Stringa = Stringa & Stringa1 & vbCrLf
        End If


        ' With piles the table above still lists every component, but the distributed-load line
        ' prints zero with a note. An i_micro other than 0 or 1 prints neither line.
        If i_micro = 1 Then
            ' With piles the foundation load is reported as zero because it is transferred to the
            ' piles.
            azio = 0
            Stringa = Stringa & "Carico distribuito:                        "
            Stringa1 = Format(0, "######0.00")
            If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            If Units = 3 Then Stringa1 = Stringa1 & " kN/m2"
            If Units = 2 Then Stringa1 = Stringa1 & " kg/m2"
            If Units = 1 Then Stringa1 = Stringa1 & " t/m2"
            Stringa1 = Stringa1 & " (**) Trasferito ai pali di fondazione"
            Stringa = Stringa & Stringa1 & vbCrLf
        End If
        Stringa = Stringa & vbCrLf

        Stringa = Stringa & vbCrLf
        Stringa = Stringa & "RESISTENZE PER ATTRITO E COESIONE LUNGO LA SUPERFICIE DI SCIVOLAMENTO" & vbCrLf
        Stringa = Stringa & "---------------------------------------------------------------------" & vbCrLf

        'Dettaglio risultati di calcolo relativi a Fs min!
        Stringa = Stringa & "(N.B. Dettaglio risultati di calcolo relativi a Fs min ="
        ' Stringa1 is reused unchanged in the legend line "Fs ... (Fs min =", so it must not be
        ' reassigned between here and there. In the DEMO version both places show dashes.
        Stringa1 = Format(FsMin_Bishop(NC), "##0.000")
        ' The Fs text is padded to 7 characters, and with three decimals its separator is at
        ' Len-3. Example: 1.234 under a comma culture gives "  1,234", whose fourth character
        ' becomes ".".
        If Len(Stringa1) < 7 Then Stringa1 = StrDup(7 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 3, 1) = "."
        ' The DEMO placeholder is also 7 characters, so the heading keeps its width.
        If Versione_DEMO = 1 Then Stringa1 = "    -  "
        Stringa = Stringa & Stringa1 & ")" & vbCrLf & vbCrLf
        Stringa = Stringa & "Legenda:" & vbCrLf
        Stringa = Stringa & " R     = Raggio curva circolare di scivolamento" & vbCrLf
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
        ' The printed formulas describe the computation done for each slice below: first M_alpha,
        ' then N, then Mstab.
        Stringa = Stringa & "                            tan(Phi) * tg(Alpha)  " & vbCrLf
        Stringa = Stringa & " M_alpha = cos(alpha)*(1 + ----------------------)" & vbCrLf
        Stringa = Stringa & "                                   Fs             " & vbCrLf & vbCrLf
        Stringa = Stringa & "                     DL * sin(Alpha)                                     " & vbCrLf
        Stringa = Stringa & " N = [ (W + Q)  -   ---------------- * ( coe - u * tan(Phi) ) ] / M_alpha" & vbCrLf
        Stringa = Stringa & "                            Fs                                           " & vbCrLf & vbCrLf

        Stringa = Stringa & " Mstab = Momento (Resistenza) Stabilizzante rispetto al centro della curva" & vbCrLf & vbCrLf
        Stringa = Stringa & " M_Stab = [(N - u*DL)*tan(Phi) + Coe*DL ] * R" & vbCrLf & vbCrLf & vbCrLf

        ' Each data row is a 4-character slice number followed by ten 9-character fields, in the
        ' order of this header. The unit row chosen by Units keeps the same layout. With Units
        ' outside 1 to 3, no unit row is printed.
        Stringa = Stringa & "Concio    Dx       DL     Alpha      Phi     Coe        W        Q        N        U     Mstab" & vbCrLf
        If Units = 1 Then Stringa = Stringa & "  n.      [m]      [m]      [°]      [°]   [t/m2]     [ t]     [ t]     [ t]     [ t]    [ tm]" & vbCrLf
        If Units = 2 Then Stringa = Stringa & "  n.      [m]      [m]      [°]      [°]  [kg/m2]     [kg]     [kg]     [kg]     [kg]    [kgm]" & vbCrLf
        If Units = 3 Then Stringa = Stringa & "  n.      [m]      [m]      [°]      [°]  [kN/m2]     [kN]     [kN]     [kN]     [kN]    [kNm]" & vbCrLf
        Stringa = Stringa & "----------------------------------------------------------------------------------------------" & vbCrLf

        'Carico distribuito sulla fondazione
        Btot = X(1, 2) - X(1, 1)
        azio = 0
        ' With piles the jump skips every term of the rebuild, including the point forces.
        If i_micro = 1 Then GoTo Fine_Carichi
        For j1 = 1 To Nummat
            Wi = P_Muro(i, j, j1, NC)
            ' The guard NC > 3 gives the same result as always applying (1 + KKv), since KKv is
            ' zero for NC below 4. Materials, soil areas and the surcharge all follow this
            ' pattern.
            If NC > 3 Then Wi = Wi * (1 + KKv)
            azio = azio + Wi
        Next j1
        For j1 = 1 To Num_Aree_Terreno
            ' Exactly one of the two assignments runs for any NC, since NC < 4 and NC > 3 together
            ' cover every integer.
            If NC < 4 Then Wi = Massa_Terreno(j1)
            If NC > 3 Then Wi = Massa_Terreno(j1) * (1 + KKv)
            azio = azio + Wi
        Next j1
        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
            For j1 = 1 To Num_Aree_TerrenoA
                If NC < 4 Then Wi = Massa_TerrenoA(j1)
                If NC > 3 Then Wi = Massa_TerrenoA(j1) * (1 + KKv)
                azio = azio + Wi
            Next j1
        End If
        ' When Sovra is nonzero, both Q1_Muro and Q2_Muro are added here, each scaled by (1 + KKv)
        ' in seismic combinations.
        If Sovra <> 0 Then
            Wi = Q1_Muro(i, j, NC)
            If NC > 3 Then Wi = Wi * (1 + KKv)
            azio = azio + Wi

            Wi = Q2_Muro(i, j, NC)
            If NC > 3 Then Wi = Wi * (1 + KKv)
            azio = azio + Wi
        End If

        ' Uses the same factor selection as the printed table. FY*Fah is subtracted, so a negative
        ' FY increases the load.
        If Num_FY > 0 Then
            For ii = 1 To Num_FY
                DeltaX = x_FY(ii) - X_Centro(i, j)
                If FY(ii) * DeltaX >= 0 Then
                    If NC = 1 Then
                        Fah = A1_5
                        If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = A1_1
                        If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = A1_3
                        If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = A1_5
                        If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = A1_7
                    End If
                    If NC = 2 Then
                        Fah = A2_5
                        If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = A2_1
                        If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = A2_3
                        If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = A2_5
                        If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = A2_7
                    End If
                    If NC = 3 Then
                        Fah = EQU_5
                        If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = EQU_1
                        If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = EQU_3
                        If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = EQU_5
                        If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = EQU_7
                    End If
                    If NC > 3 Then
                        Fah = Csi2_FY(ii)
                        If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = 0
                    End If
                End If
                If FY(ii) * DeltaX < 0 Then
                    If NC = 1 Then
                        Fah = A1_6
                        If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = A1_2
                        If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = A1_4
                        If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = A1_6
                        If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = A1_8
                    End If
                    If NC = 2 Then
                        Fah = A2_6
                        If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = A2_2
                        If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = A2_4
                        If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = A2_6
                        If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = A2_8
                    End If
                    If NC = 3 Then
                        Fah = EQU_6
                        If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = EQU_2
                        If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = EQU_4
                        If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = EQU_6
                        If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = EQU_8
                    End If
                    If NC > 3 Then Fah = Csi2_FY(ii)
                End If
                ' Wi here is FY*Fah, and it is subtracted from azio. Example: FY -10 with Fah 1.5
                ' adds 15 to the foundation load.
                Wi = FY(ii) * Fah
                azio = azio - Wi
            Next ii
        End If
' Control reaches this label directly from the pile test, with azio still zero.
Fine_Carichi:

        'Resistenze lungo i conci
        Somma_Mom = 0
        Mstab_Tot = 0
        ' NCONCI(i, j) gives the number of slices of this curve. With zero slices the table is
        ' empty and the slice sum is zero.
        For ii = 1 To NCONCI(i, j)
            ' Slice boundaries are indexed from 0, so XCONCI and Y1CONCI need entry 0. Example: DX
            ' 1.0 and DH -0.5 give Alpha = -26.57° and DL = 1.118 m. A DX of zero makes DH/DX
            ' infinite, Alpha ±90° and DL unbounded.
            DX = XCONCI(i, j, ii) - XCONCI(i, j, ii - 1)
            DH = Y1CONCI(i, j, ii) - Y1CONCI(i, j, ii - 1)
            AAlpha = CSng(Math.Atan(DH / DX))
            DL = CSng(DX / Math.Cos(AAlpha))
            ' A stratum number of zero or less means the base soil. Its parameters come from
            ' Phi_Base and Coe_Base divided here by the partial factors. Strata take the D1 or D2
            ' tables as stored.
            NStr = N_Strato_Tratto(i, j, ii, 1)
            ' In VB "And" binds tighter than "Or", so this reads NC=1 Or (NC=3 And NTC18) Or NC=4
            ' Or NC=5. Under NTC08, NC=3 therefore takes the D2 parameters. Adding parentheses
            ' would change which parameter set NC 3 uses.
            If NC = 1 Or NC = 3 And Normativa = "NTC18" Or NC = 4 Or NC = 5 Then
                If NStr > 0 Then
                    PPhi = Phi_Strato_D1(NStr)
                    CCoe = Coe_Strato_D1(NStr)
                Else
                    ' The partial factor reduces tan(Phi), not Phi. Example: Phi 30° with M1_1 =
                    ' 1.25 gives atan(0.5774/1.25) = 24.79°.
                    PPhi = CSng(Math.Atan(Math.Tan(Phi_Base * Math.PI / 180) / M1_1) * (180 / Math.PI))
                    ' Cohesion is divided directly by the partial factor. Example: Coe_Base 20
                    ' with M1_2 1.25 gives 16.
                    CCoe = Coe_Base / M1_2
                End If
            Else
                If NStr > 0 Then
                    PPhi = Phi_Strato_D2(NStr)
                    CCoe = Coe_Strato_D2(NStr)
                Else
                    PPhi = CSng(Math.Atan(Math.Tan(Phi_Base * Math.PI / 180) / M2_1) * (180 / Math.PI))
                    ' This applies the same reduction with the second set of factors, M2_1 on
                    ' tan(Phi) and M2_2 on the cohesion.
                    CCoe = Coe_Base / M2_2
                End If
            End If
            ' M_alpha is built in three steps: tan(Phi)*tan(Alpha) here, then 1 plus that product
            ' over the trial factor, then multiplied by cos(Alpha). A negative Alpha makes the
            ' product negative, so M_alpha comes out smaller than cos(Alpha).
            M_alpha = CSng(Math.Tan(PPhi * Math.PI / 180) * Math.Tan(AAlpha))
            ' Uses the trial factor Fs_tmp_Bishop, while the header and the final line print
            ' FsMin_Bishop. Example: Phi 30°, Alpha 20°, Fs 1.5 gives (1 +
            ' 0.5774*0.3640/1.5)*0.9397 = 1.071.
            M_alpha = 1 + M_alpha / Fs_tmp_Bishop(i, j, NC)
            M_alpha = CSng(M_alpha * Math.Cos(AAlpha))

            Peso = 0
            ' The slice weight is the sum of its stored parts.
            For j1 = 1 To Ntratti_Concio(i, j, ii)
                Peso = Peso + Peso_Tratto(i, j, ii, j1)
            Next j1
            ' In seismic combinations the slice weight and the pore pressure are both scaled by
            ' (1+KKv).
            If NC > 3 Then Peso = Peso * (1 + KKv)
            ' Uc supplies the value for each slice of this curve. Ui is used both in N and in
            ' Mstab, so the kv scaling that follows reaches both.
            Ui = Uc(i, j, ii)
            If NC > 3 Then Ui = Ui * (1 + KKv)

            ' QqW is reset for every slice, so a load given to one slice never carries over to the
            ' next. A slice that meets none of the three conditions below gets Q = 0.
            QqW = 0
            If Sovra <> 0 Then
                ' The surcharge applies only to slices whose left edge is at or beyond the end of
                ' the last ground segment.
                If XCONCI(i, j, ii - 1) >= x2_Segm(N_Segmenti) - Tolleranza Then
                    Wi = Q_Conci(i, j, ii, NC)
                    If NC > 3 Then Wi = Wi * (1 + KKv)
                    QqW = Wi
                End If
            End If
            ' Slices lying wholly within the foundation [X(1,1), X(1,2)] take their share of the
            ' foundation load, azio/Btot*DX, and this replaces any surcharge set above. Example:
            ' azio 300, Btot 3 m, DX 0.5 m gives Q = 50. With piles azio is 0 here, so these
            ' slices carry no foundation load. A Btot of zero makes the Single division Infinity
            ' or NaN rather than an error.
            If XCONCI(i, j, ii - 1) >= X(1, 1) - Tolleranza And XCONCI(i, j, ii) <= X(1, 2) + Tolleranza Then QqW = azio / Btot * DX
            ' This runs after the foundation share, so it overrides it. Slices whose right edge is
            ' at or left of X(1,1) take Q_Conci as stored, without the (1+KKv) factor applied in
            ' the Sovra branch.
            If QValle <> 0 Then
                If XCONCI(i, j, ii) <= X(1, 1) + Tolleranza Then
                    Wi = Q_Conci(i, j, ii, NC)
                    QqW = Wi
                End If
            End If

            ' The pattern " 000" prints a leading space and three digits, so slice 7 appears as "
            ' 007" and each row starts with a 4-character field.
            Stringa1 = Format(ii, " 000")
            Stringa = Stringa & Stringa1

            ' DX and DL are in metres. Every field of the row uses the 9-character pattern with
            ' the separator at Len-2.
            Stringa1 = Format(DX, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1

            Stringa1 = Format(DL, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1

            ' Alpha is held in radians and converted to degrees only for printing. PPhi is already
            ' in degrees.
            Stringa1 = Format(AAlpha * 180 / Math.PI, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1

            Stringa1 = Format(PPhi, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1

            Stringa1 = Format(CCoe, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1

            Stringa1 = Format(Peso, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1

            Stringa1 = Format(QqW, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1

            Ns = Peso + QqW
            ' DX*tan(Alpha) equals the DL*sin(Alpha) of the printed formula, since DL =
            ' DX/cos(Alpha). Ui is a pressure here, because the U column prints Ui*DL.
            Ns = CSng(Ns - DX * Math.Tan(AAlpha) / Fs_tmp_Bishop(i, j, NC) * (CCoe - Ui * Math.Tan(PPhi * Math.PI / 180)))
            ' Worked values: W+Q 100, DX 1, Alpha 20°, Fs 1.5, Coe 10, Ui 5, Phi 30°. The
            ' correction is 1*0.3640/1.5*(10 - 5*0.5774) = 1.73, which leaves 98.27. Dividing by
            ' M_alpha 1.071 gives N = 91.73. A zero M_alpha would make N infinite.
            Ns = Ns / M_alpha
            Stringa1 = Format(Ns, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1

            ' With the same values the U column shows 5*1.0642 = 5.32.
            Stringa1 = Format(Ui * DL, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa = Stringa & Stringa1

            ' Mstab = [(N - u*DL)*tan(Phi) + c*DL]*R. In the DEMO version the value is masked but
            ' still summed.
            Momp = CSng(((Ns - Ui * DL) * Math.Tan(PPhi * Math.PI / 180) + CCoe * DL) * R_Centro(i, j))
            ' Continuing the example with R_Centro 10: ((91.73 - 5.32)*0.5774 + 10*1.0642)*10
            ' gives about 605.3.
            Stringa1 = Format(Momp, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            If Versione_DEMO = 1 Then Stringa1 = "      -  "
            Stringa = Stringa & Stringa1
            Stringa = Stringa & vbCrLf
            ' Momp is added with its sign, so a slice whose N falls below u*DL can lower the sum.
            Somma_Mom = Somma_Mom + Momp
        Next ii

        Stringa = Stringa & "----------------------------------------------------------------------------------------------" & vbCrLf
        ' The SOMMA label is padded so that the sum falls under the Mstab column, the last
        ' 9-character field of the slice rows.
        Stringa = Stringa & "SOMMA:                                                                               "
        Stringa1 = Format(Somma_Mom, "#####0.00")
        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        If Versione_DEMO = 1 Then Stringa1 = "      -  "
        Stringa = Stringa & Stringa1
        Stringa = Stringa & vbCrLf
        ' Somma_Mom is reset and reused for the external forces, so the slice total must be saved
        ' before that.
        Mom_Scivol = Somma_Mom

        'Forze e coppie esterne
        If Not (Num_FX = 0 And Num_FY = 0 And Num_Ce = 0 And QValle = 0) Then
            Stringa = Stringa & vbCrLf
            Stringa = Stringa & vbCrLf
            Stringa = Stringa & "FORZE e COPPIE ESTERNE" & vbCrLf
            Stringa = Stringa & "------------------------------------------------------------------" & vbCrLf
            Stringa = Stringa & "Legenda:" & vbCrLf
            Stringa = Stringa & " Fx    = Forza orizzontale" & vbCrLf
            Stringa = Stringa & " Fy    = Forza verticale" & vbCrLf
            Stringa = Stringa & " Ce    = Coppia" & vbCrLf
            Stringa = Stringa & " F     = Valore dell'azione" & vbCrLf
            Stringa = Stringa & " Fv    = Componente verticale" & vbCrLf
            Stringa = Stringa & " Fh    = Componente orizzontale" & vbCrLf
            Stringa = Stringa & " dx    = distanza orizz.  di Fv dal centro curva" & vbCrLf
            Stringa = Stringa & " dy    = distanza vertic. di Fh dal centro curva" & vbCrLf
            Stringa = Stringa & " Mstab  = Momento (Resistenza) Stabilizzante rispetto al centro della curva" & vbCrLf
            Stringa = Stringa & " Mstab  = Fv*dx + Fh*dy +Ce" & vbCrLf
            Stringa = Stringa & vbCrLf
            ' Each row is a label plus the F value, 20 characters together, followed by five
            ' 9-character fields: Fv, dx, Fh, dy and Mstab. A sliding action prints dashes in
            ' those five fields instead.
            Stringa = Stringa & "                  F       Fv       dx       Fh       dy     Mstab " & vbCrLf
            If Units = 1 Then Stringa = Stringa & "Componente       [t]      [t]      [m]      [t]      [m]     [tm] " & vbCrLf
            If Units = 2 Then Stringa = Stringa & "Componente      [kg]     [kg]      [m]     [kg]      [m]    [kgm] " & vbCrLf
            If Units = 3 Then Stringa = Stringa & "Componente      [kN]     [kN]      [m]     [kN]      [m]    [kNm] " & vbCrLf
            Stringa = Stringa & "------------------------------------------------------------------" & vbCrLf
            Somma_Mom = 0
            ' Every row that adds to Somma_Mom assigns Momp first, so this reset has no effect on
            ' the sum.
            Momp = 0

            If Num_FX > 0 Then
                For ii = 1 To Num_FX
                    ' DeltaY is measured from the point of application up to the centre, so it is
                    ' positive when the force acts below the centre. DeltaX is positive when the
                    ' force lies to the right of the centre.
                    DeltaY = Y_Centro(i, j) - y_FX(ii)
                    DeltaX = x_FX(ii) - X_Centro(i, j)
                    ' A force whose moment about the centre has the sliding sign is only listed
                    ' and adds nothing. Otherwise it is factored and contributes |FX*DeltaY|*Fah.
                    ' In seismic combinations type 3 gets a factor of zero.
                    If FX(ii) * DeltaY < 0 Then
                        Stringa1 = "Fx n. " & Format(ii, "00")
                        Stringa = Stringa & Stringa1
                        Stringa1 = Format(FX(ii), "########0.00")
                        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1
                        ' A sliding horizontal force prints its raw FX, with no partial factor,
                        ' and adds nothing to Somma_Mom.
                        Stringa = Stringa & "     ----     ----     ----     ----     ---- (Azione Scivolante)" & vbCrLf
                    Else
                        If NC = 1 Then
                            Fah = A1_5
                            If Tipo_FX(ii) = Tipo_Forza(1) Then Fah = A1_1
                            If Tipo_FX(ii) = Tipo_Forza(2) Then Fah = A1_3
                            If Tipo_FX(ii) = Tipo_Forza(3) Then Fah = A1_5
                            If Tipo_FX(ii) = Tipo_Forza(4) Then Fah = A1_7
                        End If
                        If NC = 2 Then
                            Fah = A2_5
                            If Tipo_FX(ii) = Tipo_Forza(1) Then Fah = A2_1
                            If Tipo_FX(ii) = Tipo_Forza(2) Then Fah = A2_3
                            If Tipo_FX(ii) = Tipo_Forza(3) Then Fah = A2_5
                            If Tipo_FX(ii) = Tipo_Forza(4) Then Fah = A2_7
                        End If
                        If NC = 3 Then
                            Fah = EQU_5
                            If Tipo_FX(ii) = Tipo_Forza(1) Then Fah = EQU_1
                            If Tipo_FX(ii) = Tipo_Forza(2) Then Fah = EQU_3
                            If Tipo_FX(ii) = Tipo_Forza(3) Then Fah = EQU_5
                            If Tipo_FX(ii) = Tipo_Forza(4) Then Fah = EQU_7
                        End If
                        If NC > 3 Then
                            Fah = Csi2_FX(ii)
                            If Tipo_FX(ii) = Tipo_Forza(3) Then Fah = 0
                        End If
                        Stringa1 = "Fx n. " & Format(ii, "00")
                        Stringa = Stringa & Stringa1
                        ' For a horizontal force, F and Fh both show FX*Fah and Fv is printed as
                        ' zero. The dx column still shows DeltaX, although it does not enter the
                        ' moment.
                        Stringa1 = Format(FX(ii) * Fah, "########0.00")
                        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        Wi = 0
                        Stringa1 = Format(Wi, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        Stringa1 = Format(DeltaX, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        Fh = FX(ii) * Fah
                        Stringa1 = Format(Fh, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        Stringa1 = Format(DeltaY, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        ' Example: FX 10, DeltaY 4 and Fah 1.3 give |40|*1.3 = 52.00. Because of
                        ' the absolute value the contribution is never negative while Fah is
                        ' positive.
                        Momp = Math.Abs(FX(ii) * DeltaY) * Fah
                        Stringa1 = Format(Momp, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        If Versione_DEMO = 1 Then Stringa1 = "      -  "
                        Stringa = Stringa & Stringa1
                        Stringa = Stringa & vbCrLf
                        Somma_Mom = Somma_Mom + Momp
                    End If
                Next ii
            End If

            If Num_FY > 0 Then
                For ii = 1 To Num_FY
                    ' The same arms are measured for vertical forces. Only DeltaX enters the
                    ' moment, and DeltaY is printed for reference.
                    DeltaX = x_FY(ii) - X_Centro(i, j)
                    DeltaY = Y_Centro(i, j) - y_FY(ii)
                    ' Here a negative FY*DeltaX is taken as sliding. This is the same sign test
                    ' that picked the even factors for the foundation load.
                    If FY(ii) * DeltaX < 0 Then
                        Stringa1 = "Fy n. " & Format(ii, "00")
                        Stringa = Stringa & Stringa1
                        Stringa1 = Format(FY(ii), "########0.00")
                        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1
                        Stringa = Stringa & "     ----     ----     ----     ----     ---- (Azione Scivolante)" & vbCrLf
                    Else
                        If NC = 1 Then
                            Fah = A1_5
                            If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = A1_1
                            If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = A1_3
                            If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = A1_5
                            If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = A1_7
                        End If
                        If NC = 2 Then
                            Fah = A2_5
                            If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = A2_1
                            If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = A2_3
                            If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = A2_5
                            If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = A2_7
                        End If
                        If NC = 3 Then
                            Fah = EQU_5
                            If Tipo_FY(ii) = Tipo_Forza(1) Then Fah = EQU_1
                            If Tipo_FY(ii) = Tipo_Forza(2) Then Fah = EQU_3
                            If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = EQU_5
                            If Tipo_FY(ii) = Tipo_Forza(4) Then Fah = EQU_7
                        End If
                        If NC > 3 Then
                            Fah = Csi2_FY(ii)
                            If Tipo_FY(ii) = Tipo_Forza(3) Then Fah = 0
                        End If
                        Stringa1 = "Fy n. " & Format(ii, "00")
                        Stringa = Stringa & Stringa1
                        Stringa1 = Format(FY(ii) * Fah, "########0.00")
                        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        ' For a vertical force, F and Fv both show FY*Fah and Fh is zero. Example:
                        ' FY -20 at DeltaX -3 passes the test (the product is 60) and, with Fah 1,
                        ' adds |60|*1 = 60.00.
                        Wi = FY(ii) * Fah
                        Stringa1 = Format(Wi, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        Stringa1 = Format(DeltaX, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        Fh = 0
                        Stringa1 = Format(Fh, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        Stringa1 = Format(DeltaY, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        Momp = Math.Abs(FY(ii) * DeltaX) * Fah
                        Stringa1 = Format(Momp, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        If Versione_DEMO = 1 Then Stringa1 = "      -  "
                        Stringa = Stringa & Stringa1
                        Stringa = Stringa & vbCrLf
                        Somma_Mom = Somma_Mom + Momp
                    End If
                Next ii
            End If

            If Num_Ce > 0 Then
                For ii = 1 To Num_Ce
                    ' For couples the arms are only printed. The moment is the couple itself times
                    ' its factor.
                    DeltaX = x_Ce(ii) - X_Centro(i, j)
                    DeltaY = Y_Centro(i, j) - y_Ce(ii)
                    ' A positive couple is treated as sliding. A zero or negative couple
                    ' contributes |Ce|*Fah.
                    If Ce(ii) > 0 Then
                        Stringa1 = "Ce n. " & Format(ii, "00")
                        Stringa = Stringa & Stringa1
                        Stringa1 = Format(Ce(ii), "########0.00")
                        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1
                        Stringa = Stringa & "     ----     ----     ----     ----     ---- (Azione Scivolante)" & vbCrLf
                    Else
                        If NC = 1 Then
                            Fah = A1_5
                            If Tipo_Ce(ii) = Tipo_Forza(1) Then Fah = A1_1
                            If Tipo_Ce(ii) = Tipo_Forza(2) Then Fah = A1_3
                            If Tipo_Ce(ii) = Tipo_Forza(3) Then Fah = A1_5
                            If Tipo_Ce(ii) = Tipo_Forza(4) Then Fah = A1_7
                        End If
                        If NC = 2 Then
                            Fah = A2_5
                            If Tipo_Ce(ii) = Tipo_Forza(1) Then Fah = A2_1
                            If Tipo_Ce(ii) = Tipo_Forza(2) Then Fah = A2_3
                            If Tipo_Ce(ii) = Tipo_Forza(3) Then Fah = A2_5
                            If Tipo_Ce(ii) = Tipo_Forza(4) Then Fah = A2_7
                        End If
                        If NC = 3 Then
                            Fah = EQU_5
                            If Tipo_Ce(ii) = Tipo_Forza(1) Then Fah = EQU_1
                            If Tipo_Ce(ii) = Tipo_Forza(2) Then Fah = EQU_3
                            If Tipo_Ce(ii) = Tipo_Forza(3) Then Fah = EQU_5
                            If Tipo_Ce(ii) = Tipo_Forza(4) Then Fah = EQU_7
                        End If
                        If NC > 3 Then
                            Fah = Csi2_Ce(ii)
                            If Tipo_Ce(ii) = Tipo_Forza(3) Then Fah = 0
                        End If
                        Stringa1 = "Ce n. " & Format(ii, "00")
                        Stringa = Stringa & Stringa1
                        Stringa1 = Format(Ce(ii) * Fah, "########0.00")
                        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        Wi = 0
                        Stringa1 = Format(Wi, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        Stringa1 = Format(DeltaX, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        Fh = 0
                        Stringa1 = Format(Fh, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        Stringa1 = Format(DeltaY, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        Stringa = Stringa & Stringa1

                        ' Example: Ce -25 with Fah 1.2 adds |-25|*1.2 = 30.00. The F column prints
                        ' -30.00 because it keeps the sign of Ce.
                        Momp = Math.Abs(Ce(ii)) * Fah
                        Stringa1 = Format(Momp, "#####0.00")
                        If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                        If Versione_DEMO = 1 Then Stringa1 = "      -  "
                        Stringa = Stringa & Stringa1
                        Stringa = Stringa & vbCrLf
                        Somma_Mom = Somma_Mom + Momp
                    End If
                Next ii
            End If

            If QValle <> 0 Then
                ' The strip runs from XA_Centro to x = 0. When XA_Centro is not left of 0 beyond
                ' Tolleranza, the strip is empty and only the sum line is printed.
                If XA_Centro(i, j) >= 0.0 - Tolleranza Then GoTo Fine_QValle
                ' The downstream strip takes even-numbered factors when negative and odd-numbered
                ' ones when positive, the same pairing as the point forces. A type matching none
                ' of Tipo_Forza(1..4) keeps the default A1_5, A2_5 or EQU_5 whatever its sign.
                If NC = 1 Then
                    Fah = A1_5
                    If QValle < 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Fah = A1_2
                        If Tipo_QValle = Tipo_Forza(2) Then Fah = A1_4
                        If Tipo_QValle = Tipo_Forza(3) Then Fah = A1_6
                        If Tipo_QValle = Tipo_Forza(4) Then Fah = A1_8
                    End If
                    If QValle > 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Fah = A1_1
                        If Tipo_QValle = Tipo_Forza(2) Then Fah = A1_3
                        If Tipo_QValle = Tipo_Forza(3) Then Fah = A1_5
                        If Tipo_QValle = Tipo_Forza(4) Then Fah = A1_7
                    End If
                End If
                If NC = 2 Then
                    Fah = A2_5
                    If QValle < 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Fah = A2_2
                        If Tipo_QValle = Tipo_Forza(2) Then Fah = A2_4
                        If Tipo_QValle = Tipo_Forza(3) Then Fah = A2_6
                        If Tipo_QValle = Tipo_Forza(4) Then Fah = A2_8
                    End If
                    If QValle > 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Fah = A2_1
                        If Tipo_QValle = Tipo_Forza(2) Then Fah = A2_3
                        If Tipo_QValle = Tipo_Forza(3) Then Fah = A2_5
                        If Tipo_QValle = Tipo_Forza(4) Then Fah = A2_7
                    End If
                End If
                If NC = 3 Then
                    Fah = EQU_5
                    If QValle < 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Fah = EQU_2
                        If Tipo_QValle = Tipo_Forza(2) Then Fah = EQU_4
                        If Tipo_QValle = Tipo_Forza(3) Then Fah = EQU_6
                        If Tipo_QValle = Tipo_Forza(4) Then Fah = EQU_8
                    End If
                    If QValle > 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Fah = EQU_1
                        If Tipo_QValle = Tipo_Forza(2) Then Fah = EQU_3
                        If Tipo_QValle = Tipo_Forza(3) Then Fah = EQU_5
                        If Tipo_QValle = Tipo_Forza(4) Then Fah = EQU_7
                    End If
                End If
                ' For seismic combinations the default is CSI2(3). Every listed type is then
                ' overridden by Csi2_QValle, except that a positive surcharge of type 3 gets zero.
                If NC > 3 Then
                    Fah = CSI2(3)
                    If QValle < 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Fah = Csi2_QValle
                        If Tipo_QValle = Tipo_Forza(2) Then Fah = Csi2_QValle
                        If Tipo_QValle = Tipo_Forza(3) Then Fah = Csi2_QValle
                        If Tipo_QValle = Tipo_Forza(4) Then Fah = Csi2_QValle
                    End If
                    If QValle > 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Fah = Csi2_QValle
                        If Tipo_QValle = Tipo_Forza(2) Then Fah = Csi2_QValle
                        If Tipo_QValle = Tipo_Forza(3) Then Fah = 0
                        If Tipo_QValle = Tipo_Forza(4) Then Fah = Csi2_QValle
                    End If
                End If

                QqValle = QValle
                ' Positive surcharges are scaled by (1+KKv) and negative ones by (1-KKv). For NC
                ' below 4 both leave the value unchanged because KKv is zero.
                If QValle > 0 Then QqValle = QqValle * (1 + KKv)
                If QValle < 0 Then QqValle = QqValle * (1 - KKv)
                ' DX is the strip width from XA_Centro to x = 0. The jump above only lets through
                ' an XA_Centro below -Tolleranza, so this equals -XA_Centro. For example,
                ' XA_Centro -2 gives 2 m.
                DX = CSng(Math.Abs(0.0 - XA_Centro(i, j)))

                ' The F column shows the surcharge without the kv scaling. The Fv column below
                ' includes it.
                Wi = QValle * Fah * DX
                ' "Sovr.Valle" is 10 characters and the F value is padded to 10, which matches the
                ' 20-character start of the force rows.
                Stringa1 = "Sovr.Valle"
                Stringa = Stringa & Stringa1
                Stringa1 = Format(Wi, "######0.00")
                If Len(Stringa1) < 10 Then Stringa1 = StrDup(10 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                Stringa = Stringa & Stringa1

                Wi = QqValle * Fah * DX
                Stringa1 = Format(Wi, "#####0.00")
                If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                Stringa = Stringa & Stringa1

                ' The arm used is X_Centro + DX/2. Example: X_Centro 1 m and a strip 2 m wide give
                ' dx = 2 m. With QValle 10, Fah 1 and KKv 0, Fv*dx = 20*2 = 40.
                DeltaX = X_Centro(i, j) + DX / 2
                Stringa1 = Format(DeltaX, "#####0.00")
                If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                Stringa = Stringa & Stringa1

                ' Fh starts at zero, so static combinations print 0.00 in the Fh column and
                ' subtract nothing.
                Fh = 0
                ' In seismic combinations the horizontal inertia of the strip, |Q*Fah*DX*kh|, acts
                ' at arm Y_Centro and is subtracted from the moment.
                If NC > 3 Then Fh = Math.Abs(QValle * Fah * DX * KKh)
                Stringa1 = Format(-Fh, "#####0.00")
                If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                Stringa = Stringa & Stringa1

                ' The horizontal arm is Y_Centro itself, which takes the strip's inertia as acting
                ' at y = 0.
                DeltaY = Y_Centro(i, j)
                Stringa1 = Format(DeltaY, "#####0.00")
                If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                Stringa = Stringa & Stringa1

                ' Wi here is the scaled Fv from the column before, so the moment uses the
                ' kv-scaled load while Fh uses the unscaled QValle. Example for NC 5 with QValle
                ' 10, Fah 1, DX 2, kv 0.05, kh 0.1, X_Centro 1 and Y_Centro 5: Fv is 21, dx 2 and
                ' Fh 2, giving 21*2 - 2*5 = 32.
                Momp = Wi * DeltaX - Fh * DeltaY
                Stringa1 = Format(Momp, "#####0.00")
                If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                If Versione_DEMO = 1 Then Stringa1 = "      -  "
                Stringa = Stringa & Stringa1
                Stringa = Stringa & vbCrLf
                Somma_Mom = Somma_Mom + Momp
            End If
' Control reaches this label directly when the strip is empty, so the sum still includes every
' force and couple listed above.
Fine_QValle:
            Stringa = Stringa & "------------------------------------------------------------------" & vbCrLf
            Stringa = Stringa & "SOMMA:                                                  "
            Stringa1 = Format(Somma_Mom, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            If Versione_DEMO = 1 Then Stringa1 = "      -  "
            Stringa = Stringa & Stringa1
            Stringa = Stringa & vbCrLf
            ' Mom_Esterne is set only inside this block, after its sum line has been printed.
            Mom_Esterne = Somma_Mom
        End If

        ' Mom_Pali is zeroed before the test, so without piles it adds nothing.
        Mom_Pali = 0
        If i_micro = 1 Then
            ' The factor depends on the combination: Rlat_Pali(1) for NC 1, 4 and 5, (2) for NC 2
            ' and 3, and (3) for NC 6 and 7. NC outside 1 to 7 leaves it zero.
            If NC = 1 Then GammaR_TR = Rlat_Pali(1)
            If NC = 2 Or NC = 3 Then GammaR_TR = Rlat_Pali(2)
            If NC = 4 Or NC = 5 Then GammaR_TR = Rlat_Pali(1)
            If NC = 6 Or NC = 7 Then GammaR_TR = Rlat_Pali(3)

            Stringa = Stringa & vbCrLf
            Stringa = Stringa & vbCrLf
            Stringa = Stringa & "RESISTENZA PALI DI FONDAZIONE" & vbCrLf
            Stringa = Stringa & "---------------------------------------------------------------------" & vbCrLf

            Stringa = Stringa & " Tipologia Pali:           " & TIPOLOGIA_PALI & vbCrLf

            ' Coeff_X is printed as the correlation coefficient, but the characteristic resistance
            ' is read from Rk_Taglio_Palo_Valle. It is not computed here from
            ' Rcal_Taglio_Palo_Valle and Coeff_X.
            Stringa1 = Format(Coeff_X, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."

            Stringa1 = " Coeff. di Correlazione:   x      =" & Stringa1
            If Normativa = "NTC08" Then Stringa1 = Stringa1 & " (NTC08 - Tab.6.4.IV)"
            If Normativa = "NTC18" Then Stringa1 = Stringa1 & " (NTC18 - Tab.6.4.IV)"
            Stringa = Stringa & Stringa1 & vbCrLf

            ' The four blocks print the same GammaR_TR with a label that depends on NC and
            ' Normativa. Under NTC18 every combination is labelled R3. Under NTC08 the label is R1
            ' for NC 1, 4 and 5, R2 for NC 2 and 3, and R3 for NC 6 and 7. With any other
            ' Normativa the number is appended without a label.
            If NC = 1 Then

                Stringa1 = Format(GammaR_TR, "#####0.00")
                If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                If Normativa = "NTC08" Then Stringa1 = " Coeff. Parz. (R1)         gR,TR  =" & Stringa1 & "   (NTC08-Tab.6.4.VI)"
                If Normativa = "NTC18" Then Stringa1 = " Coeff. Parz. (R3)         gR,TR  =" & Stringa1 & "   (NTC18-Tab.6.4.VI)"
                Stringa = Stringa & Stringa1 & vbCrLf

            End If

            If NC = 2 Or NC = 3 Then

                Stringa1 = Format(GammaR_TR, "#####0.00")
                If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                If Normativa = "NTC08" Then Stringa1 = " Coeff. Parz. (R2)         gR,TR  =" & Stringa1 & "   (NTC08-Tab.6.4.VI)"
                If Normativa = "NTC18" Then Stringa1 = " Coeff. Parz. (R3)         gR,TR  =" & Stringa1 & "   (NTC18-Tab.6.4.VI)"
                Stringa = Stringa & Stringa1 & vbCrLf

            End If
            'PASSIVO transitorio
            If NC = 4 Or NC = 5 Then

                Stringa1 = Format(GammaR_TR, "#####0.00")
                If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                If Normativa = "NTC08" Then Stringa1 = " Coeff. Parz. (R1)         gR,TR  =" & Stringa1 & "   (NTC08-Tab.6.4.VI)"
                If Normativa = "NTC18" Then Stringa1 = " Coeff. Parz. (R3)         gR,TR  =" & Stringa1 & "   (NTC18-Tab.6.4.VI)"
                Stringa = Stringa & Stringa1 & vbCrLf

            End If
            'PASSIVO eccezionale
            If NC = 6 Or NC = 7 Then

                Stringa1 = Format(GammaR_TR, "#####0.00")
                If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
                Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
                If Normativa = "NTC08" Then Stringa1 = " Coeff. Parz. (R3)         gR,TR  =" & Stringa1 & "   (NTC08-Tab.6.4.VI) e (Par.7.11.5.3)"
                If Normativa = "NTC18" Then Stringa1 = " Coeff. Parz. (R3)         gR,TR  =" & Stringa1 & "   (NTC18-Tab.6.4.VI)"
                Stringa = Stringa & Stringa1 & vbCrLf

            End If


            ' Rcal_Taglio_Palo_Valle and Rk_Taglio_Palo_Valle are printed as read from the module,
            ' and this function does not change them.
            Stringa1 = Format(Rcal_Taglio_Palo_Valle, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Portata Trasversale (analitica): Rtr,cal               =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf


            Stringa1 = Format(Rk_Taglio_Palo_Valle, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Resist. Caratteristica Trasv.:   Rtr,k = Rtr_cal/x     =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf

            ' This overwrites the module field on every call, so the value left after the call
            ' belongs to the last NC reported.
            Rd_Taglio_Palo_Valle = Rk_Taglio_Palo_Valle / GammaR_TR
            Stringa1 = Format(Rd_Taglio_Palo_Valle, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Resist. Trasv. di Calcolo:       Rtr,d = Rtr,k/gR,TR   =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf

            Stringa = Stringa & vbCrLf

            ' The spacings iv_Micro and im_Micro are printed here and used in the per-metre
            ' resistance below.
            Stringa1 = Format(iv_Micro, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " interasse pali di valle:            iv =" & Stringa1 & " m"
            Stringa = Stringa & Stringa1 & vbCrLf

            Stringa1 = Format(im_Micro, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " interasse pali di monte:            im =" & Stringa1 & " m"
            Stringa = Stringa & Stringa1 & vbCrLf


            Stringa = Stringa & vbCrLf

            Rp_d = Rd_Taglio_Palo_Valle
            ' One downstream row and one upstream row of piles per metre of wall. Example: Rd 50
            ' with iv 2 m and im 2.5 m gives 50*(0.5 + 0.4) = 45. A spacing of zero makes the
            ' result infinite.
            Rp_d = Rp_d * (1 / iv_Micro + 1 / im_Micro)
            Stringa1 = Format(Rp_d, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " resistenza a metro di muro: Rp,d = Rtr,d*(1/iv + 1/im) =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf

            ' The pile resistance is taken to act at y = 0, so its arm is the height of the curve
            ' centre.
            DeltaY = CSng(Y_Centro(i, j) - 0.0)
            Stringa1 = Format(DeltaY, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " braccio di leva (y centro curva):   dy =" & Stringa1 & " m"
            Stringa = Stringa & Stringa1 & vbCrLf
            Stringa = Stringa & "---------------------------------------------------------------------" & vbCrLf
            ' Example continuing the per-metre figure: Rp,d 45 with a centre height of 6 m gives
            ' an Mstab of 270.00.
            Mom_Pali = Rp_d * DeltaY


            Stringa1 = Format(Mom_Pali, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Momento Stabilizzante:      Mstab = Rp,d * dy          =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kNm"
            If Units = 2 Then Stringa1 = Stringa1 & " kgm"
            If Units = 1 Then Stringa1 = Stringa1 & "  tm"
            Stringa = Stringa & Stringa1 & vbCrLf
        End If

        Mom_Tiranti = 0

        ' The anchor section runs only when i_tiranti is 1. Otherwise Mom_Tiranti stays zero.
        If i_tiranti = 1 Then

            Dim gR_Tirante, Rd_Tir As Single
            Dim seno_tir_alfa, coseno_tir_alfa As Single

            ' The inclination alpha_Tir is in degrees. Its sine and cosine are computed once and
            ' used for both components and for the moment.
            seno_tir_alfa = CSng(Math.Sin(alpha_Tir * Math.PI / 180))
            coseno_tir_alfa = CSng(Math.Cos(alpha_Tir * Math.PI / 180))

            ' Any type other than Tipologie_Tiranti(1) takes the second factor.
            If TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1) Then gR_Tirante = CSng(R_Tiranti(1, 1)) Else gR_Tirante = CSng(R_Tiranti(2, 1))

            Stringa = Stringa & vbCrLf
            Stringa = Stringa & vbCrLf
            Stringa = Stringa & "RESISTENZA TIRANTI DI ANCORAGGIO" & vbCrLf
            Stringa = Stringa & "---------------------------------------------------------------------" & vbCrLf

            Stringa = Stringa & " Tipologia Tiranti         " & TIPOLOGIA_TIRANTE & vbCrLf

            ' Coeff_XT is printed for reference, while Rk_Tirante is read as stored rather than
            ' computed here from Rcal_Tirante and Coeff_XT. With a Normativa other than NTC08 or
            ' NTC18, the number is appended without a label.
            Stringa1 = Format(Coeff_XT, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."

            If Normativa = "NTC08" Then Stringa1 = " Coeff. di Correlazione:   x      =" & Stringa1 & " (NTC08 - Tab.6.6.III)"
            If Normativa = "NTC18" Then Stringa1 = " Coeff. di Correlazione:   x      =" & Stringa1 & " (NTC18 - Tab.6.6.III)"

            Stringa = Stringa & Stringa1 & vbCrLf

            Stringa1 = Format(gR_Tirante, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            ' gR_Tirante was chosen above from the anchor type, and this line only prints it.
            If Normativa = "NTC08" Then Stringa1 = " Coeff. Parz.              gR     =" & Stringa1 & " (NTC08 - Tab.6.6.I)"
            If Normativa = "NTC18" Then Stringa1 = " Coeff. Parz.              gR     =" & Stringa1 & " (NTC18 - Tab.6.6.I)"
            Stringa = Stringa & Stringa1 & vbCrLf

            Stringa1 = Format(xo_Tir, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Posizione:                xt     =" & Stringa1 & " m"
            Stringa = Stringa & Stringa1 & vbCrLf

            Stringa1 = Format(yo_Tir, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = "                           yt     =" & Stringa1 & " m"
            Stringa = Stringa & Stringa1 & vbCrLf

            ' int_Tir is the anchor spacing and divides the design resistance below. A spacing of
            ' zero makes the per-metre value infinite.
            Stringa1 = Format(int_Tir, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " interasse:                it     =" & Stringa1 & " m"
            Stringa = Stringa & Stringa1 & vbCrLf

            Stringa1 = Format(alpha_Tir, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " inclinazione:             at     =" & Stringa1 & " °"
            Stringa = Stringa & Stringa1 & vbCrLf
            Stringa = Stringa & vbCrLf

            Stringa1 = Format(Rcal_Tirante, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Resistenza fodazione:            Ra,cal                =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf

            Stringa1 = Format(Rk_Tirante, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Resist. Caratteristica:          Ra,k  = Ra,cal/x      =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf

            ' The design resistance is the characteristic resistance over gR. Example: Rk_Tirante
            ' 240 with gR 1.2 gives Ra,d 200, the value used in the per-metre example below.
            Rd_Tir = Rk_Tirante / gR_Tirante
            Stringa1 = Format(Rd_Tir, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Resist. di calcolo Tirante:      Ra,d  = Ra,k/gR       =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf

            ' Rd_Tir is reused and from here holds the resistance per metre of wall. Example: Ra,d
            ' 200 with it 2.5 m gives 80. At 15° this splits into RH 77.27 and RV 20.71.
            Rd_Tir = Rd_Tir / int_Tir
            Stringa1 = Format(Rd_Tir, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Resistenza a metro di muro:      RT,d  = Ra,d/it       =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf


            ' The horizontal and vertical components are formatted directly from Rd_Tir and are
            ' computed again when the moment is formed.
            Stringa1 = Format(Rd_Tir * coseno_tir_alfa, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = "  componente orizzontale:         RH,d  = RT,d*cos(at)  =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf


            Stringa1 = Format(Rd_Tir * seno_tir_alfa, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = "  componente verticale:           RV,d  = RT,d*sin(at)  =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kN"
            If Units = 2 Then Stringa1 = Stringa1 & " kg"
            If Units = 1 Then Stringa1 = Stringa1 & "  t"
            Stringa = Stringa & Stringa1 & vbCrLf


            ' The arms run from the anchor point to the curve centre: DeltaX is X_Centro - xt and
            ' DeltaY is Y_Centro - yt. Either arm can be negative, and then a positive component
            ' lowers the anchor moment.
            DeltaX = X_Centro(i, j) - xo_Tir
            Stringa1 = Format(DeltaX, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " braccio di leva della compon. vertic.:  x =" & Stringa1 & " m"
            Stringa = Stringa & Stringa1 & vbCrLf

            DeltaY = Y_Centro(i, j) - yo_Tir
            Stringa1 = Format(DeltaY, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " braccio di leva della compon. orizz. :  y =" & Stringa1 & " m"
            Stringa = Stringa & Stringa1 & vbCrLf
            Stringa = Stringa & "---------------------------------------------------------------------" & vbCrLf
            ' MR,T = RH*(Y_Centro - yt) + RV*(X_Centro - xt). Arm signs follow the anchor position
            ' relative to the centre.
            Mom_Tiranti = Rd_Tir * coseno_tir_alfa * DeltaY + Rd_Tir * seno_tir_alfa * DeltaX

            ' Example with RH 77.27, RV 20.71, y 5 m and x 2 m: 77.27*5 + 20.71*2 = 427.77.
            Stringa1 = Format(Mom_Tiranti, "#####0.00")
            If Len(Stringa1) < 9 Then Stringa1 = StrDup(9 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            Stringa1 = " Mom. Resist. Tiranti:         MR,T = RH,d*y + RV,d*x   =" & Stringa1
            If Units = 3 Then Stringa1 = Stringa1 & " kNm"
            If Units = 2 Then Stringa1 = Stringa1 & " kgm"
            If Units = 1 Then Stringa1 = Stringa1 & "  tm"
            Stringa = Stringa & Stringa1 & vbCrLf
        End If

        ' The four parts are kept in module fields as well as being summed into the total.
        Mstab_1 = Mom_Scivol
        Mstab_2 = Mom_Esterne
        Mstab_3 = Mom_Pali
        Mstab_4 = Mom_Tiranti
        ' The total is the plain sum of the four parts. Pile and anchor moments are zero when
        ' those options are off.
        Mstab_Tot = Mom_Scivol + Mom_Esterne + Mom_Pali + Mom_Tiranti
        Stringa = Stringa & vbCrLf & vbCrLf
        ' The summary repeats the four parts in 12-character fields. The slice and external rows
        ' are always printed, while the pile and anchor rows appear only when those options are
        ' on.
        Stringa = Stringa & "CALCOLO MOMENTO STABILIZZANTE TOTALE:" & vbCrLf
        Stringa = Stringa & "-----------------------------------------------------------" & vbCrLf

        Stringa = Stringa & "ATTR. e COES. LUNGO LA SUP. DI SCIVOL. ....    "
        Stringa1 = Format(Mom_Scivol, "########0.00")
        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        ' Every DEMO placeholder in the summary is 12 characters, the field width, so masked rows
        ' keep their alignment.
        If Versione_DEMO = 1 Then Stringa1 = "         -  "
        Stringa = Stringa & Stringa1 & vbCrLf

        Stringa = Stringa & "FORZE E COPPIE ESTERNE ....................    "
        Stringa1 = Format(Mom_Esterne, "########0.00")
        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        If Versione_DEMO = 1 Then Stringa1 = "         -  "
        Stringa = Stringa & Stringa1 & vbCrLf

        If i_micro = 1 Then
            Stringa = Stringa & "RESISTENZA PALI DI FONDAZIONE .............    "
            Stringa1 = Format(Mom_Pali, "########0.00")
            If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            If Versione_DEMO = 1 Then Stringa1 = "         -  "
            Stringa = Stringa & Stringa1 & vbCrLf
        End If

        If i_tiranti = 1 Then
            Stringa = Stringa & "RESISTENZA TIRANTI DI ANCORAGGIO ..........    "
            Stringa1 = Format(Mom_Tiranti, "########0.00")
            If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
            Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
            If Versione_DEMO = 1 Then Stringa1 = "         -  "
            Stringa = Stringa & Stringa1 & vbCrLf

        End If

        Stringa = Stringa & "-----------------------------------------------------------" & vbCrLf

        Stringa = Stringa & "MOMENTO STABILIZZANTE TOTALE:                  "
        ' Example: a slice sum of 605.30, external 52.00, piles 270.00 and anchors 427.77 give a
        ' total of 1355.07.
        Stringa1 = Format(Mstab_Tot, "########0.00")

        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."
        If Versione_DEMO = 1 Then Stringa1 = "         -  "
        If Units = 1 Then Stringa1 = Stringa1 & " [tm]"
        If Units = 2 Then Stringa1 = Stringa1 & " [kgm]"
        If Units = 3 Then Stringa1 = Stringa1 & " [kNm]"
        Stringa = Stringa & Stringa1 & vbCrLf
        Stringa = Stringa & vbCrLf

        Stringa = Stringa & "FATTORE DI SICUREZZA: Fs = MSTAB/MRIB =        "
        ' The printed factor is FsMin_Bishop(NC), not Mstab_Tot divided by a driving moment
        ' computed here.
        Stringa1 = Format(FsMin_Bishop(NC), "#######0.000")
        ' Three decimals put the separator at Len-3. Example: 1.234 becomes "       1,234" after
        ' padding to 12, and its ninth character is replaced.
        If Len(Stringa1) < 12 Then Stringa1 = StrDup(12 - Len(Stringa1), " ") & Stringa1
        Mid$(Stringa1, Len(Stringa1) - 3, 1) = "."

        If Versione_DEMO = 1 Then Stringa1 = "         -  "
        Stringa = Stringa & Stringa1 & vbCrLf

        ' The pattern has no padding, but it always has two decimals, so Len-2 still finds the
        ' separator.
        Stringa1 = Format(Fs_Gstab, "0.00")
        Mid$(Stringa1, Len(Stringa1) - 2, 1) = "."

        ' The verdict is appended to this Gamma_R line, so with a Normativa other than NTC08 or
        ' NTC18 it follows the bare number. Example: FsMin_Bishop 1.234 against Fs_Gstab 1.10
        ' prints ok.
        If Normativa = "NTC08" Then Stringa1 = "Verifica:  Coeff. parz.(NTC08-Tab.6.8.I) [Gamma_R=" & Stringa1 & "]"
        If Normativa = "NTC18" Then Stringa1 = "Verifica:  Coeff. parz.(NTC18-Tab.6.8.I) [Gamma_R=" & Stringa1 & "]"

        ' The DEMO version prints the required factor with no pass/fail mark. Otherwise the check
        ' passes when FsMin_Bishop reaches Fs_Gstab, equality included.
        If Versione_DEMO = 1 Then
        ElseIf FsMin_Bishop(NC) >= Fs_Gstab Then
            Stringa1 = Stringa1 & "    ok "
        Else
            Stringa1 = Stringa1 & " NV(**)"
        End If
        ' This line is appended in every version, and only its pass or fail mark differs.
        Stringa = Stringa & Stringa1 & vbCrLf

        ' The whole report is accumulated in one string and returned here.
        Scrivi_MSTAB_BISHOP = Stringa


    End Function


End Module
