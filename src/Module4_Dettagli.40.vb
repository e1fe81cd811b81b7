' Builds plain-text reports of internal-force envelopes by reading module-level section arrays
' that must already be filled before either function is called. Both functions first pick which
' load combinations to show. The default set is 1, 4 and 5, and a wider set is used when
' Vedi_TUTTE_Comb_MNT is True, chosen by Normativa and Approccio_Calcolo. The first function
' prints moment, normal-force and shear tables with one row for every index of the
' posterior-foundation arrays. The second prints moment rows only, for single sections: one
' elevation section, plus the last posterior and last anterior sections, each shown only when its
' S_DenteM or S_Dente is not within Tolleranza of zero. Units selects the unit labels, and every
' number goes into a right-aligned fixed-width column with a dot as decimal separator.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module Module4_Dettagli

    ''' <summary>
    ''' Returns the moment, normal-force and shear envelope tables for every section index from 0 to
    ''' N_Sezioni_Post of the posterior-foundation arrays, each table preceded by a legend of the
    ''' chosen combinations.
    ''' </summary>
    Function Output_INVIL_MNT_Fondazione_Posteriore() As String

        Dim k6A As Integer, k As Integer

        Dim N_Comb As Integer
        ' Slot 0 is never used. Slots 1 to N_Comb hold combination ids, and each id is used
        ' directly as the second index into the force arrays and Comb_Description, so it is not
        ' the column position. The largest N_Comb set here is 7, which fits in the ten slots.
        Dim Id_Comb(9) As Integer

        Dim Txt_Out_Input As String, Txt_temp As String
        Dim c1 As Integer, i As Integer


        ' Default view: three combinations with ids 1, 4 and 5. It stays in effect when
        ' Vedi_TUTTE_Comb_MNT is False or when no branch below matches, for example with an
        ' Approccio_Calcolo other than 1 or 2 under NTC08.
        N_Comb = 3

        Id_Comb(1) = 1
        Id_Comb(2) = 4
        Id_Comb(3) = 5

        ' Each branch overwrites the leading slots and sets N_Comb. Slots past N_Comb may keep
        ' stale ids, but every loop stops at N_Comb, so they are never read.
        If Vedi_TUTTE_Comb_MNT = True Then

            If Normativa = "NTC08" And Approccio_Calcolo = 1 Then
                N_Comb = 7
                Id_Comb(1) = 1
                Id_Comb(2) = 2
                Id_Comb(3) = 3
                Id_Comb(4) = 4
                Id_Comb(5) = 5
                Id_Comb(6) = 6
                Id_Comb(7) = 7

            End If


            ' Under NTC08 the two approach branches exclude each other, so at most one of them
            ' changes the list.
            If Normativa = "NTC08" And Approccio_Calcolo = 2 Then
                N_Comb = 4
                Id_Comb(1) = 1
                Id_Comb(2) = 3
                Id_Comb(3) = 4
                Id_Comb(4) = 5

            End If

            ' Here NTC18 shows ids 1, 4, 5, 8 and 9, which is five columns. Scrivi_MAXMIN_MOM adds
            ' id 3 for NTC18, so the two reports differ in width under that standard.
            If Normativa = "NTC18" Then
                N_Comb = 5
                Id_Comb(1) = 1
                Id_Comb(2) = 4
                Id_Comb(3) = 5
                Id_Comb(4) = 8
                Id_Comb(5) = 9
            End If

        End If


        'INVILUPPO MOMENTI FLETTENTI
        Txt_Out_Input = ""


        ' Legend maps each shown id to its Comb_Description text, so the short "Comb_n" column
        ' headers can be read.
        Txt_Out_Input = Txt_Out_Input & "Legenda:" & vbCrLf
        For k = 1 To N_Comb
            Txt_Out_Input = Txt_Out_Input & "Comb_" & Id_Comb(k).ToString & " = " & _
                            Comb_Description(Id_Comb(k)) & vbCrLf
        Next

        Txt_Out_Input = Txt_Out_Input & vbCrLf
        Txt_Out_Input = Txt_Out_Input & "INVILUPPO DEI MOMENTI FLETTENTI" & vbCrLf

        ' Rule width is 8 + 8 for the x and Hsez columns, 10 per combination, and 10 + 10 for the
        ' min and max columns. With N_Comb = 3 this gives 16 + 30 + 20 = 66 characters, matching
        ' one data row.
        Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "=") & vbCrLf
        ' Header pieces are padded to the same widths as the data. "      x " and "    Hsez" are 8
        ' characters each, and "    Comb_" plus a single-digit id is 10 characters.
        Txt_Out_Input = Txt_Out_Input & "      x "
        Txt_Out_Input = Txt_Out_Input & "    Hsez"
        For k = 1 To N_Comb
            Txt_Out_Input = Txt_Out_Input & "    Comb_" & Id_Comb(k).ToString
        Next
        Txt_Out_Input = Txt_Out_Input & "      Mmin"
        Txt_Out_Input = Txt_Out_Input & "      Mmax"
        Txt_Out_Input = Txt_Out_Input & vbCrLf

        Txt_Out_Input = Txt_Out_Input & "     [m]     [m]"
        ' One unit label is written for each combination column plus the min and max columns,
        ' hence N_Comb + 2. Units 1, 2 and 3 give tm, kgm and kNm. Any other value leaves only the
        ' two [m] labels on this row.
        If Units = 1 Then
            For k6A = 1 To N_Comb + 2
                Txt_Out_Input = Txt_Out_Input & "      [tm]"
            Next
        End If
        If Units = 2 Then
            For k6A = 1 To N_Comb + 2
                Txt_Out_Input = Txt_Out_Input & "     [kgm]"
            Next
        End If
        If Units = 3 Then
            For k6A = 1 To N_Comb + 2
                Txt_Out_Input = Txt_Out_Input & "     [kNm]"
            Next
        End If
        Txt_Out_Input = Txt_Out_Input & vbCrLf


        ' A dashed rule separates the header from the data, and another closes the table, both
        ' using the same width as the "=" rule.
        Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "-") & vbCrLf

        ' Upper bound is inclusive, so N_Sezioni_Post + 1 rows are printed, starting at index 0.
        For i = 0 To N_Sezioni_Post

            ' The format always keeps two decimals and at least one integer digit. For example,
            ' 3.5 becomes "3.50" (or "3,50" under a comma locale), which is then left-padded to "
            ' 3.50". A value longer than 8 characters is not cut, so it widens its row.
            Txt_temp = Format(X_Sez_Post(i), "####0.00")
            If Len(Txt_temp) < 8 Then Txt_temp = StrDup(8 - Len(Txt_temp), " ") & Txt_temp
            ' Position Len - 2 is always the decimal separator, because exactly two digits follow
            ' it. Writing "." there makes the output use a dot whatever separator the current
            ' culture gives Format. With "    3,50", character 6 becomes ".".
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            ' Section height is printed as the difference Y2 - Y1 of the section's two bounding
            ' ordinates.
            Txt_temp = Format(Y2_Sez_Post(i) - Y1_Sez_Post(i), "####0.00")
            If Len(Txt_temp) < 8 Then Txt_temp = StrDup(8 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp


            For k = 1 To N_Comb

                ' c1 is the combination id, not the loop position. With the default list, k = 2
                ' reads column 4 of MOM_Sez_Post.
                c1 = Id_Comb(k)

                Txt_temp = Format(MOM_Sez_Post(i, c1), "######0.00")
                If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
                Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
                Txt_Out_Input = Txt_Out_Input & Txt_temp

            Next

            ' Min and max are read from precomputed arrays, not derived from the columns printed
            ' above, so they cover whatever combinations were used when those arrays were filled.
            Txt_temp = Format(MOM_Post_Min(i), "######0.00")
            If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            Txt_temp = Format(MOM_Post_Max(i), "######0.00")
            If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            Txt_Out_Input = Txt_Out_Input & vbCrLf
        Next

        Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "-") & vbCrLf


        Txt_Out_Input = Txt_Out_Input & vbCrLf
        Txt_Out_Input = Txt_Out_Input & vbCrLf


        'INVILUPPO DELLE FORZE NORMALI
        Txt_Out_Input = Txt_Out_Input & "INVILUPPO DELLE FORZE NORMALI" & vbCrLf

        ' Normal-force table uses the same column layout and widths as the moment table, so the
        ' same rule width applies.
        Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "=") & vbCrLf
        Txt_Out_Input = Txt_Out_Input & "      x "
        Txt_Out_Input = Txt_Out_Input & "    Hsez"
        For k = 1 To N_Comb
            Txt_Out_Input = Txt_Out_Input & "    Comb_" & Id_Comb(k).ToString
        Next
        Txt_Out_Input = Txt_Out_Input & "      Nmin"
        Txt_Out_Input = Txt_Out_Input & "      Nmax"
        Txt_Out_Input = Txt_Out_Input & vbCrLf

        Txt_Out_Input = Txt_Out_Input & "     [m]     [m]"
        ' Force labels replace the moment labels. Units 1, 2 and 3 give t, kg and kN, each padded
        ' to 10 characters.
        If Units = 1 Then
            For k6A = 1 To N_Comb + 2
                Txt_Out_Input = Txt_Out_Input & "       [t]"
            Next
        End If
        If Units = 2 Then
            For k6A = 1 To N_Comb + 2
                Txt_Out_Input = Txt_Out_Input & "      [kg]"
            Next
        End If
        If Units = 3 Then
            For k6A = 1 To N_Comb + 2
                Txt_Out_Input = Txt_Out_Input & "      [kN]"
            Next
        End If
        Txt_Out_Input = Txt_Out_Input & vbCrLf


        Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "-") & vbCrLf

        ' Rows cover the same section indices, with the same x and Hsez values as the moment
        ' table.
        For i = 0 To N_Sezioni_Post


            Txt_temp = Format(X_Sez_Post(i), "####0.00")
            If Len(Txt_temp) < 8 Then Txt_temp = StrDup(8 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            Txt_temp = Format(Y2_Sez_Post(i) - Y1_Sez_Post(i), "####0.00")
            If Len(Txt_temp) < 8 Then Txt_temp = StrDup(8 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            For k = 1 To N_Comb

                c1 = Id_Comb(k)

                ' Per-combination normal force, indexed by section and by combination id.
                Txt_temp = Format(NRM_Sez_Post(i, c1), "######0.00")
                If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
                Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
                Txt_Out_Input = Txt_Out_Input & Txt_temp

            Next

            Txt_temp = Format(NRM_Post_Min(i), "######0.00")
            If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            Txt_temp = Format(NRM_Post_Max(i), "######0.00")
            If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            Txt_Out_Input = Txt_Out_Input & vbCrLf
        Next

        Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "-") & vbCrLf

        Txt_Out_Input = Txt_Out_Input & vbCrLf
        Txt_Out_Input = Txt_Out_Input & vbCrLf


        'INVILUPPO DI FORZA DI TAGLO
        Txt_Out_Input = Txt_Out_Input & "INVILUPPO DELLE FORZE DI TAGLIO" & vbCrLf

        ' Shear table follows the same layout, with Tmin and Tmax as its last two columns and the
        ' same force units as the normal-force table.
        Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "=") & vbCrLf
        Txt_Out_Input = Txt_Out_Input & "      x "
        Txt_Out_Input = Txt_Out_Input & "    Hsez"
        For k = 1 To N_Comb
            Txt_Out_Input = Txt_Out_Input & "    Comb_" & Id_Comb(k).ToString
        Next
        Txt_Out_Input = Txt_Out_Input & "      Tmin"
        Txt_Out_Input = Txt_Out_Input & "      Tmax"
        Txt_Out_Input = Txt_Out_Input & vbCrLf

        Txt_Out_Input = Txt_Out_Input & "     [m]     [m]"
        If Units = 1 Then
            For k6A = 1 To N_Comb + 2
                Txt_Out_Input = Txt_Out_Input & "       [t]"
            Next
        End If
        If Units = 2 Then
            For k6A = 1 To N_Comb + 2
                Txt_Out_Input = Txt_Out_Input & "      [kg]"
            Next
        End If
        If Units = 3 Then
            For k6A = 1 To N_Comb + 2
                Txt_Out_Input = Txt_Out_Input & "      [kN]"
            Next
        End If
        Txt_Out_Input = Txt_Out_Input & vbCrLf


        Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "-") & vbCrLf

        For i = 0 To N_Sezioni_Post


            Txt_temp = Format(X_Sez_Post(i), "####0.00")
            If Len(Txt_temp) < 8 Then Txt_temp = StrDup(8 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            Txt_temp = Format(Y2_Sez_Post(i) - Y1_Sez_Post(i), "####0.00")
            If Len(Txt_temp) < 8 Then Txt_temp = StrDup(8 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp


            For k = 1 To N_Comb


                c1 = Id_Comb(k)

                ' Per-combination shear, indexed by section and by combination id.
                Txt_temp = Format(TGL_Sez_Post(i, c1), "######0.00")
                If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
                Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
                Txt_Out_Input = Txt_Out_Input & Txt_temp

            Next

            Txt_temp = Format(TGL_Post_Min(i), "######0.00")
            If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            Txt_temp = Format(TGL_Post_Max(i), "######0.00")
            If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            Txt_Out_Input = Txt_Out_Input & vbCrLf
        Next

        Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "-") & vbCrLf

        Txt_Out_Input = Txt_Out_Input & vbCrLf
        Txt_Out_Input = Txt_Out_Input & vbCrLf

        ' Result is the concatenation of the legend and the three tables, each table followed by
        ' two blank lines.
        Output_INVIL_MNT_Fondazione_Posteriore = Txt_Out_Input

    End Function


    ''' <summary>
    ''' Returns moment envelopes for single sections only. The first is the elevation section at
    ''' index N_Sez_Spiccato. The posterior and anterior sections follow, each at the last index of
    ''' its own arrays, and each only when its S_DenteM or S_Dente is nonzero beyond Tolleranza.
    ''' </summary>
    Function Scrivi_MAXMIN_MOM() As String


        Dim i As Integer, c1 As Integer, k As Integer, k6A As Integer
        Dim Txt_Out_Input As String
        Dim Txt_temp As String


        Dim N_Comb As Integer
        Dim Id_Comb(9) As Integer


        N_Comb = 3

        Id_Comb(1) = 1
        Id_Comb(2) = 4
        Id_Comb(3) = 5

        If Vedi_TUTTE_Comb_MNT = True Then

            If Normativa = "NTC08" And Approccio_Calcolo = 1 Then
                N_Comb = 7
                Id_Comb(1) = 1
                Id_Comb(2) = 2
                Id_Comb(3) = 3
                Id_Comb(4) = 4
                Id_Comb(5) = 5
                Id_Comb(6) = 6
                Id_Comb(7) = 7

            End If


            If Normativa = "NTC08" And Approccio_Calcolo = 2 Then
                N_Comb = 4
                Id_Comb(1) = 1
                Id_Comb(2) = 3
                Id_Comb(3) = 4
                Id_Comb(4) = 5

            End If

            ' For NTC18 this report includes id 3, giving six columns. The three-table report
            ' above shows five for the same case.
            If Normativa = "NTC18" Then
                N_Comb = 6
                Id_Comb(1) = 1
                Id_Comb(2) = 3
                Id_Comb(3) = 4
                Id_Comb(4) = 5
                Id_Comb(5) = 8
                Id_Comb(6) = 9
            End If

        End If

        'Valori e momenti

        Txt_Out_Input = ""

        ' Title and its "=" rule come before the legend here, and the rule uses the same 16 + 10 *
        ' N_Comb + 20 width as the tables.
        Txt_Out_Input = Txt_Out_Input & "INVILUPPI DEI MOMENTI FLETTENTI" & vbCrLf
        Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "=") & vbCrLf
        Txt_Out_Input = Txt_Out_Input & vbCrLf


        Txt_Out_Input = Txt_Out_Input & "Legenda:" & vbCrLf
        For k = 1 To N_Comb
            Txt_Out_Input = Txt_Out_Input & "Comb_" & Id_Comb(k).ToString & " = " & _
                            Comb_Description(Id_Comb(k)) & vbCrLf
        Next

        Txt_Out_Input = Txt_Out_Input & vbCrLf
        Txt_Out_Input = Txt_Out_Input & vbCrLf


        ' No "=" rule follows this subtitle. Each block here starts directly with its column
        ' headers.
        Txt_Out_Input = Txt_Out_Input & "ELEVAZIONE: SEZIONE ATTACCO SU FONDAZIONE" & vbCrLf
        Txt_Out_Input = Txt_Out_Input & vbCrLf


        Txt_Out_Input = Txt_Out_Input & "      y "
        Txt_Out_Input = Txt_Out_Input & "    Hsez"
        For k = 1 To N_Comb
            Txt_Out_Input = Txt_Out_Input & "    Comb_" & Id_Comb(k).ToString
        Next
        Txt_Out_Input = Txt_Out_Input & "      Mmin"
        Txt_Out_Input = Txt_Out_Input & "      Mmax"
        Txt_Out_Input = Txt_Out_Input & vbCrLf

        Txt_Out_Input = Txt_Out_Input & "     [m]     [m]"
        If Units = 1 Then
            For k6A = 1 To N_Comb + 2
                Txt_Out_Input = Txt_Out_Input & "      [tm]"
            Next
        End If
        If Units = 2 Then
            For k6A = 1 To N_Comb + 2
                Txt_Out_Input = Txt_Out_Input & "     [kgm]"
            Next
        End If
        If Units = 3 Then
            For k6A = 1 To N_Comb + 2
                Txt_Out_Input = Txt_Out_Input & "     [kNm]"
            Next
        End If
        Txt_Out_Input = Txt_Out_Input & vbCrLf


        Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "-") & vbCrLf

        ' A single row is printed for the section at N_Sez_Spiccato. The first column is labelled
        ' y and shows the section ordinate, while Hsez is the X2 - X1 difference, the axes being
        ' swapped compared with the foundation tables.
        i = N_Sez_Spiccato

        Txt_temp = Format(Y_Sez(i), "####0.00")
        If Len(Txt_temp) < 8 Then Txt_temp = StrDup(8 - Len(Txt_temp), " ") & Txt_temp
        Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
        Txt_Out_Input = Txt_Out_Input & Txt_temp

        ' Same pad-and-dot formatting as the foundation rows, applied here to the elevation
        ' section width.
        Txt_temp = Format(X2_Sez(i) - X1_Sez(i), "####0.00")
        If Len(Txt_temp) < 8 Then Txt_temp = StrDup(8 - Len(Txt_temp), " ") & Txt_temp
        Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
        Txt_Out_Input = Txt_Out_Input & Txt_temp

        For k = 1 To N_Comb

            c1 = Id_Comb(k)

            ' Elevation moments come from MOM_Sez, with the same id-based column lookup.
            Txt_temp = Format(MOM_Sez(i, c1), "######0.00")
            If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

        Next

        Txt_temp = Format(MOM_Elev_Min(i), "######0.00")
        If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
        Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
        Txt_Out_Input = Txt_Out_Input & Txt_temp

        Txt_temp = Format(MOM_Elev_Max(i), "######0.00")
        If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
        Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
        Txt_Out_Input = Txt_Out_Input & Txt_temp

        Txt_Out_Input = Txt_Out_Input & vbCrLf


        Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "-") & vbCrLf


        Txt_Out_Input = Txt_Out_Input & vbCrLf
        Txt_Out_Input = Txt_Out_Input & vbCrLf
        Txt_Out_Input = Txt_Out_Input & vbCrLf

        ' When S_DenteM is zero within Tolleranza, the whole posterior block is skipped and
        ' nothing is appended for it, not even blank lines.
        If System.Math.Abs(S_DenteM) <= Tolleranza Then
            'fondazione posteriore non presente
        Else

            Txt_Out_Input = Txt_Out_Input & "FONDAZIONE POSTERIORE: SEZIONE ATTACCO NELL'ELEVAZIONE" & vbCrLf
            Txt_Out_Input = Txt_Out_Input & vbCrLf

            Txt_Out_Input = Txt_Out_Input & "      x "
            Txt_Out_Input = Txt_Out_Input & "    Hsez"
            For k = 1 To N_Comb
                Txt_Out_Input = Txt_Out_Input & "    Comb_" & Id_Comb(k).ToString
            Next
            Txt_Out_Input = Txt_Out_Input & "      Mmin"
            Txt_Out_Input = Txt_Out_Input & "      Mmax"
            Txt_Out_Input = Txt_Out_Input & vbCrLf

            Txt_Out_Input = Txt_Out_Input & "     [m]     [m]"
            If Units = 1 Then
                For k6A = 1 To N_Comb + 2
                    Txt_Out_Input = Txt_Out_Input & "      [tm]"
                Next
            End If
            If Units = 2 Then
                For k6A = 1 To N_Comb + 2
                    Txt_Out_Input = Txt_Out_Input & "     [kgm]"
                Next
            End If
            If Units = 3 Then
                For k6A = 1 To N_Comb + 2
                    Txt_Out_Input = Txt_Out_Input & "     [kNm]"
                Next
            End If
            Txt_Out_Input = Txt_Out_Input & vbCrLf


            Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "-") & vbCrLf

            ' Only the last posterior section is shown. It is the same index as the final row of
            ' the loop in Output_INVIL_MNT_Fondazione_Posteriore, so the values shown there and
            ' here match.
            i = N_Sezioni_Post

            Txt_temp = Format(X_Sez_Post(i), "####0.00")
            If Len(Txt_temp) < 8 Then Txt_temp = StrDup(8 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            Txt_temp = Format(Y2_Sez_Post(i) - Y1_Sez_Post(i), "####0.00")
            If Len(Txt_temp) < 8 Then Txt_temp = StrDup(8 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            For k = 1 To N_Comb

                c1 = Id_Comb(k)

                Txt_temp = Format(MOM_Sez_Post(i, c1), "######0.00")
                If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
                Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
                Txt_Out_Input = Txt_Out_Input & Txt_temp

            Next

            Txt_temp = Format(MOM_Post_Min(i), "######0.00")
            If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            Txt_temp = Format(MOM_Post_Max(i), "######0.00")
            If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            Txt_Out_Input = Txt_Out_Input & vbCrLf


            Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "-") & vbCrLf

            Txt_Out_Input = Txt_Out_Input & vbCrLf
            Txt_Out_Input = Txt_Out_Input & vbCrLf
            Txt_Out_Input = Txt_Out_Input & vbCrLf

        End If

        ' Anterior block depends on S_Dente in the same way the posterior block depends on
        ' S_DenteM.
        If System.Math.Abs(S_Dente) <= Tolleranza Then
            'fondazione anteriore non presente
        Else

            Txt_Out_Input = Txt_Out_Input & "FONDAZIONE ANTERIORE: SEZIONE ATTACCO NELL'ELEVAZIONE" & vbCrLf
            Txt_Out_Input = Txt_Out_Input & vbCrLf


            Txt_Out_Input = Txt_Out_Input & "      x "
            Txt_Out_Input = Txt_Out_Input & "    Hsez"
            For k = 1 To N_Comb
                Txt_Out_Input = Txt_Out_Input & "    Comb_" & Id_Comb(k).ToString
            Next
            Txt_Out_Input = Txt_Out_Input & "      Mmin"
            Txt_Out_Input = Txt_Out_Input & "      Mmax"
            Txt_Out_Input = Txt_Out_Input & vbCrLf

            Txt_Out_Input = Txt_Out_Input & "     [m]     [m]"
            If Units = 1 Then
                For k6A = 1 To N_Comb + 2
                    Txt_Out_Input = Txt_Out_Input & "      [tm]"
                Next
            End If
            If Units = 2 Then
                For k6A = 1 To N_Comb + 2
                    Txt_Out_Input = Txt_Out_Input & "     [kgm]"
                Next
            End If
            If Units = 3 Then
                For k6A = 1 To N_Comb + 2
                    Txt_Out_Input = Txt_Out_Input & "     [kNm]"
                Next
            End If
            Txt_Out_Input = Txt_Out_Input & vbCrLf


            Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "-") & vbCrLf

            ' Uses the last anterior index with the _Ant arrays, following the same row layout as
            ' the posterior block.
            i = N_Sezioni_Ant

            Txt_temp = Format(X_Sez_Ant(i), "####0.00")
            If Len(Txt_temp) < 8 Then Txt_temp = StrDup(8 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            Txt_temp = Format(Y2_Sez_Ant(i) - Y1_Sez_Ant(i), "####0.00")
            If Len(Txt_temp) < 8 Then Txt_temp = StrDup(8 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            For k = 1 To N_Comb

                c1 = Id_Comb(k)

                Txt_temp = Format(MOM_Sez_Ant(i, c1), "######0.00")
                If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
                Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
                Txt_Out_Input = Txt_Out_Input & Txt_temp

            Next

            Txt_temp = Format(MOM_Ant_Min(i), "######0.00")
            If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            Txt_temp = Format(MOM_Ant_Max(i), "######0.00")
            If Len(Txt_temp) < 10 Then Txt_temp = StrDup(10 - Len(Txt_temp), " ") & Txt_temp
            Mid(Txt_temp, Len(Txt_temp) - 2, 1) = "."
            Txt_Out_Input = Txt_Out_Input & Txt_temp

            Txt_Out_Input = Txt_Out_Input & vbCrLf

            Txt_Out_Input = Txt_Out_Input & StrDup(16 + N_Comb * 10 + 20, "-") & vbCrLf

            Txt_Out_Input = Txt_Out_Input & vbCrLf
            Txt_Out_Input = Txt_Out_Input & vbCrLf
            Txt_Out_Input = Txt_Out_Input & vbCrLf

        End If

        ' Blocks are concatenated in a fixed order: elevation, then posterior, then anterior, each
        ' followed by three blank lines when present.
        Scrivi_MAXMIN_MOM = Txt_Out_Input

    End Function


End Module
