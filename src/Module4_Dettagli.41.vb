' Builds two plain-text reports of force envelopes for an elevation and up to two foundation
' parts, one for normal forces and one for shear forces. Each report is returned as a single
' string with CRLF line breaks. Both functions first choose which load combinations to show from
' the shared settings Vedi_TUTTE_Comb_MNT, Normativa and Approccio_Calcolo, then write a legend,
' then a fixed-width table for each part. Each table holds one data row: the section at
' N_Sez_Spiccato, N_Sezioni_Post or N_Sezioni_Ant, with its coordinate, its Hsez, one value per
' chosen combination and the stored minimum and maximum. The section geometry, the force arrays
' and Comb_Description are only read here, so they must be filled before either function is
' called.
Imports System.Math
Partial Module Module4_Dettagli
    ''' <summary>
    ''' Returns the normal-force envelope report. It changes only local variables, so repeated calls
    ''' give the same text until the stored results change.
    ''' </summary>
    Public Function Scrivi_MAXMIN_NORM() As String
        Dim St As String
        Dim Cifre As String
        Dim nc, n As Integer
        '-------------------------------------------------------------------------------------------------
        Dim NumComb As Integer = 3 ' Numero di caso piu` sfavorevole significativo che verra` riportato
        Dim i As Integer
        ' Ind_Comb maps column position 1..NumComb to a combination number. Slot 0 is never used,
        ' and at most seven of the nine usable slots are filled below.
        Dim Ind_Comb(9) As Integer
        ' Default selection: three columns for combinations 1, 4 and 5. It stays in force when not
        ' all combinations are requested, or when the code and approach match none of the branches
        ' below.
        Ind_Comb(1) = 1 : Ind_Comb(2) = 4 : Ind_Comb(3) = 5
        If Vedi_TUTTE_Comb_MNT = True Then
            ' The NTC08 branches test only Approccio_Calcolo = 1 or 2. With NTC08 and any other
            ' approach, the three default columns remain.
            If Normativa = "NTC08" And Approccio_Calcolo = 1 Then
                NumComb = 7
                Ind_Comb(1) = 1 : Ind_Comb(2) = 2 : Ind_Comb(3) = 3 : Ind_Comb(4) = 4 : Ind_Comb(5) = 5 : Ind_Comb(6) = 6 : Ind_Comb(7) = 7
            End If
            If Normativa = "NTC08" And Approccio_Calcolo = 2 Then
                NumComb = 4
                ' Approach 2 lists combinations 1, 3, 4 and 5, so combination 2 is left out of
                ' every column, the legend and the header.
                Ind_Comb(1) = 1 : Ind_Comb(2) = 3 : Ind_Comb(3) = 4 : Ind_Comb(4) = 5
            End If
            If Normativa = "NTC18" Then
                'Ordine: SLU_STR_A1, SLU_STR_A2, SLU_GEO_A1, SLU_GEO_A2, SLE_RARA, SLE_FREQUENTE
                NumComb = 6
                ' The six names in the comment above pair, in order, with combinations 1, 3, 4, 5,
                ' 8 and 9. Numbers 2, 6 and 7 never appear in this selection.
                Ind_Comb(1) = 1 : Ind_Comb(2) = 3 : Ind_Comb(3) = 4 : Ind_Comb(4) = 5 : Ind_Comb(5) = 8 : Ind_Comb(6) = 9
            End If
        End If
        '--------------------------------------------------------------------------------------------------
        St = ""
        St = St & "INVILUPPI DELLE FORZE NORMALI" & Chr(13) & Chr(10)
        ' The rule width follows the table: 16 characters for the two 8-wide leading columns, 10
        ' per combination and 20 for the two trailing columns. With the NTC18 selection that is 16
        ' + 6×10 + 20 = 96 characters, matching the data row.
        St = St & "================"
        For i = 1 To NumComb
            St = St & "=========="
        Next i
        St = St & "====================" & Chr(13) & Chr(10)
        St = St & Chr(13) & Chr(10)
        'Scrittura della legenda
        St = St & "Legenda:" & Chr(13) & Chr(10)
        For i = 1 To NumComb
            ' The legend reads Comb_Description at the combination number, not at the column
            ' position. Comb_Description must therefore hold entries up to the largest number
            ' placed in Ind_Comb.
            St = St & "Comb_" & Ind_Comb(i).ToString & " = " & Comb_Description(Ind_Comb(i)) & Chr(13) & Chr(10)
        Next
        St = St & Chr(13) & Chr(10)
        St = St & Chr(13) & Chr(10)
        '----------------------------------------------------------------------------------
        'ELEVAZIONE       ----------------------------------------------------------------
        '----------------------------------------------------------------------------------
        St = St & "ELEVAZIONE: SEZIONE ATTACCO SU FONDAZIONE" & Chr(13) & Chr(10)
        St = St & Chr(13) & Chr(10)
        ' Header cells match the data widths: "      y " and "    Hsez" are 8 characters each. "
        ' Comb_" plus a one-digit number is 10, the same as "      Nmin".
        St = St & "      y "
        St = St & "    Hsez"
        For i = 1 To NumComb
            St = St & "    Comb_" & Ind_Comb(i).ToString
        Next
        St = St & "      Nmin"
        St = St & "      Nmax"
        St = St & Chr(13) & Chr(10)
        St = St & "     [m]     [m]"
        ' The unit row prints NumComb + 2 labels, one per combination plus the two envelope
        ' columns, each 10 characters wide. If Units is not 1, 2 or 3, no label is written and the
        ' row holds only the two metre labels.
        If Units = 1 Then
            For i = 1 To NumComb + 2
                St = St & "       [t]"
            Next i
        End If
        If Units = 2 Then
            For i = 1 To NumComb + 2
                St = St & "      [kg]"
            Next i
        End If
        If Units = 3 Then
            For i = 1 To NumComb + 2
                St = St & "      [kN]"
            Next i
        End If
        St = St & Chr(13) & Chr(10)
        St = St & "----------------"
        For i = 1 To NumComb
            St = St & "----------"
        Next i
        St = St & "--------------------" & Chr(13) & Chr(10)
        ' Only the section at index N_Sez_Spiccato is tabulated, so this table always has exactly
        ' one data row.
        n = N_Sez_Spiccato
        '=====================
        Cifre = Format(Y_Sez(n), "####0.00") : If Len(Cifre) < 8 Then Cifre = StrDup(8 - Len(Cifre), " ") & Cifre
        ' The third character from the end is overwritten with "." so the separator is a point in
        ' any culture. For example, 12.5 under a comma culture gives "12,50", padded to "
        ' 12,50"; position 8 − 2 = 6 becomes ".", giving "   12.50". This relies on the format
        ' always ending in exactly two decimals.
        Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
        ' Hsez here is X2_Sez − X1_Sez of the same section. With X1 = 0.20 and X2 = 0.60 it prints
        ' "    0.40".
        Cifre = Format(X2_Sez(n) - X1_Sez(n), "####0.00") : If Len(Cifre) < 8 Then Cifre = StrDup(8 - Len(Cifre), " ") & Cifre
        Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
        For i = 1 To NumComb
            ' nc is the combination number shown in this column, so N_Sez is read at the
            ' combination's own index rather than at the column position i.
            nc = Ind_Comb(i)
            ' Force cells use a 10-character field, padded and given a decimal point by the same
            ' two steps as the 8-wide cells.
            Cifre = Format(N_Sez(n, nc), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
        Next i
        ' Nmin and Nmax come from stored envelope arrays; they are not computed here from the
        ' columns printed, which may be only a subset of the combinations.
        Cifre = Format(NRM_Elev_Min(n), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
        Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
        Cifre = Format(NRM_Elev_Max(n), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
        Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
        St = St & Chr(13) & Chr(10)
        St = St & "----------------"
        For i = 1 To NumComb
            St = St & "----------"
        Next i
        ' The closing rule repeats the header rule's width, and the three blank lines that follow
        ' separate this table from the next block.
        St = St & "--------------------" & Chr(13) & Chr(10)
        St = St & Chr(13) & Chr(10)
        St = St & Chr(13) & Chr(10)
        St = St & Chr(13) & Chr(10)
        '----------------------------------------------------------------------------------
        'FONDAZIONE POSTERIORE       ----------------------------------------------------------
        '----------------------------------------------------------------------------------
        If Not (Abs(S_DenteM) <= Tolleranza) Then
            St = St & "FONDAZIONE POSTERIORE: SEZIONE ATTACCO NELL'ELEVAZIONE" & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
            ' In the foundation tables the first column is the x coordinate and Hsez is Y2 − Y1,
            ' the reverse of the elevation table's y and X2 − X1.
            St = St & "      x "
            St = St & "    Hsez"
            For i = 1 To NumComb
                St = St & "    Comb_" & Ind_Comb(i).ToString
            Next
            St = St & "      Nmin"
            St = St & "      Nmax"
            St = St & Chr(13) & Chr(10)
            St = St & "     [m]     [m]"
            If Units = 1 Then
                For i = 1 To NumComb + 2
                    St = St & "       [t]"
                Next i
            End If
            If Units = 2 Then
                For i = 1 To NumComb + 2
                    St = St & "      [kg]"
                Next i
            End If
            If Units = 3 Then
                For i = 1 To NumComb + 2
                    St = St & "      [kN]"
                Next i
            End If
            St = St & Chr(13) & Chr(10)
            St = St & "----------------"
            For i = 1 To NumComb
                St = St & "----------"
            Next i
            St = St & "--------------------" & Chr(13) & Chr(10)
            ' Again only one section, the one at index N_Sezioni_Post, is shown.
            n = N_Sezioni_Post
            '=====================
            Cifre = Format(X_Sez_Post(n), "####0.00") : If Len(Cifre) < 8 Then Cifre = StrDup(8 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            ' For Y1 = 0.00 and Y2 = 0.50 the cell reads "    0.50" after padding and point
            ' replacement.
            Cifre = Format(Y2_Sez_Post(n) - Y1_Sez_Post(n), "####0.00") : If Len(Cifre) < 8 Then Cifre = StrDup(8 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            For i = 1 To NumComb
                nc = Ind_Comb(i)
                ' NRM_Sez_Post is indexed by section and combination number, in the same way as
                ' N_Sez in the elevation table.
                Cifre = Format(NRM_Sez_Post(n, nc), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
                Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            Next i
            ' The posterior minimum and maximum are read as stored, like the elevation envelope.
            Cifre = Format(NRM_Post_Min(n), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            Cifre = Format(NRM_Post_Max(n), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            St = St & Chr(13) & Chr(10)
            St = St & "----------------"
            For i = 1 To NumComb
                St = St & "----------"
            Next i
            St = St & "--------------------" & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
        End If
        '----------------------------------------------------------------------------------
        'FONDAZIONE ANTERIORE     ----------------------------------------------------------
        '----------------------------------------------------------------------------------
        If Not (Abs(S_Dente) <= Tolleranza) Then
            St = St & "FONDAZIONE ANTERIORE: SEZIONE ATTACCO NELL'ELEVAZIONE" & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
            St = St & "      x "
            St = St & "    Hsez"
            For i = 1 To NumComb
                St = St & "    Comb_" & Ind_Comb(i).ToString
            Next
            St = St & "      Nmin"
            St = St & "      Nmax"
            St = St & Chr(13) & Chr(10)
            St = St & "     [m]     [m]"
            If Units = 1 Then
                For i = 1 To NumComb + 2
                    St = St & "       [t]"
                Next i
            End If
            If Units = 2 Then
                For i = 1 To NumComb + 2
                    St = St & "      [kg]"
                Next i
            End If
            If Units = 3 Then
                For i = 1 To NumComb + 2
                    St = St & "      [kN]"
                Next i
            End If
            St = St & Chr(13) & Chr(10)
            St = St & "----------------"
            For i = 1 To NumComb
                St = St & "----------"
            Next i
            St = St & "--------------------" & Chr(13) & Chr(10)
            ' The anterior table shows only the section at index N_Sezioni_Ant.
            n = N_Sezioni_Ant
            '=====================
            Cifre = Format(X_Sez_Ant(n), "####0.00") : If Len(Cifre) < 8 Then Cifre = StrDup(8 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            Cifre = Format(Y2_Sez_Ant(n) - Y1_Sez_Ant(n), "####0.00") : If Len(Cifre) < 8 Then Cifre = StrDup(8 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            For i = 1 To NumComb
                nc = Ind_Comb(i)
                ' NRM_Sez_Ant is read at the combination number nc, so its second dimension must
                ' reach the largest value in Ind_Comb.
                Cifre = Format(NRM_Sez_Ant(n, nc), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
                Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            Next i
            ' The anterior minimum and maximum are read from the stored arrays, not derived from
            ' the printed columns.
            Cifre = Format(NRM_Ant_Min(n), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            Cifre = Format(NRM_Ant_Max(n), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            St = St & Chr(13) & Chr(10)
            St = St & "----------------"
            For i = 1 To NumComb
                St = St & "----------"
            Next i
            St = St & "--------------------" & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
        End If
        '----------------------------------------------------------------------------------
        Scrivi_MAXMIN_NORM = St
    End Function

    ''' <summary>
    ''' Returns the shear-force report with the same layout, selection rules and foundation
    ''' conditions as the normal-force report, but reads the TGL arrays and labels the last two
    ''' columns Tmin and Tmax. A change to column widths or to the combination choice has to be made
    ''' in both functions for the two reports to stay alike.
    ''' </summary>
    Public Function Scrivi_MAXMIN_TGL() As String
        Dim St As String
        Dim Cifre As String
        Dim nc, n As Integer
        '-------------------------------------------------------------------------------------------------
        Dim NumComb As Integer = 3 ' Numero di caso piu` sfavorevole significativo che verra` riportato
        Dim i As Integer
        Dim Ind_Comb(9) As Integer
        ' Same default as the normal-force report: columns for combinations 1, 4 and 5 unless a
        ' branch below applies.
        Ind_Comb(1) = 1 : Ind_Comb(2) = 4 : Ind_Comb(3) = 5
        If Vedi_TUTTE_Comb_MNT = True Then
            If Normativa = "NTC08" And Approccio_Calcolo = 1 Then
                NumComb = 7
                Ind_Comb(1) = 1 : Ind_Comb(2) = 2 : Ind_Comb(3) = 3 : Ind_Comb(4) = 4 : Ind_Comb(5) = 5 : Ind_Comb(6) = 6 : Ind_Comb(7) = 7
            End If
            If Normativa = "NTC08" And Approccio_Calcolo = 2 Then
                NumComb = 4
                Ind_Comb(1) = 1 : Ind_Comb(2) = 3 : Ind_Comb(3) = 4 : Ind_Comb(4) = 5
            End If
            If Normativa = "NTC18" Then
                'Ordine: SLU_STR_A1, SLU_STR_A2, SLU_GEO_A1, SLU_GEO_A2, SLE_RARA, SLE_FREQUENTE
                NumComb = 6
                ' The NTC18 selection again gives six columns (1, 3, 4, 5, 8, 9) and a
                ' 96-character rule.
                Ind_Comb(1) = 1 : Ind_Comb(2) = 3 : Ind_Comb(3) = 4 : Ind_Comb(4) = 5 : Ind_Comb(5) = 8 : Ind_Comb(6) = 9
            End If
        End If
        '--------------------------------------------------------------------------------------------------
        St = ""
        St = St & "INVILUPPI DELLE FORZE DI TAGLIO" & Chr(13) & Chr(10)
        ' The rule length is 16 + 10×NumComb + 20, which keeps it aligned with the header and data
        ' rows.
        St = St & "================"
        For i = 1 To NumComb
            St = St & "=========="
        Next i
        St = St & "====================" & Chr(13) & Chr(10)
        St = St & Chr(13) & Chr(10)
        'Scrittura della legenda
        St = St & "Legenda:" & Chr(13) & Chr(10)
        For i = 1 To NumComb
            ' Legend lines are built from Comb_Description at each combination number, in column
            ' order.
            St = St & "Comb_" & Ind_Comb(i).ToString & " = " & Comb_Description(Ind_Comb(i)) & Chr(13) & Chr(10)
        Next
        St = St & Chr(13) & Chr(10)
        St = St & Chr(13) & Chr(10)
        '----------------------------------------------------------------------------------
        'ELEVAZIONE       ----------------------------------------------------------------
        '----------------------------------------------------------------------------------
        St = St & "ELEVAZIONE: SEZIONE ATTACCO SU FONDAZIONE" & Chr(13) & Chr(10)
        St = St & Chr(13) & Chr(10)
        St = St & "      y "
        St = St & "    Hsez"
        For i = 1 To NumComb
            St = St & "    Comb_" & Ind_Comb(i).ToString
        Next
        ' "      Tmin" and "      Tmax" are 10 characters each, matching the 10-wide value cells
        ' below them.
        St = St & "      Tmin"
        St = St & "      Tmax"
        St = St & Chr(13) & Chr(10)
        St = St & "     [m]     [m]"
        ' The unit choice again yields NumComb + 2 ten-character labels, or none when Units lies
        ' outside 1 to 3.
        If Units = 1 Then
            For i = 1 To NumComb + 2
                St = St & "       [t]"
            Next i
        End If
        If Units = 2 Then
            For i = 1 To NumComb + 2
                St = St & "      [kg]"
            Next i
        End If
        If Units = 3 Then
            For i = 1 To NumComb + 2
                St = St & "      [kN]"
            Next i
        End If
        St = St & Chr(13) & Chr(10)
        St = St & "----------------"
        For i = 1 To NumComb
            St = St & "----------"
        Next i
        St = St & "--------------------" & Chr(13) & Chr(10)
        ' The one data row is the section at N_Sez_Spiccato, the same section as in the
        ' normal-force report.
        n = N_Sez_Spiccato
        '=====================
        Cifre = Format(Y_Sez(n), "####0.00") : If Len(Cifre) < 8 Then Cifre = StrDup(8 - Len(Cifre), " ") & Cifre
        Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
        Cifre = Format(X2_Sez(n) - X1_Sez(n), "####0.00") : If Len(Cifre) < 8 Then Cifre = StrDup(8 - Len(Cifre), " ") & Cifre
        Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
        For i = 1 To NumComb
            ' The column's combination number selects the TGL_Sez entry.
            nc = Ind_Comb(i)
            Cifre = Format(TGL_Sez(n, nc), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
        Next i
        ' Tmin and Tmax are taken from the stored shear envelopes of the elevation section.
        Cifre = Format(TGL_Elev_Min(n), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
        Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
        Cifre = Format(TGL_Elev_Max(n), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
        Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
        St = St & Chr(13) & Chr(10)
        St = St & "----------------"
        For i = 1 To NumComb
            St = St & "----------"
        Next i
        St = St & "--------------------" & Chr(13) & Chr(10)
        St = St & Chr(13) & Chr(10)
        St = St & Chr(13) & Chr(10)
        St = St & Chr(13) & Chr(10)
        '----------------------------------------------------------------------------------
        'FONDAZIONE POSTERIORE       ----------------------------------------------------------
        '----------------------------------------------------------------------------------
        If Not (Abs(S_DenteM) <= Tolleranza) Then
            St = St & "FONDAZIONE POSTERIORE: SEZIONE ATTACCO NELL'ELEVAZIONE" & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
            St = St & "      x "
            St = St & "    Hsez"
            For i = 1 To NumComb
                St = St & "    Comb_" & Ind_Comb(i).ToString
            Next
            St = St & "      Tmin"
            St = St & "      Tmax"
            St = St & Chr(13) & Chr(10)
            St = St & "     [m]     [m]"
            If Units = 1 Then
                For i = 1 To NumComb + 2
                    St = St & "       [t]"
                Next i
            End If
            If Units = 2 Then
                For i = 1 To NumComb + 2
                    St = St & "      [kg]"
                Next i
            End If
            If Units = 3 Then
                For i = 1 To NumComb + 2
                    St = St & "      [kN]"
                Next i
            End If
            St = St & Chr(13) & Chr(10)
            St = St & "----------------"
            For i = 1 To NumComb
                St = St & "----------"
            Next i
            St = St & "--------------------" & Chr(13) & Chr(10)
            ' Only the section at N_Sezioni_Post is printed.
            n = N_Sezioni_Post
            '=====================
            Cifre = Format(X_Sez_Post(n), "####0.00") : If Len(Cifre) < 8 Then Cifre = StrDup(8 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            Cifre = Format(Y2_Sez_Post(n) - Y1_Sez_Post(n), "####0.00") : If Len(Cifre) < 8 Then Cifre = StrDup(8 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            For i = 1 To NumComb
                nc = Ind_Comb(i)
                ' TGL_Sez_Post is indexed by section and combination number.
                Cifre = Format(TGL_Sez_Post(n, nc), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
                Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            Next i
            ' The posterior shear extremes are read as stored.
            Cifre = Format(TGL_Post_Min(n), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            Cifre = Format(TGL_Post_Max(n), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            St = St & Chr(13) & Chr(10)
            St = St & "----------------"
            For i = 1 To NumComb
                St = St & "----------"
            Next i
            St = St & "--------------------" & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
        End If
        '----------------------------------------------------------------------------------
        'FONDAZIONE ANTERIORE     ----------------------------------------------------------
        '----------------------------------------------------------------------------------
        If Not (Abs(S_Dente) <= Tolleranza) Then
            St = St & "FONDAZIONE ANTERIORE: SEZIONE ATTACCO NELL'ELEVAZIONE" & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
            St = St & "      x "
            St = St & "    Hsez"
            For i = 1 To NumComb
                St = St & "    Comb_" & Ind_Comb(i).ToString
            Next
            St = St & "      Tmin"
            St = St & "      Tmax"
            St = St & Chr(13) & Chr(10)
            St = St & "     [m]     [m]"
            If Units = 1 Then
                For i = 1 To NumComb + 2
                    St = St & "       [t]"
                Next i
            End If
            If Units = 2 Then
                For i = 1 To NumComb + 2
                    St = St & "      [kg]"
                Next i
            End If
            If Units = 3 Then
                For i = 1 To NumComb + 2
                    St = St & "      [kN]"
                Next i
            End If
            St = St & Chr(13) & Chr(10)
            St = St & "----------------"
            For i = 1 To NumComb
                St = St & "----------"
            Next i
            St = St & "--------------------" & Chr(13) & Chr(10)
            ' Only the section at N_Sezioni_Ant is printed.
            n = N_Sezioni_Ant
            '=====================
            Cifre = Format(X_Sez_Ant(n), "####0.00") : If Len(Cifre) < 8 Then Cifre = StrDup(8 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            Cifre = Format(Y2_Sez_Ant(n) - Y1_Sez_Ant(n), "####0.00") : If Len(Cifre) < 8 Then Cifre = StrDup(8 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            For i = 1 To NumComb
                nc = Ind_Comb(i)
                ' TGL_Sez_Ant is read at combination nc, not at column i.
                Cifre = Format(TGL_Sez_Ant(n, nc), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
                Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            Next i
            ' The anterior shear extremes are taken from the stored arrays.
            Cifre = Format(TGL_Ant_Min(n), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            Cifre = Format(TGL_Ant_Max(n), "######0.00") : If Len(Cifre) < 10 Then Cifre = StrDup(10 - Len(Cifre), " ") & Cifre
            Mid(Cifre, Len(Cifre) - 2, 1) = "." : St = St & Cifre
            St = St & Chr(13) & Chr(10)
            St = St & "----------------"
            For i = 1 To NumComb
                St = St & "----------"
            Next i
            St = St & "--------------------" & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
            St = St & Chr(13) & Chr(10)
        End If
        '----------------------------------------------------------------------------------
        Scrivi_MAXMIN_TGL = St
    End Function

End Module
