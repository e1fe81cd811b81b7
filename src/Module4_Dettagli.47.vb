' Builds plain-text report sections for global stability checks from results computed elsewhere by
' the Fellenius, Bishop and Janbu methods. Sintesi_VERIFICHE_GSTAB writes one table per enabled
' method, with one row per selected load combination. Each row shows two values and the minimum
' Fs, read at the grid center stored as that combination's minimum, plus an ok/NV verdict against
' Fs_Gstab. Scrivi_geometria_Curve lists, for one combination, every valid trial center with its
' geometry and each enabled method's Fs, then repeats the row for the minimum-Fs center and adds a
' verdict line. Both functions only read shared module state (Vedi_* flags, Units, Normativa,
' Versione_DEMO, the center grids and the result arrays), so that state must be filled before
' either is called; nothing is written back.
Partial Module Module4_Dettagli

    '====================================================================================================================
    Function Sintesi_VERIFICHE_GSTAB() As String

        ' Returns the summary text without printing it. Sections appear in the fixed order
        ' Fellenius, Bishop, Janbu, and each appears only when its Vedi_* flag is True, so with no
        ' method enabled only the banner is returned.
        Dim out_string As String
        Dim cp_str As String
        Dim NC As Integer
        Dim NCmax As Integer
        Dim Comb_processate As Collection
        Dim i_c_min As Integer
        Dim j_c_min As Integer
        Dim MRIB_min As Single
        Dim MSTAB_min As Single
        Dim fs_min As Single

        cp_str = ""

        '========================================================
        ' impostazioni
        '========================================================
        '1. Fs calcolati per le combinazioni processate
        Comb_processate = New Collection
        Dim NC_str As String

        ' With the reduced view, the rows depend on Normativa: 2, 6 and 7 for "NTC08", or 2, 4 and
        ' 5 for "NTC18". Any other Normativa value leaves the collection empty, so each table has
        ' headers and rules but no rows.
        If Vedi_TUTTE_Comb_GSTAB = False Then
            If Normativa = "NTC08" Then
                Comb_processate.Add(2)      'SLU(A1 M1)
                Comb_processate.Add(6)      'SLU(EQU M2)
                Comb_processate.Add(7)      'SLE quasi permanenti
            End If

            If Normativa = "NTC18" Then
                Comb_processate.Add(2)      'Combinazione fondamentale (A1+M1+R2)
                Comb_processate.Add(4)      'Combinazione eccezionale (A1+M2+R3)
                Comb_processate.Add(5)      'Combinazione q.permanente (A2+M2+R2)
            End If

        Else  'Vedi_TUTTE_Comb_GSTAB=True
            ' The full view lists all seven combinations, 1 to 7, whatever Normativa is.
            Comb_processate.Add(1)      'SLE Rare
            Comb_processate.Add(2)      'SLU(A1 M1)
            Comb_processate.Add(3)      'SLU(A2 M2)
            Comb_processate.Add(4)      'SLU(A1 M1)
            Comb_processate.Add(5)      'SLU(EQ M1)
            Comb_processate.Add(6)      'SLU(EQU M2)
            Comb_processate.Add(7)      'SLE quasi permanenti
        End If

        '========================================================

        out_string = ""

        out_string = out_string + "=========================================================================" + vbCrLf
        out_string = out_string + "   ****  V E R I F I C H E    S T A B I L I T A'   G L O B A L E  ****   " + vbCrLf
        out_string = out_string + "=========================================================================" + vbCrLf
        out_string = out_string + vbCrLf

        ' Every method block has the same layout: a title line carrying the column headers, a
        ' rule, a unit line picked by Units, a rule, one row per combination and a closing rule
        ' with a blank line.
        If Vedi_Fellenius = True Then
            out_string = out_string + "FELLENIUS                                   Az.(Ed)  Res.(Rd)   fs   chk" + vbCrLf
            out_string = out_string + "-------------------------------------------------------------------------" + vbCrLf

            ' Units codes map to labels: 3 gives kN*m, 2 gives kg*m and 1 gives t*m. The
            ' fixed-width strings keep the unit labels right-aligned over the 10-character value
            ' columns.
            If Units = 3 Then
                cp_str = "NC Descrizione                             [kN*m]    [kN*m]    [-]" + vbCrLf
            End If

            If Units = 2 Then
                cp_str = "NC Descrizione                             [kg*m]    [kg*m]    [-]" + vbCrLf
            End If

            If Units = 1 Then
                cp_str = "NC Descrizione                              [t*m]     [t*m]    [-]" + vbCrLf
            End If

            out_string = out_string + cp_str
            out_string = out_string + "-------------------------------------------------------------------------" + vbCrLf

            ' For Each converts each Collection item to the Integer NC. The stored minimum indices
            ' choose the center at which the two values are read, while the Fs column uses
            ' FsMin_Fellenius(NC) directly rather than a value read at those indices.
            For Each NC In Comb_processate
                i_c_min = i_c_min_fellenius(NC)
                j_c_min = j_c_min_fellenius(NC)

                MRIB_min = MRIB_Fellenius(i_c_min, j_c_min, NC)
                MSTAB_min = MSTAB_Fellenius(i_c_min, j_c_min, NC)
                fs_min = FsMin_Fellenius(NC)

                ' The row starts with the combination number wrapped in spaces, then up to 37
                ' characters of its description, padded on the right to 40 characters. For
                ' example, NC = 2 gives " 2 " followed by the description, so the value columns
                ' start at the same position on every row.
                cp_str = Format(NC, " # ") + Left(Comb_Description(NC), 37)
                If Len(cp_str) < 40 Then cp_str = cp_str + StrDup(40 - Len(cp_str), " ")
                out_string = out_string + cp_str

                ' The value is left-padded to 10 characters. A formatted value longer than 10
                ' characters is kept whole and pushes the following columns to the right.
                cp_str = Format(MRIB_min, "######0.00")
                If Len(cp_str) < 10 Then cp_str = StrDup(10 - Len(cp_str), " ") + cp_str
                ' Format uses the current culture's decimal separator. With two decimals the
                ' separator is always the third character from the end, so it is overwritten with
                ' a period. For example, a comma locale gives "     12,50" for 12.5, and position
                ' 8 becomes ".".
                Mid(cp_str, Len(cp_str) - 2, 1) = "."
                ' In demo mode the number is replaced by a dash string of the same 10-character
                ' width, so the columns stay aligned while the value is hidden.
                If Versione_DEMO = 1 Then cp_str = "       -  "
                out_string = out_string + cp_str

                cp_str = Format(MSTAB_min, "######0.00")
                If Len(cp_str) < 10 Then cp_str = StrDup(10 - Len(cp_str), " ") + cp_str
                Mid(cp_str, Len(cp_str) - 2, 1) = "."
                If Versione_DEMO = 1 Then cp_str = "       -  "
                out_string = out_string + cp_str

                ' Fs uses three decimals in a 7-character field, so the separator is the fourth
                ' character from the end. For example, "  1,234" has its fourth character
                ' replaced, giving "  1.234".
                cp_str = Format(fs_min, "###0.000")
                If Len(cp_str) < 7 Then cp_str = StrDup(7 - Len(cp_str), " ") + cp_str
                Mid(cp_str, Len(cp_str) - 3, 1) = "."
                ' In demo mode Fs becomes a 7-character dash placeholder and no verdict is
                ' appended, because the verdict block below runs only outside demo mode.
                If Versione_DEMO = 1 Then cp_str = "    -  "
                If Versione_DEMO <> 1 Then
                    ' The check passes when Fs equals or exceeds Fs_Gstab, comparing the unrounded
                    ' Single values. For example, with Fs_Gstab = 1.1, an Fs of 1.1 prints "ok"
                    ' and an Fs of 1.099 prints "NV(*)".
                    If fs_min >= Fs_Gstab Then
                        cp_str = cp_str + "   ok"
                    Else
                        cp_str = cp_str + "   NV(*)"
                    End If
                End If
                out_string = out_string + cp_str + vbCrLf
            Next

            out_string = out_string + "-------------------------------------------------------------------------" + vbCrLf + vbCrLf
        End If

        ' This repeats the Fellenius block but takes indices, values and minimum Fs from the
        ' Bishop result arrays, using the same moment unit labels.
        If Vedi_Bishop = True Then
            out_string = out_string + "BISHOP                                      Az.(Ed)  Res.(Rd)   fs   chk" + vbCrLf
            out_string = out_string + "-------------------------------------------------------------------------" + vbCrLf
            If Units = 3 Then
                cp_str = "NC Descrizione                             [kN*m]    [kN*m]    [-]" + vbCrLf
            End If

            If Units = 2 Then
                cp_str = "NC Descrizione                             [kg*m]    [kg*m]    [-]" + vbCrLf
            End If

            If Units = 1 Then
                cp_str = "NC Descrizione                              [t*m]     [t*m]    [-]" + vbCrLf
            End If

            out_string = out_string + cp_str
            out_string = out_string + "-------------------------------------------------------------------------" + vbCrLf

            ' The row order and formatting match the Fellenius table, so the two tables line up
            ' row by row for each combination.
            For Each NC In Comb_processate
                i_c_min = i_c_min_bishop(NC)
                j_c_min = j_c_min_bishop(NC)

                MRIB_min = MRIB_Bishop(i_c_min, j_c_min, NC)
                MSTAB_min = MSTAB_Bishop(i_c_min, j_c_min, NC)
                fs_min = FsMin_Bishop(NC)

                cp_str = Format(NC, " # ") + Left(Comb_Description(NC), 37)
                If Len(cp_str) < 40 Then cp_str = cp_str + StrDup(40 - Len(cp_str), " ")
                out_string = out_string + cp_str

                cp_str = Format(MRIB_min, "######0.00")
                If Len(cp_str) < 10 Then cp_str = StrDup(10 - Len(cp_str), " ") + cp_str
                Mid(cp_str, Len(cp_str) - 2, 1) = "."
                If Versione_DEMO = 1 Then cp_str = "       -  "
                out_string = out_string + cp_str

                cp_str = Format(MSTAB_min, "######0.00")
                If Len(cp_str) < 10 Then cp_str = StrDup(10 - Len(cp_str), " ") + cp_str
                Mid(cp_str, Len(cp_str) - 2, 1) = "."
                If Versione_DEMO = 1 Then cp_str = "       -  "
                out_string = out_string + cp_str

                cp_str = Format(fs_min, "###0.000")
                If Len(cp_str) < 7 Then cp_str = StrDup(7 - Len(cp_str), " ") + cp_str
                Mid(cp_str, Len(cp_str) - 3, 1) = "."
                If Versione_DEMO = 1 Then cp_str = "    -  "
                If Versione_DEMO <> 1 Then
                    If fs_min >= Fs_Gstab Then
                        cp_str = cp_str + "   ok"
                    Else
                        cp_str = cp_str + "   NV(*)"
                    End If
                End If
                out_string = out_string + cp_str + vbCrLf
            Next

            out_string = out_string + "-------------------------------------------------------------------------" + vbCrLf + vbCrLf
        End If

        ' The Janbu header shows force units (kN, kg, t) instead of moments, matching the two
        ' values taken from the Janbu arrays below.
        If Vedi_Janbu = True Then
            out_string = out_string + "JANBU                                       Az.(Ed)  Res.(Rd)   fs   chk" + vbCrLf
            out_string = out_string + "-------------------------------------------------------------------------" + vbCrLf
            If Units = 3 Then
                cp_str = "NC Descrizione                               [kN]      [kN]    [-]" + vbCrLf
            End If

            If Units = 2 Then
                cp_str = "NC Descrizione                               [kg]      [kg]    [-]" + vbCrLf
            End If

            If Units = 1 Then
                cp_str = "NC Descrizione                                [t]       [t]    [-]" + vbCrLf
            End If

            out_string = out_string + cp_str
            out_string = out_string + "-------------------------------------------------------------------------" + vbCrLf

            For Each NC In Comb_processate
                i_c_min = i_c_min_janbu(NC)
                j_c_min = j_c_min_janbu(NC)

                ' MRIB_min and MSTAB_min are reused here to hold FSCIV_Janbu and FSTAB_Janbu at
                ' the minimum center, so the shared formatting code below works unchanged.
                MRIB_min = FSCIV_Janbu(i_c_min, j_c_min, NC)
                MSTAB_min = FSTAB_Janbu(i_c_min, j_c_min, NC)
                fs_min = FsMin_Janbu(NC)

                cp_str = Format(NC, " # ") + Left(Comb_Description(NC), 37)
                If Len(cp_str) < 40 Then cp_str = cp_str + StrDup(40 - Len(cp_str), " ")
                out_string = out_string + cp_str

                cp_str = Format(MRIB_min, "######0.00")
                If Len(cp_str) < 10 Then cp_str = StrDup(10 - Len(cp_str), " ") + cp_str
                Mid(cp_str, Len(cp_str) - 2, 1) = "."
                If Versione_DEMO = 1 Then cp_str = "       -  "
                out_string = out_string + cp_str

                cp_str = Format(MSTAB_min, "######0.00")
                If Len(cp_str) < 10 Then cp_str = StrDup(10 - Len(cp_str), " ") + cp_str
                Mid(cp_str, Len(cp_str) - 2, 1) = "."
                If Versione_DEMO = 1 Then cp_str = "       -  "
                out_string = out_string + cp_str

                cp_str = Format(fs_min, "###0.000")
                If Len(cp_str) < 7 Then cp_str = StrDup(7 - Len(cp_str), " ") + cp_str
                Mid(cp_str, Len(cp_str) - 3, 1) = "."
                If Versione_DEMO = 1 Then cp_str = "    -  "
                If Versione_DEMO <> 1 Then
                    ' This applies the same inclusive threshold as the other tables, so all three
                    ' methods are judged against the single Fs_Gstab value.
                    If fs_min >= Fs_Gstab Then
                        cp_str = cp_str + "   ok"
                    Else
                        cp_str = cp_str + "   NV(*)"
                    End If
                End If
                out_string = out_string + cp_str + vbCrLf
            Next

            out_string = out_string + "-------------------------------------------------------------------------" + vbCrLf + vbCrLf
        End If

        ' The function result is returned by assigning it to the function name.
        Sintesi_VERIFICHE_GSTAB = out_string
    End Function

    '====================================================================================================================
    Function Scrivi_geometria_Curve(ByVal NC As Integer) As String

        ' Returns the grid listing for the combination NC. Its Fs columns follow the fixed order
        ' Fellenius, Bishop, Janbu and depend on the same Vedi_* flags as the summary.
        Dim out_string As String
        Dim cp_str As String
        Dim icd As Integer
        Dim jcd As Integer
        Dim i_c_min As Integer
        Dim j_c_min As Integer

        Scrivi_geometria_Curve = ""
        out_string = ""

        '=========================================================================
        out_string = out_string + "  CARATTERISTICHE DELLE SUPERFICI DI SCIVOLAMENTO e RELATIVI FATTORI DI SICUREZZA  " + vbCrLf
        out_string = out_string + "===================================================================================" + vbCrLf

        out_string = out_string + "Legenda:" + vbCrLf
        out_string = out_string + " i,j   = indici numerazione centri" + vbCrLf
        out_string = out_string + " Xc    = Coordinata (X) del centro" + vbCrLf
        out_string = out_string + " Yc    = Coordinata (Y) del centro" + vbCrLf
        out_string = out_string + " Xa    = Coordinata (X) estremo Sx massa scivolante" + vbCrLf
        out_string = out_string + " Xb    = Coordinata (X) estremo Dx massa scivolante" + vbCrLf
        out_string = out_string + " Fs    = Fattore di sicurezza" + vbCrLf
        out_string = out_string + vbCrLf

        ' The fixed part of the header covers the center indices and five geometry columns. Each
        ' enabled method then adds a 10-character Fs heading in the same order as the row cells
        ' below.
        out_string = out_string + "Centro      Xc       Yc    Raggio      Xa       Xb "

        If Vedi_Fellenius = True Then
            out_string = out_string + "       Fs "
        End If

        If Vedi_Bishop = True Then
            out_string = out_string + "       Fs "
        End If

        If Vedi_Janbu = True Then
            out_string = out_string + "       Fs "
        End If

        out_string = out_string + vbCrLf

        ' The second header line puts the method names under those Fs headings, so the number of
        ' names always equals the number of Fs columns.
        out_string = out_string + " i   j      [m]      [m]     [m]       [m]      [m]"

        If Vedi_Fellenius = True Then
            out_string = out_string + "    Fellenius"
        End If

        If Vedi_Bishop = True Then
            out_string = out_string + "    Bishop"
        End If

        If Vedi_Janbu = True Then
            out_string = out_string + "     Janbu"
        End If

        out_string = out_string + vbCrLf

        out_string = out_string + "---------------------------------------------------------------" + vbCrLf

        ' The loop scans the whole center grid by column index then row index, but prints only
        ' centers flagged by Centro_Valido. Indices print 1-based with two digits: for example,
        ' icd = 0 and jcd = 4 print as "01  05".
        For icd = 0 To Nro_Centri_X - 1
            For jcd = 0 To Nro_Centri_Y - 1

                If Centro_Valido(icd, jcd) = True Then

                    out_string = out_string + Format(icd + 1, "00")
                    out_string = out_string + Format(jcd + 1, "  00")

                    '==================

                    cp_str = Format(X_Centro(icd, jcd), "#####0.00")
                    If Len(cp_str) < 9 Then cp_str = StrDup(9 - Len(cp_str), " ") + cp_str
                    Mid(cp_str, Len(cp_str) - 2, 1) = "."
                    out_string = out_string + cp_str

                    '==================
                    cp_str = Format(Y_Centro(icd, jcd), "#####0.00")
                    If Len(cp_str) < 9 Then cp_str = StrDup(9 - Len(cp_str), " ") + cp_str
                    Mid(cp_str, Len(cp_str) - 2, 1) = "."
                    out_string = out_string + cp_str

                    '==================
                    cp_str = Format(R_Centro(icd, jcd), "#####0.00")
                    If Len(cp_str) < 9 Then cp_str = StrDup(9 - Len(cp_str), " ") + cp_str
                    Mid(cp_str, Len(cp_str) - 2, 1) = "."
                    out_string = out_string + cp_str

                    '==================
                    cp_str = Format(XA_Centro(icd, jcd), "#####0.00")
                    If Len(cp_str) < 9 Then cp_str = StrDup(9 - Len(cp_str), " ") + cp_str
                    Mid(cp_str, Len(cp_str) - 2, 1) = "."
                    out_string = out_string + cp_str

                    '==================
                    cp_str = Format(XB_Centro(icd, jcd), "#####0.00")
                    If Len(cp_str) < 9 Then cp_str = StrDup(9 - Len(cp_str), " ") + cp_str
                    Mid(cp_str, Len(cp_str) - 2, 1) = "."
                    out_string = out_string + cp_str

                    '================
                    If Vedi_Fellenius = True Then
                        ' The Fs cells use three decimals in a 10-character field; in demo mode a
                        ' 10-character dash placeholder takes their place.
                        cp_str = Format(FS_Fellenius(icd, jcd, NC), "#####0.000")
                        If Len(cp_str) < 10 Then cp_str = StrDup(10 - Len(cp_str), " ") + cp_str
                        Mid(cp_str, Len(cp_str) - 3, 1) = "."
                        If Versione_DEMO = 1 Then cp_str = "      -   "
                        out_string = out_string + cp_str
                    End If

                    If Vedi_Bishop = True Then
                        cp_str = Format(FS_Bishop(icd, jcd, NC), "#####0.000")
                        If Len(cp_str) < 10 Then cp_str = StrDup(10 - Len(cp_str), " ") + cp_str
                        Mid(cp_str, Len(cp_str) - 3, 1) = "."
                        If Versione_DEMO = 1 Then cp_str = "      -   "
                        out_string = out_string + cp_str
                    End If

                    If Vedi_Janbu = True Then
                        cp_str = Format(FS_Janbu(icd, jcd, NC), "#####0.000")
                        If Len(cp_str) < 10 Then cp_str = StrDup(10 - Len(cp_str), " ") + cp_str
                        Mid(cp_str, Len(cp_str) - 3, 1) = "."
                        If Versione_DEMO = 1 Then cp_str = "      -   "
                        out_string = out_string + cp_str
                    End If

                    out_string = out_string + vbCrLf

                End If 'centro valido
            Next jcd
        Next icd

        out_string = out_string + "---------------------------------------------------------------" + vbCrLf

        '-----------------------------------------------------
        'scrivi le caratteristiche della superficie con Fsmin
        If Vedi_Fellenius = True Then i_c_min = i_c_min_fellenius(NC) : j_c_min = j_c_min_fellenius(NC)
        If Vedi_Bishop = True Then i_c_min = i_c_min_bishop(NC) : j_c_min = j_c_min_bishop(NC)
        If Vedi_Janbu = True Then i_c_min = i_c_min_janbu(NC) : j_c_min = j_c_min_janbu(NC)

        out_string = out_string + vbCrLf

        ' The second header repeats the grid layout, so the minimum-surface row lines up with the
        ' columns of the full listing above.
        out_string = out_string + "Caratteristiche Superficie con Fs min:" + vbCrLf
        out_string = out_string + "---------------------------------------------------------------" + vbCrLf
        out_string = out_string + "Centro      Xc       Yc    Raggio      Xa       Xb        Fs " + vbCrLf
        out_string = out_string + " i   j      [m]      [m]     [m]       [m]      [m]"
        '=================================================

        If Vedi_Fellenius = True Then
            out_string = out_string + "    Fellenius"
        End If

        If Vedi_Bishop = True Then
            out_string = out_string + "    Bishop"
        End If

        If Vedi_Janbu = True Then
            out_string = out_string + "     Janbu"
        End If

        out_string = out_string + vbCrLf

        '=================================================
        out_string = out_string + "---------------------------------------------------------------" + vbCrLf

        ' The minimum center's indices print 1-based, matching the numbering in the full grid.
        out_string = out_string + Format(i_c_min + 1, "00")
        out_string = out_string + Format(j_c_min + 1, "  00")

        cp_str = Format(X_Centro(i_c_min, j_c_min), "#####0.00")
        If Len(cp_str) < 9 Then cp_str = StrDup(9 - Len(cp_str), " ") + cp_str
        Mid(cp_str, Len(cp_str) - 2, 1) = "."
        out_string = out_string + cp_str

        cp_str = Format(Y_Centro(i_c_min, j_c_min), "#####0.00")
        If Len(cp_str) < 9 Then cp_str = StrDup(9 - Len(cp_str), " ") + cp_str
        Mid(cp_str, Len(cp_str) - 2, 1) = "."
        out_string = out_string + cp_str

        cp_str = Format(R_Centro(i_c_min, j_c_min), "#####0.00")
        If Len(cp_str) < 9 Then cp_str = StrDup(9 - Len(cp_str), " ") + cp_str
        Mid(cp_str, Len(cp_str) - 2, 1) = "."
        out_string = out_string + cp_str

        '====================================================================================================================
        cp_str = Format(XA_Centro(i_c_min, j_c_min), "#####0.00")
        If Len(cp_str) < 9 Then cp_str = StrDup(9 - Len(cp_str), " ") + cp_str
        Mid(cp_str, Len(cp_str) - 2, 1) = "."
        out_string = out_string + cp_str

        '====================================================================================================================
        cp_str = Format(XB_Centro(i_c_min, j_c_min), "#####0.00")
        If Len(cp_str) < 9 Then cp_str = StrDup(9 - Len(cp_str), " ") + cp_str
        Mid(cp_str, Len(cp_str) - 2, 1) = "."
        out_string = out_string + cp_str

        '================
        If Vedi_Fellenius = True Then
            ' These cells read FS_Fellenius, FS_Bishop and FS_Janbu at the chosen center rather
            ' than the FsMin_* values, so they match that center's grid row.
            cp_str = Format(FS_Fellenius(i_c_min, j_c_min, NC), "#####0.000")
            If Len(cp_str) < 10 Then cp_str = StrDup(10 - Len(cp_str), " ") + cp_str
            Mid(cp_str, Len(cp_str) - 3, 1) = "."
            If Versione_DEMO = 1 Then cp_str = "      -   "
            out_string = out_string + cp_str
        End If

        If Vedi_Bishop = True Then
            cp_str = Format(FS_Bishop(i_c_min, j_c_min, NC), "#####0.000")
            If Len(cp_str) < 10 Then cp_str = StrDup(10 - Len(cp_str), " ") + cp_str
            Mid(cp_str, Len(cp_str) - 3, 1) = "."
            If Versione_DEMO = 1 Then cp_str = "      -   "
            out_string = out_string + cp_str
        End If

        If Vedi_Janbu = True Then
            cp_str = Format(FS_Janbu(i_c_min, j_c_min, NC), "#####0.000")
            If Len(cp_str) < 10 Then cp_str = StrDup(10 - Len(cp_str), " ") + cp_str
            Mid(cp_str, Len(cp_str) - 3, 1) = "."
            If Versione_DEMO = 1 Then cp_str = "      -   "
            out_string = out_string + cp_str
        End If

        out_string = out_string + vbCrLf

        out_string = out_string + "---------------------------------------------------------------" + vbCrLf

        ' The threshold Fs_Gstab is shown with two decimals and a period separator, then placed
        ' inside a label chosen by Normativa. Any other Normativa value leaves just the bare
        ' number.
        cp_str = Format(Fs_Gstab, "0.00")
        Mid(cp_str, Len(cp_str) - 2, 1) = "."
        If Normativa = "NTC08" Then
            cp_str = "Verifica:  Coeff. parz.(NTC08-Tab.6.8.I) [Gamma_R=" + cp_str + "]"
        End If

        If Normativa = "NTC18" Then
            cp_str = "Verifica:  Coeff. parz.(NTC18-Tab.6.8.I) [Gamma_R=" + cp_str + "]"
        End If

        ' One verdict is appended per enabled method, in column order. "    ok " and " NV(**)" are
        ' both 7 characters, so verdicts stay evenly spaced. In demo mode the line carries no
        ' verdicts.
        If Versione_DEMO <> 1 Then
            If Vedi_Fellenius = True Then
                ' This verdict uses the stored minimum FsMin_* for the combination with an
                ' inclusive threshold, the same rule as the summary table.
                If FsMin_Fellenius(NC) >= Fs_Gstab Then
                    cp_str = cp_str + "    ok "
                Else
                    cp_str = cp_str + " NV(**)"
                End If
            End If

            If Vedi_Bishop = True Then
                If FsMin_Bishop(NC) >= Fs_Gstab Then
                    cp_str = cp_str + "    ok "
                Else
                    cp_str = cp_str + " NV(**)"
                End If
            End If

            If Vedi_Janbu = True Then
                If FsMin_Janbu(NC) >= Fs_Gstab Then
                    cp_str = cp_str + "    ok "
                Else
                    cp_str = cp_str + " NV(**)"
                End If
            End If
        End If

        out_string = out_string + cp_str + vbCrLf

        Scrivi_geometria_Curve = out_string

    End Function
End Module
