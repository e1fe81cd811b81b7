' Builds plain-text report sections that list bending moment, normal force and shear section by
' section, reading every value from module-level arrays that are filled elsewhere. The header
' functions return section titles. Output_MNT_Elevazione and Output_MNT_Fondazione_Anteriore print
' one load combination as a fixed-width table, and Output_INVIL_MNT_Elevazione prints three
' envelope tables across a selected set of combinations. Every numeric cell is formatted with a
' fixed pattern, left-padded with spaces to a fixed width, and then has its decimal separator
' overwritten with a period, so the columns line up whatever separator the current culture uses.
' Each function only builds and returns a string.
Partial Module Module4_Dettagli

    ''' <summary>
    ''' Returns the elevation title block: three blank lines to separate it from earlier output,
    ''' then the title, an underline of "=" characters and one trailing blank line.
    ''' </summary>
    Function Scrivi_Intestazione_MNT() As String
        Dim OutStr As String = ""

        OutStr += vbCrLf
        OutStr += vbCrLf
        OutStr += vbCrLf
        OutStr += "CARATTERISTICHE DI SOLLECITAZIONE LUNGO L'ELEVAZIONE" + vbCrLf
        OutStr += "============================================================" + vbCrLf
        OutStr += vbCrLf

        Return OutStr
    End Function

    ''' <summary>
    ''' Uses the same layout as the elevation title block, for the front foundation.
    ''' </summary>
    Function Scrivi_Intestazione_MNT_Anteriore() As String
        Dim OutStr As String = ""

        OutStr += vbCrLf
        OutStr += vbCrLf
        OutStr += vbCrLf
        OutStr += "CARATTERISTICHE DI SOLLECITAZIONE LUNGO LA FONDAZIONE ANTERIORE" + vbCrLf
        OutStr += "===============================================================" + vbCrLf
        OutStr += vbCrLf

        Return OutStr
    End Function

    ''' <summary>
    ''' Uses the same layout again, for the rear foundation title.
    ''' </summary>
    Function Scrivi_Intestazione_MNT_Posteriore() As String
        Dim OutStr As String = ""

        OutStr += vbCrLf
        OutStr += vbCrLf
        OutStr += vbCrLf
        OutStr += "CARATTERISTICHE DI SOLLECITAZIONE LUNGO LA FONDAZIONE POSTERIORE" + vbCrLf
        OutStr += "================================================================" + vbCrLf
        OutStr += vbCrLf

        Return OutStr
    End Function

    ''' <summary>
    ''' Prints the table for the single load combination NC, with one row per elevation section from
    ''' index 0 through N_Tot_Sezioni inclusive, reading column NC of MOM_Sez, N_Sez and TGL_Sez. NC
    ''' is used directly as the second array index and as the key into Comb_Description, so it must
    ''' be a valid combination number for all of them.
    ''' </summary>
    Function Output_MNT_Elevazione(ByVal NC As Integer) As String
        Dim OutStr As String

        Dim i As Integer
        Dim k As Integer
        Dim ss As String

        k = NC

        OutStr = ""
        OutStr += "COMBINAZIONE DI CARICO N. " + Format(k, "#") + ": " + Comb_Description(k) + vbCrLf
        OutStr += "=====================================================" + vbCrLf
        OutStr += "      y     Hsez       M         N         T     " + vbCrLf
        ' Only Units values 1, 2 and 3 produce a units row. Any other value leaves the table
        ' without a units line but otherwise unchanged.
        If Units = 1 Then
            OutStr += "     [m]     [m]      [tm]      [t]       [t]    " + vbCrLf
        End If
        If Units = 2 Then
            OutStr += "     [m]     [m]     [kgm]      [kg]      [kg]   " + vbCrLf
        End If
        If Units = 3 Then
            OutStr += "     [m]     [m]     [kNm]      [kN]      [kN]   " + vbCrLf
        End If
        OutStr += "-----------------------------------------------------" + vbCrLf

        For i = 0 To N_Tot_Sezioni                          'ciclo sulle sezioni

            ' Every value cell is formatted the same way. Format gives at least one integer digit
            ' and exactly two decimals, padding brings the text to 8 characters, and the character
            ' third from the right (the decimal separator) is replaced with a period. Example: 1.5
            ' formats as "1,50" under a comma culture, becomes "    1,50" after padding, and
            ' position 6 turns into "." to give "    1.50". A value needing more than 8 characters
            ' is not truncated, so it widens the row and shifts the later columns.
            ss = Format(Y_Sez(i), "####0.00")               'quota
            If Len(ss) < 8 Then ss = StrDup(8 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            ' Section thickness is the horizontal extent, X2_Sez minus X1_Sez, at that height.
            ss = Format(X2_Sez(i) - X1_Sez(i), "####0.00")  'spessore elevazione
            If Len(ss) < 8 Then ss = StrDup(8 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            ' Force columns use 10-character cells, matching the 10-character unit labels in the
            ' header rows.
            ss = Format(MOM_Sez(i, k), "######0.00")        'momento
            If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            ss = Format(N_Sez(i, k), "######0.00")        'forza normale
            If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            ss = Format(TGL_Sez(i, k), "######0.00")        'taglio
            If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            OutStr += vbCrLf

        Next i
        OutStr += "-----------------------------------------------------" + vbCrLf
        OutStr += vbCrLf
        OutStr += vbCrLf

        Return OutStr
    End Function

    ''' <summary>
    ''' Prints three envelope tables for the elevation: moment, normal force and shear. Each row
    ''' shows the section height and thickness, the value for each selected combination, and then
    ''' the minimum and maximum for that section. The minimum and maximum are read from their own
    ''' arrays, not computed from the columns printed beside them.
    ''' </summary>
    Function Output_INVIL_MNT_Elevazione() As String
        Dim OutStr As String
        Dim Nix As Integer

        Dim i As Integer
        Dim k As Integer
        Dim ss As String
        Dim Num_Comb As Integer
        Dim Nc As Integer
        ' Slots 1 to Num_Comb hold the combination numbers to print. Slot 0 is never read, and
        ' entries above Num_Comb are ignored. Num_Comb must not exceed 9, the array's upper bound.
        Dim N_Comb_MNT_Elev(9) As Integer

        'vettore delle combinazioni da stampare
        Num_Comb = 3
        ' This default set (combinations 1, 4 and 5) stays in force when Vedi_TUTTE_Comb_MNT is
        ' False or when no branch below matches Normativa and Approccio_Calcolo.
        N_Comb_MNT_Elev(1) = 1
        N_Comb_MNT_Elev(2) = 4
        N_Comb_MNT_Elev(3) = 5

        ' A matching branch overwrites both the count and the list. At most one branch can match,
        ' because each tests a distinct standard and approach pair.
        If Vedi_TUTTE_Comb_MNT = True Then
            If Normativa = "NTC08" And Approccio_Calcolo = 1 Then   '2008 approccio 1
                Num_Comb = 7
                N_Comb_MNT_Elev(1) = 1                              '"SLU STR - A1 M1 R3";
                N_Comb_MNT_Elev(2) = 2                              '"SLU STR - A2 M2 R3";
                N_Comb_MNT_Elev(3) = 3                              '"SLE QP";
                N_Comb_MNT_Elev(4) = 4                              '"SLE F";
                N_Comb_MNT_Elev(5) = 5                              '"SLE C";
                N_Comb_MNT_Elev(6) = 6                              '"SLU GEO/EQU";
                N_Comb_MNT_Elev(7) = 7                              '"SLU BIL BASE";
            End If

            If Normativa = "NTC08" And Approccio_Calcolo = 2 Then   '2008 approccio 2
                Num_Comb = 4
                N_Comb_MNT_Elev(1) = 1                              '"SLU STR - A1 + M1 + R3";
                N_Comb_MNT_Elev(2) = 3                              '"SLE";
                N_Comb_MNT_Elev(3) = 4                              '"SLU - GEO/EQU";
                N_Comb_MNT_Elev(4) = 5                              '"SLU - BIL BASE";
            End If

            If Normativa = "NTC18" Then                             '2018
                Num_Comb = 5
                N_Comb_MNT_Elev(1) = 1                              'SLU STR - A1 + M1 + R3
                N_Comb_MNT_Elev(2) = 4                              'SLE QP
                N_Comb_MNT_Elev(3) = 5                              'SLE F
                N_Comb_MNT_Elev(4) = 8                              'SLU GEO/EQU
                N_Comb_MNT_Elev(5) = 9                              'SLU BIL BASE
            End If

        End If

        OutStr = ""
        OutStr += "Legenda:" + vbCrLf
        ' The legend maps each column label Comb_n to its description, so the column headers
        ' themselves can stay short.
        For Nc = 1 To Num_Comb
            OutStr += "Comb_" + N_Comb_MNT_Elev(Nc).ToString() + " = " + Comb_Description(N_Comb_MNT_Elev(Nc)) + vbCrLf
        Next Nc
        OutStr += vbCrLf

        OutStr += "INVILUPPO DEI MOMENTI FLETTENTI" + vbCrLf
        ' The rule is 16 characters for the y and Hsez columns, 10 per combination and 20 for the
        ' min and max columns, matching the data row widths. With Num_Comb = 3 the rule is 16 + 30
        ' + 20 = 66 characters long.
        OutStr += "================" : For Nc = 1 To Num_Comb : OutStr += "==========" : Next Nc : OutStr += "====================" + vbCrLf
        ' Each combination label is four spaces, "Comb_" and the number. For a one-digit number
        ' that makes 10 characters, so the label sits over its data column; a two-digit number
        ' would push it one character to the right.
        OutStr += "      y " : OutStr += "    Hsez" : For Nc = 1 To Num_Comb : OutStr += "    Comb_" + N_Comb_MNT_Elev(Nc).ToString() : Next Nc : OutStr += "      Mmin" : OutStr += "      Mmax" + vbCrLf
        ' Num_Comb + 2 unit labels are written: one per combination plus one each for the min and
        ' max columns.
        OutStr += "     [m]     [m]" : If Units = 1 Then : For Nix = 1 To Num_Comb + 2 : OutStr += "      [tm]" : Next Nix : End If : If Units = 2 Then : For Nix = 1 To Num_Comb + 2 : OutStr += "     [kgm]" : Next Nix : End If : If Units = 3 Then : For Nix = 1 To Num_Comb + 2 : OutStr += "     [kNm]" : Next Nix : End If : OutStr += vbCrLf
        OutStr += "----------------" : For Nc = 1 To Num_Comb : OutStr += "----------" : Next Nc : OutStr += "--------------------" + vbCrLf

        For i = 0 To N_Tot_Sezioni                          'ciclo sulle sezioni

            ss = Format(Y_Sez(i), "####0.00")               'quota
            If Len(ss) < 8 Then ss = StrDup(8 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            ss = Format(X2_Sez(i) - X1_Sez(i), "####0.00")  'spessore elevazione
            If Len(ss) < 8 Then ss = StrDup(8 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            ' k maps the column position Nc to the actual combination number, so MOM_Sez is read
            ' at the selected combination rather than at Nc. Example: with the default set, column
            ' 2 reads MOM_Sez(i, 4).
            For Nc = 1 To Num_Comb
                k = N_Comb_MNT_Elev(Nc)
                ss = Format(MOM_Sez(i, k), "######0.00")        'momento
                If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
                Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss
            Next Nc

            ' The minimum and maximum come from MOM_Elev_Min and MOM_Elev_Max for section i.
            ss = Format(MOM_Elev_Min(i), "######0.00")        'momento
            If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss
            ss = Format(MOM_Elev_Max(i), "######0.00")        'momento
            If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            OutStr += vbCrLf

        Next i
        OutStr += "----------------" : For Nc = 1 To Num_Comb : OutStr += "----------" : Next Nc : OutStr += "--------------------" + vbCrLf

        OutStr += vbCrLf
        OutStr += vbCrLf

        ' The normal-force and shear tables repeat the moment table's layout and combination list.
        ' Only the source arrays and the unit labels change, and N and T share the same force unit
        ' labels.
        OutStr += "INVILUPPO DELLE FORZE NORMALI" + vbCrLf
        OutStr += "================" : For Nc = 1 To Num_Comb : OutStr += "==========" : Next Nc : OutStr += "====================" + vbCrLf
        OutStr += "      y " : OutStr += "    Hsez" : For Nc = 1 To Num_Comb : OutStr += "    Comb_" + N_Comb_MNT_Elev(Nc).ToString() : Next Nc : OutStr += "      Nmin" : OutStr += "      Nmax" + vbCrLf
        OutStr += "     [m]     [m]" : If Units = 1 Then : For Nix = 1 To Num_Comb + 2 : OutStr += "       [t]" : Next Nix : End If : If Units = 2 Then : For Nix = 1 To Num_Comb + 2 : OutStr += "      [kg]" : Next Nix : End If : If Units = 3 Then : For Nix = 1 To Num_Comb + 2 : OutStr += "      [kN]" : Next Nix : End If : OutStr += vbCrLf
        OutStr += "----------------" : For Nc = 1 To Num_Comb : OutStr += "----------" : Next Nc : OutStr += "--------------------" + vbCrLf

        For i = 0 To N_Tot_Sezioni                          'ciclo sulle sezioni

            ss = Format(Y_Sez(i), "####0.00")               'quota
            If Len(ss) < 8 Then ss = StrDup(8 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            ss = Format(X2_Sez(i) - X1_Sez(i), "####0.00")  'spessore elevazione
            If Len(ss) < 8 Then ss = StrDup(8 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            For Nc = 1 To Num_Comb
                k = N_Comb_MNT_Elev(Nc)
                ss = Format(N_Sez(i, k), "######0.00")        'forza normale
                If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
                Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss
            Next Nc

            ss = Format(NRM_Elev_Min(i), "######0.00")        'forza normale
            If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss
            ss = Format(NRM_Elev_Max(i), "######0.00")        'forza normale
            If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            OutStr += vbCrLf

        Next i
        OutStr += "----------------" : For Nc = 1 To Num_Comb : OutStr += "----------" : Next Nc : OutStr += "--------------------" + vbCrLf

        OutStr += vbCrLf
        OutStr += vbCrLf

        OutStr += "INVILUPPO DELLE FORZE DI TAGLIO" + vbCrLf
        OutStr += "================" : For Nc = 1 To Num_Comb : OutStr += "==========" : Next Nc : OutStr += "====================" + vbCrLf
        OutStr += "      y " : OutStr += "    Hsez" : For Nc = 1 To Num_Comb : OutStr += "    Comb_" + N_Comb_MNT_Elev(Nc).ToString() : Next Nc : OutStr += "      Tmin" : OutStr += "      Tmax" + vbCrLf
        OutStr += "     [m]     [m]" : If Units = 1 Then : For Nix = 1 To Num_Comb + 2 : OutStr += "       [t]" : Next Nix : End If : If Units = 2 Then : For Nix = 1 To Num_Comb + 2 : OutStr += "      [kg]" : Next Nix : End If : If Units = 3 Then : For Nix = 1 To Num_Comb + 2 : OutStr += "      [kN]" : Next Nix : End If : OutStr += vbCrLf
        OutStr += "----------------" : For Nc = 1 To Num_Comb : OutStr += "----------" : Next Nc : OutStr += "--------------------" + vbCrLf

        For i = 0 To N_Tot_Sezioni                          'ciclo sulle sezioni

            ss = Format(Y_Sez(i), "####0.00")               'quota
            If Len(ss) < 8 Then ss = StrDup(8 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            ss = Format(X2_Sez(i) - X1_Sez(i), "####0.00")  'spessore elevazione
            If Len(ss) < 8 Then ss = StrDup(8 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            For Nc = 1 To Num_Comb
                k = N_Comb_MNT_Elev(Nc)
                ss = Format(TGL_Sez(i, k), "######0.00")        'taglio
                If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
                Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss
            Next Nc

            ss = Format(TGL_Elev_Min(i), "######0.00")        'taglio
            If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss
            ss = Format(TGL_Elev_Max(i), "######0.00")        'taglio
            If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            OutStr += vbCrLf

        Next i
        OutStr += "----------------" : For Nc = 1 To Num_Comb : OutStr += "----------" : Next Nc : OutStr += "--------------------" + vbCrLf
        OutStr += vbCrLf
        OutStr += vbCrLf


        Return OutStr
    End Function

    ''' <summary>
    ''' Builds the same table as Output_MNT_Elevazione, but for the front foundation. Rows run over
    ''' sections 0 through N_Sezioni_Ant, and the first column is the abscissa x instead of the
    ''' height y.
    ''' </summary>
    Function Output_MNT_Fondazione_Anteriore(ByVal NC As Integer) As String
        Dim OutStr As String

        Dim i As Integer
        Dim k As Integer
        Dim ss As String

        k = NC

        OutStr = ""
        OutStr += "COMBINAZIONE DI CARICO N. " + Format(k, "#") + ": " + Comb_Description(k) + vbCrLf
        OutStr += "=====================================================" + vbCrLf
        OutStr += "      x     Hsez       M         N         T     " + vbCrLf
        If Units = 1 Then
            OutStr += "     [m]     [m]      [tm]      [t]       [t]    " + vbCrLf
        End If
        If Units = 2 Then
            OutStr += "     [m]     [m]     [kgm]      [kg]      [kg]   " + vbCrLf
        End If
        If Units = 3 Then
            OutStr += "     [m]     [m]     [kNm]      [kN]      [kN]   " + vbCrLf
        End If
        OutStr += "-----------------------------------------------------" + vbCrLf


        For i = 0 To N_Sezioni_Ant                          'ciclo sulle sezioni

            ss = Format(X_Sez_Ant(i), "####0.00")               'ascissa
            If Len(ss) < 8 Then ss = StrDup(8 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            ' Foundation thickness is vertical, Y2_Sez_Ant minus Y1_Sez_Ant, unlike the horizontal
            ' thickness used for the elevation.
            ss = Format(Y2_Sez_Ant(i) - Y1_Sez_Ant(i), "####0.00")  'spessore fondazione
            If Len(ss) < 8 Then ss = StrDup(8 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            ss = Format(MOM_Sez_Ant(i, k), "######0.00")        'momento
            If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            ss = Format(NRM_Sez_Ant(i, k), "######0.00")        'forza normale
            If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            ss = Format(TGL_Sez_Ant(i, k), "######0.00")        'taglio
            If Len(ss) < 10 Then ss = StrDup(10 - Len(ss), " ") + ss
            Mid(ss, Len(ss) - 2, 1) = "." : OutStr += ss

            OutStr += vbCrLf

        Next i
        ' The closing rule and two blank lines separate this table from whatever output follows
        ' it.
        OutStr += "-----------------------------------------------------" + vbCrLf
        OutStr += vbCrLf
        OutStr += vbCrLf

        Return OutStr
    End Function

End Module
