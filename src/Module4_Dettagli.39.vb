' Builds fixed-width text reports of internal forces for the foundation sections. The first
' function prints three envelope tables for the front sections: bending moment, normal force and
' shear. It chooses which load combinations to show as columns from global settings, and each row
' ends with precomputed minimum and maximum values. The second function prints one table with M, N
' and T for a single combination on the rear sections. Both functions only read module-level
' arrays, so those arrays must be filled before either is called, and Units must be 1, 2 or 3 for
' unit labels to appear.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Data.OleDb

Partial Module Module4_Dettagli

    Public Function Output_INVIL_MNT_Fondazione_Anteriore() As String


        'INVILUPPO dei momenti flettenti

        Dim s, t As String
        Dim c, r As Integer
        Dim i As Integer
        ' These defaults give three columns, combinations 1, 4 and 5, used whenever
        ' Vedi_TUTTE_Comb_MNT is not True. Index 0 of v is never used, and v holds up to index 9.
        Dim NComb As Integer = 3
        Dim v(9) As Integer
        v(1) = 1
        v(2) = 4
        v(3) = 5


        ' If the flag is True but no branch below matches, for example an unrecognized Normativa,
        ' the three default columns stay in place.
        If Vedi_TUTTE_Comb_MNT = True Then

            If Normativa = "NTC08" And Approccio_Calcolo = 1 Then
                NComb = 7
                v(1) = 1
                v(2) = 2
                v(3) = 3
                v(4) = 4
                v(5) = 5
                v(6) = 6
                v(7) = 7
            End If

            ' NTC08 with approach 2 shows combinations 1, 3, 4 and 5, skipping combination 2.
            If Normativa = "NTC08" And Approccio_Calcolo = 2 Then
                NComb = 4
                v(1) = 1
                v(2) = 3
                v(3) = 4
                v(4) = 5
            End If

            If Normativa = "NTC18" Then
                NComb = 5
                v(1) = 1
                v(2) = 4
                v(3) = 5
                v(4) = 8
                v(5) = 9
            End If

        End If


        s = ""
        s = s & "Legenda:" & vbCrLf

        ' The legend prints one line per selected combination, in the order of v, such as "Comb_4
        ' = " followed by its description.
        For i = 1 To NComb

            s = s & "Comb_" & v(i).ToString & " = " & Comb_Description(v(i)) & vbCrLf

        Next i

        s = s & vbCrLf

        s = s & "INVILUPPO DEI MOMENTI FLETTENTI" & vbCrLf
        ' Rule widths match the data layout: 16 characters for the x and Hsez columns, 10 per
        ' combination, and 20 for the min and max columns. With NComb = 3 that is 16 + 30 + 20 =
        ' 66 characters.
        s = s & "================" : For i = 1 To NComb : s = s & "==========" : Next i : s = s & "====================" & vbCrLf
        s = s & "      x " : s = s & "    Hsez" : For i = 1 To NComb : s = s & "    Comb_" & v(i).ToString : Next i : s = s & "      Mmin" : s = s & "      Mmax" : s = s & vbCrLf
        ' This prints NComb + 2 unit labels, one for each combination plus min and max. If Units
        ' is not 1, 2 or 3, only the [m] labels appear and the header no longer lines up.
        s = s & "     [m]     [m]" : If Units = 1 Then : For i = 1 To NComb + 2 : s = s & "      [tm]" : Next i : End If : If Units = 2 Then : For i = 1 To NComb + 2 : s = s & "     [kgm]" : Next i : End If : If Units = 3 Then : For i = 1 To NComb + 2 : s = s & "     [kNm]" : Next i : End If : s = s & vbCrLf
        s = s & "----------------" : For i = 1 To NComb : s = s & "----------" : Next i : s = s & "--------------------" & vbCrLf


        ' The loop includes both ends, so the table has N_Sezioni_Ant + 1 rows, starting at
        ' section 0.
        For r = 0 To N_Sezioni_Ant

            ' Format follows the current culture, so the decimal separator may be a comma. The Mid
            ' assignment overwrites the third character from the end with a period. For example,
            ' 3.5 in a comma locale becomes "3,50", is padded to "    3,50", and ends up as "
            ' 3.50". A value longer than 8 characters is not padded and widens the row.
            t = Format(X_Sez_Ant(r), "####0.00")
            If Len(t) < 8 Then t = StrDup(8 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t
            ' Section height is the difference between the Y2 and Y1 coordinates of the section.
            t = Format(Y2_Sez_Ant(r) - Y1_Sez_Ant(r), "####0.00")
            If Len(t) < 8 Then t = StrDup(8 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t

            For i = 1 To NComb
                ' c maps the display column to its combination index in the second dimension of
                ' the result array.
                c = v(i)
                t = Format(MOM_Sez_Ant(r, c), "######0.00")
                If Len(t) < 10 Then t = StrDup(10 - Len(t), " ") + t
                Mid(t, Len(t) - 2, 1) = "." : s = s & t

            Next i

            ' Min and max come from their own arrays, not from the columns printed above. They
            ' therefore do not change when a different set of combinations is shown.
            t = Format(MOM_Ant_Min(r), "######0.00")
            If Len(t) < 10 Then t = StrDup(10 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t
            t = Format(MOM_Ant_Max(r), "######0.00")
            If Len(t) < 10 Then t = StrDup(10 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t

            s = s & vbCrLf

        Next r

        s = s & "----------------" : For i = 1 To NComb : s = s & "----------" : Next i : s = s & "--------------------" & vbCrLf

        s = s & vbCrLf
        s = s & vbCrLf


        'INVILUPPO delle forze normali

        s = s & "INVILUPPO DELLE FORZE NORMALI" & vbCrLf
        ' The normal force table reuses the moment table layout; only the column titles and force
        ' units differ.
        s = s & "================" : For i = 1 To NComb : s = s & "==========" : Next i : s = s & "====================" & vbCrLf
        s = s & "      x " : s = s & "    Hsez" : For i = 1 To NComb : s = s & "    Comb_" & v(i).ToString : Next i : s = s & "      Nmin" : s = s & "      Nmax" & vbCrLf
        s = s & "     [m]     [m]" : If Units = 1 Then : For i = 1 To NComb + 2 : s = s & "       [t]" : Next i : End If : If Units = 2 Then : For i = 1 To NComb + 2 : s = s & "      [kg]" : Next i : End If : If Units = 3 Then : For i = 1 To NComb + 2 : s = s & "      [kN]" : Next i : End If : s = s & vbCrLf
        s = s & "----------------" : For i = 1 To NComb : s = s & "----------" : Next i : s = s & "--------------------" & vbCrLf


        ' The rows are the same front sections, in the same order, as the moment table.
        For r = 0 To N_Sezioni_Ant

            t = Format(X_Sez_Ant(r), "####0.00")
            If Len(t) < 8 Then t = StrDup(8 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t
            t = Format(Y2_Sez_Ant(r) - Y1_Sez_Ant(r), "####0.00")
            If Len(t) < 8 Then t = StrDup(8 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t

            For i = 1 To NComb
                c = v(i)
                t = Format(NRM_Sez_Ant(r, c), "######0.00")
                If Len(t) < 10 Then t = StrDup(10 - Len(t), " ") + t
                Mid(t, Len(t) - 2, 1) = "." : s = s & t

            Next i

            t = Format(NRM_Ant_Min(r), "######0.00")
            If Len(t) < 10 Then t = StrDup(10 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t
            t = Format(NRM_Ant_Max(r), "######0.00")
            If Len(t) < 10 Then t = StrDup(10 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t

            s = s & vbCrLf

        Next r

        s = s & "----------------" : For i = 1 To NComb : s = s & "----------" : Next i : s = s & "--------------------" & vbCrLf

        s = s & vbCrLf
        s = s & vbCrLf


        'INVILUPPO delle forze taglianti

        s = s & "INVILUPPO DELLE FORZE DI TAGLIO" & vbCrLf
        ' The shear table follows the same layout, with shear in the per-combination, min and max
        ' columns.
        s = s & "================" : For i = 1 To NComb : s = s & "==========" : Next i : s = s & "====================" & vbCrLf
        s = s & "      x " : s = s & "    Hsez" : For i = 1 To NComb : s = s & "    Comb_" & v(i).ToString : Next i : s = s & "      Tmin" : s = s & "      Tmax" & vbCrLf
        s = s & "     [m]     [m]" : If Units = 1 Then : For i = 1 To NComb + 2 : s = s & "       [t]" : Next i : End If : If Units = 2 Then : For i = 1 To NComb + 2 : s = s & "      [kg]" : Next i : End If : If Units = 3 Then : For i = 1 To NComb + 2 : s = s & "      [kN]" : Next i : End If : s = s & vbCrLf
        s = s & "----------------" : For i = 1 To NComb : s = s & "----------" : Next i : s = s & "--------------------" & vbCrLf


        For r = 0 To N_Sezioni_Ant

            t = Format(X_Sez_Ant(r), "####0.00")
            If Len(t) < 8 Then t = StrDup(8 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t
            t = Format(Y2_Sez_Ant(r) - Y1_Sez_Ant(r), "####0.00")
            If Len(t) < 8 Then t = StrDup(8 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t

            For i = 1 To NComb
                c = v(i)
                t = Format(TGL_Sez_Ant(r, c), "######0.00")
                If Len(t) < 10 Then t = StrDup(10 - Len(t), " ") + t
                Mid(t, Len(t) - 2, 1) = "." : s = s & t

            Next i

            t = Format(TGL_Ant_Min(r), "######0.00")
            If Len(t) < 10 Then t = StrDup(10 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t
            t = Format(TGL_Ant_Max(r), "######0.00")
            If Len(t) < 10 Then t = StrDup(10 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t

            s = s & vbCrLf

        Next r

        s = s & "----------------" : For i = 1 To NComb : s = s & "----------" : Next i : s = s & "--------------------" & vbCrLf

        s = s & vbCrLf
        s = s & vbCrLf

        ' The three tables are returned as one string, in the order moment, normal force, shear.
        Output_INVIL_MNT_Fondazione_Anteriore = s

    End Function
    ''' <summary>
    ''' NC is used directly as the combination index, both for the title description and for the
    ''' second dimension of the rear result arrays.
    ''' </summary>
    Public Function Output_MNT_Fondazione_Posteriore(ByVal NC As Integer) As String

        ''COMBINAZIONE DI CARICO

        Dim s, t As String
        Dim r As Integer
        Dim c As Integer = NC

        ' The "#" format prints nothing for a combination number of zero.
        s = "" : s = s & "COMBINAZIONE DI CARICO N. " & Format(c, "#") & ": " & Comb_Description(c) & vbCrLf
        s = s & "=====================================================" & vbCrLf
        ' The columns are 8 characters each for x and Hsez, then 10 each for M, N and T, for 46
        ' characters of data. The rules are drawn slightly wider.
        s = s & "      x     Hsez       M         N         T     " & vbCrLf
        ' Each of the three Units cases writes its own unit row; for any other value the unit row
        ' is omitted entirely.
        If Units = 1 Then : s = s & "     [m]     [m]      [tm]      [t]       [t]    " & vbCrLf : End If
        If Units = 2 Then : s = s & "     [m]     [m]     [kgm]      [kg]      [kg]   " & vbCrLf : End If
        If Units = 3 Then : s = s & "     [m]     [m]     [kNm]      [kN]      [kN]   " & vbCrLf : End If
        s = s & "-----------------------------------------------------" & vbCrLf


        ' Rear sections are listed from the highest index down to 0, the reverse of the
        ' front-section loops.
        For r = N_Sezioni_Post To 0 Step -1

            ' Each cell uses the same pad-and-force-period formatting as the envelope tables, with
            ' width 8 for geometry and 10 for forces.
            t = Format(X_Sez_Post(r), "####0.00")
            If Len(t) < 8 Then t = StrDup(8 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t
            t = Format(Y2_Sez_Post(r) - Y1_Sez_Post(r), "####0.00")
            If Len(t) < 8 Then t = StrDup(8 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t

            ' All three force values come from the same combination column c, so a row shows M, N
            ' and T for one load case.
            t = Format(MOM_Sez_Post(r, c), "######0.00")
            If Len(t) < 10 Then t = StrDup(10 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t

            t = Format(NRM_Sez_Post(r, c), "######0.00")
            If Len(t) < 10 Then t = StrDup(10 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t

            t = Format(TGL_Sez_Post(r, c), "######0.00")
            If Len(t) < 10 Then t = StrDup(10 - Len(t), " ") + t
            Mid(t, Len(t) - 2, 1) = "." : s = s & t


            s = s & vbCrLf

        Next r

        ' The closing rule plus two blank lines separate this table from whatever the caller
        ' appends next.
        s = s & "-----------------------------------------------------" & vbCrLf
        s = s & vbCrLf
        s = s & vbCrLf

        Output_MNT_Fondazione_Posteriore = s

    End Function

End Module
