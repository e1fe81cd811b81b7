' Builds the fixed-width text blocks of a report on earth thrust forces along the elevation,
' either as legend headers or as one table per load combination. The four header functions return
' constant strings that differ only in title, banner width and the sign convention stated for F_x.
' The two table functions read module-level arrays for segment geometry, strata friction angles
' and per-combination forces, so those arrays must already be filled for the combination index
' passed in. Every numeric cell is formatted, left-padded to a fixed width and has its decimal
' separator forced to a point, so columns line up under the header.
Imports System
Imports Microsoft.VisualBasic

Partial Module Module4_Dettagli

    ''' <summary>
    ''' Returns the legend for active thrusts, preceded by two blank lines; here F_x is positive
    ''' leftward (overturning) and F_y positive downward (stabilizing).
    ''' </summary>
    Function Scrivi_Intestazione_FORZE_ka() As String

        Dim str As String = ""

        str += vbCrLf
        str += vbCrLf
        str += "================================================================" + vbCrLf
        str += " ***  SPINTE ATTIVE EFFICACI DI CALCOLO LUNGO L'ELEVAZIONE  *** " + vbCrLf
        str += "================================================================" + vbCrLf
        str += "Legenda:  " + vbCrLf
        str += "z          = Quota a partire dal piano fondazione" + vbCrLf
        str += "Csi        = Angolo inclinazione paramento (orario rispetto all'orizzontale)" + vbCrLf
        str += "Delta      = Angolo di attrito al contatto" + vbCrLf
        str += "Alpha      = Angolo inclinazione Spinta (antiorario rispetto all'orizzontale)" + vbCrLf
        str += "F_T        = Valore complessivo di Spinta" + vbCrLf
        str += "F_x        = Componente orizzontale di spinta (>0 verso sinistra - ribaltante)" + vbCrLf
        str += "F_y        = Componente verticale di spinta   (>0 verso il basso - stabilizz.)" + vbCrLf
        str += "x_P,y_P    = Coordinate x,y punto di applicazione" + vbCrLf
        str += vbCrLf

        Return str

    End Function

    ''' <summary>
    ''' Same legend as the active-thrust header, with an at-rest Ko title and a banner three
    ''' characters wider to fit it.
    ''' </summary>
    Function Scrivi_Intestazione_FORZE_ko() As String

        Dim str As String = ""

        str += vbCrLf
        str += vbCrLf
        str += "===================================================================" + vbCrLf
        str += " *** SPINTE A RIPOSO Ko EFFICACI DI CALCOLO LUNGO L'ELEVAZIONE *** " + vbCrLf
        str += "===================================================================" + vbCrLf
        str += "Legenda:  " + vbCrLf
        str += "z          = Quota a partire dal piano fondazione" + vbCrLf
        str += "Csi        = Angolo inclinazione paramento (orario rispetto all'orizzontale)" + vbCrLf
        str += "Delta      = Angolo di attrito al contatto" + vbCrLf
        str += "Alpha      = Angolo inclinazione Spinta (antiorario rispetto all'orizzontale)" + vbCrLf
        str += "F_T        = Valore complessivo di Spinta" + vbCrLf
        str += "F_x        = Componente orizzontale di spinta (>0 verso sinistra - ribaltante)" + vbCrLf
        str += "F_y        = Componente verticale di spinta   (>0 verso il basso - stabilizz.)" + vbCrLf
        str += "x_P,y_P    = Coordinate x,y punto di applicazione" + vbCrLf
        str += vbCrLf

        Return str

    End Function


    ''' <summary>
    ''' Legend for passive thrusts of the downhill strata; unlike the active header, F_x is positive
    ''' rightward and counted as stabilizing.
    ''' </summary>
    Function Scrivi_Intestazione_FORZE_kp_VALLE() As String

        Dim str As String = ""

        str += vbCrLf
        str += vbCrLf
        str += "================================================================" + vbCrLf
        str += " ****  SPINTE PASSIVE EFFICACI DI CALCOLO STRATI DI VALLE  **** " + vbCrLf
        str += "================================================================" + vbCrLf
        str += "Legenda:  " + vbCrLf
        str += "z          = Quota a partire dal piano fondazione" + vbCrLf
        str += "Csi        = Angolo inclinazione paramento (orario rispetto all'orizzontale)" + vbCrLf
        str += "Delta      = Angolo di attrito al contatto" + vbCrLf
        str += "Alpha      = Angolo inclinazione Spinta (antiorario rispetto all'orizzontale)" + vbCrLf
        str += "F_T        = Valore complessivo di Spinta" + vbCrLf
        str += "F_x        = Componente orizzontale di spinta (>0 verso destra - stabilizzante)" + vbCrLf
        str += "F_y        = Componente verticale di spinta   (>0 verso il basso - stabilizz.)" + vbCrLf
        str += "x_P,y_P    = Coordinate x,y punto di applicazione" + vbCrLf
        str += vbCrLf

        Return str

    End Function

    ''' <summary>
    ''' At-rest Ko legend for the downhill strata, using the same rightward-positive F_x convention
    ''' as the passive downhill header.
    ''' </summary>
    Function Scrivi_Intestazione_FORZE_ko_VALLE() As String

        Dim str As String = ""

        str += vbCrLf
        str += vbCrLf
        str += "===================================================================" + vbCrLf
        str += " **** SPINTE A RIPOSO Ko EFFICACI DI CALCOLO STRATI DI VALLE  **** " + vbCrLf
        str += "===================================================================" + vbCrLf
        str += "Legenda:  " + vbCrLf
        str += "z          = Quota a partire dal piano fondazione" + vbCrLf
        str += "Csi        = Angolo inclinazione paramento (orario rispetto all'orizzontale)" + vbCrLf
        str += "Delta      = Angolo di attrito al contatto" + vbCrLf
        str += "Alpha      = Angolo inclinazione Spinta (antiorario rispetto all'orizzontale)" + vbCrLf
        str += "F_T        = Valore complessivo di Spinta" + vbCrLf
        str += "F_x        = Componente orizzontale di spinta (>0 verso destra - stabilizzante)" + vbCrLf
        str += "F_y        = Componente verticale di spinta   (>0 verso il basso - stabilizz.)" + vbCrLf
        str += "x_P,y_P    = Coordinate x,y punto di applicazione" + vbCrLf
        str += vbCrLf

        Return str

    End Function

    ''' <summary>
    ''' Returns the table for combination NC: a title, column headings, one row per segment from 1
    ''' to N_segmenti and a closing rule. A segment gets a second continuation row when
    ''' y_Sigma_0(NC, i) is nonzero. Forces come from the static arrays for NC up to 3 and from the
    ''' seismic arrays above 3.
    ''' </summary>
    Function Scrivi_FORZE_Combinazioni_ka(ByVal NC As Integer) As String

        Dim str As String = ""
        Dim str_temp As String
        Dim i, isegm As Integer
        Dim Csi, Delta, Alpha As Single

        str += vbCrLf
        ' With the "#" pattern a zero NC formats as an empty string, so the title would show no
        ' number.
        str += "COMBINAZIONE DI CARICO N. " + Format(NC, "#") + ": " + Comb_Description(NC) + vbCrLf
        str += "===========================================================================================" + vbCrLf
        str += "Tratto   da z    a z     Csi    Delta   Alpha     F_T       F_x       F_y      x_P    y_P  " + vbCrLf
        ' Only Units 1, 2 and 3 add a units line; any other value leaves the table with column
        ' names but no units row.
        If Units = 3 Then
            str += "  n.      [m]    [m]     [°]     [°]     [°]      [kN]      [kN]      [kN]     [m]    [m]  " + vbCrLf
        End If
        If Units = 2 Then
            str += "  n.      [m]    [m]     [°]     [°]     [°]      [kg]      [kg]      [kg]     [m]    [m]  " + vbCrLf
        End If
        If Units = 1 Then
            str += "  n.      [m]    [m]     [°]     [°]     [°]      [t]       [t]       [t]      [m]    [m]  " + vbCrLf
        End If
        str += "-------------------------------------------------------------------------------------------" + vbCrLf

        For i = 1 To N_segmenti

            ' isegm is the stratum index of the segment and selects its friction angle from the
            ' Phi_Strato arrays; Csi is read per segment, not per stratum.
            isegm = N_terreno_Segm(i)
            Csi = Csi_Segm(i)

            ' Controllo su Delta 
            Delta = f_attr_V * Phi_Strato_D1(isegm)
            ' Combinations 2, 3, 6 and 7 take the friction angle from Phi_Strato_D2 and every
            ' other combination from Phi_Strato_D1, both scaled by the same factor f_attr_V.
            If (NC = 2 Or NC = 3 Or NC = 6 Or NC = 7) Then
                Delta = f_attr_V * Phi_Strato_D2(isegm)
            End If
            ' Thrust inclination from face angle and wall friction, e.g. Csi = 80 and Delta = 20
            ' give Alpha = 90 - 80 + 20 = 30 degrees.
            Alpha = 90.0 - Csi + Delta

            ' The pattern adds one literal space before the digits, and indices below 10 get one
            ' more, so indices 1 to 99 always fill 3 characters (5 gives "  5", 12 gives " 12");
            ' from 100 on the row shifts right.
            str_temp = Format(i, " ##")
            If i < 10 Then
                str_temp = " " + str_temp
            End If
            str += str_temp

            ' Lower bound of the segment in a 10-character column; 2.5 formats as "2.50" and gets
            ' six leading spaces.
            str_temp = Format(y1_Segm(i), "######0.00")
            ' Only shorter strings are padded; a value wider than the pattern is kept whole and
            ' pushes every later cell to the right.
            If Len(str_temp) < 10 Then
                str_temp = StrDup(10 - Len(str_temp), " ") + str_temp
            End If
            ' Position Len - 2 (1-based) is the character before the last two decimals, so
            ' overwriting it with "." gives a point separator even under a locale that formats
            ' with a comma, e.g. "2,50" becomes "2.50".
            Mid(str_temp, Len(str_temp) - 2, 1) = "."
            str += str_temp

            ' A nonzero y_Sigma_0 splits the segment: this row ends at y_Sigma_0 and a
            ' continuation row from y_Sigma_0 to y2_Segm is appended after the forces.
            If y_Sigma_0(NC, i) <> 0 Then
                str_temp = Format(y_Sigma_0(NC, i), "###0.00")
                If Len(str_temp) < 7 Then
                    str_temp = StrDup(7 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp
            Else
                str_temp = Format(y2_Segm(i), "###0.00")
                If Len(str_temp) < 7 Then
                    str_temp = StrDup(7 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp
            End If

            ' Csi uses 8 characters, Delta 9 and Alpha 8, matching the spacing of the heading
            ' line.
            str_temp = Format(Csi, "####0.00")
            If Len(str_temp) < 8 Then
                str_temp = StrDup(8 - Len(str_temp), " ") + str_temp
            End If
            Mid(str_temp, Len(str_temp) - 2, 1) = "."
            str += str_temp

            str_temp = Format(Delta, "#####0.00")
            If Len(str_temp) < 9 Then
                str_temp = StrDup(9 - Len(str_temp), " ") + str_temp
            End If
            Mid(str_temp, Len(str_temp) - 2, 1) = "."
            str += str_temp

            str_temp = Format(Alpha, "####0.00")
            If Len(str_temp) < 8 Then
                str_temp = StrDup(8 - Len(str_temp), " ") + str_temp
            End If
            Mid(str_temp, Len(str_temp) - 2, 1) = "."
            str += str_temp

            ' The two conditions are mutually exclusive, so exactly one force block runs for any
            ' NC and each one ends the main row with its own line break.
            If NC <= 3 Then

                str_temp = Format(S_Stat_FT(NC, i), "######0.00")
                If Len(str_temp) < 10 Then
                    str_temp = StrDup(10 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp

                str_temp = Format(S_Stat_FX(NC, i), "######0.00")
                If Len(str_temp) < 10 Then
                    str_temp = StrDup(10 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp

                str_temp = Format(S_Stat_FY(NC, i), "######0.00")
                If Len(str_temp) < 10 Then
                    str_temp = StrDup(10 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp

                ' The application point coordinates use 8 and 7 characters, narrower than the
                ' 10-character force columns.
                str_temp = Format(S_Stat_Px(NC, i), "####0.00")
                If Len(str_temp) < 8 Then
                    str_temp = StrDup(8 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp

                str_temp = Format(S_Stat_Py(NC, i), "###0.00")
                If Len(str_temp) < 7 Then
                    str_temp = StrDup(7 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp

                str += vbCrLf
            End If

            ' Seismic combinations read the S_Sism arrays at the same (NC, i) indices, with the
            ' same widths as the static block.
            If NC > 3 Then

                str_temp = Format(S_Sism_FT(NC, i), "######0.00")
                If Len(str_temp) < 10 Then
                    str_temp = StrDup(10 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp

                str_temp = Format(S_Sism_FX(NC, i), "######0.00")
                If Len(str_temp) < 10 Then
                    str_temp = StrDup(10 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp

                str_temp = Format(S_Sism_FY(NC, i), "######0.00")
                If Len(str_temp) < 10 Then
                    str_temp = StrDup(10 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp

                str_temp = Format(S_Sism_Px(NC, i), "####0.00")
                If Len(str_temp) < 8 Then
                    str_temp = StrDup(8 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp

                str_temp = Format(S_Sism_Py(NC, i), "###0.00")
                If Len(str_temp) < 7 Then
                    str_temp = StrDup(7 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp

                str += vbCrLf
            End If

            ' Continuation row for a split segment: y_Sigma_0 is padded to 13 characters, the
            ' combined width of the index and lower-bound cells, so it lines up under "da z", and
            ' y2_Segm then falls under "a z".
            If y_Sigma_0(NC, i) <> 0 Then
                str_temp = Format(y_Sigma_0(NC, i), "#########0.00")
                If Len(str_temp) < 13 Then
                    str_temp = StrDup(13 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp

                str_temp = Format(y2_Segm(i), "###0.00")
                If Len(str_temp) < 7 Then
                    str_temp = StrDup(7 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp

                ' Dashes fill the angle, force and point columns, since the forces are reported on
                ' the main row only.
                str += "     -        -       -         -         -         -       -      -"
                str += vbCrLf

            End If


        Next i

        ' The closing rule is appended even when N_segmenti is zero, which leaves just the
        ' headings and two rules.
        str += "-------------------------------------------------------------------------------------------" + vbCrLf

        Return str

    End Function

    ''' <summary>
    ''' Same layout as the active-thrust table, but the force columns always come from the
    ''' RIB_S_Sism arrays, with no static or seismic choice based on NC.
    ''' </summary>
    Function Scrivi_FORZE_Combinazioni_ka_RIB(ByVal NC As Integer) As String

        Dim str As String = ""
        Dim str_temp As String
        Dim i, isegm As Integer
        ' dummy plays the role of Delta here: it is printed in the Delta column and enters Alpha.
        Dim Csi, dummy, Alpha As Single

        str += vbCrLf
        str += "COMBINAZIONE DI CARICO N. " + Format(NC, "#") + ": " + Comb_Description(NC) + vbCrLf
        str += "===========================================================================================" + vbCrLf
        str += "Tratto   da z    a z     Csi    Delta   Alpha     F_T       F_x       F_y      x_P    y_P  " + vbCrLf
        If Units = 3 Then
            str += "  n.      [m]    [m]     [°]     [°]     [°]      [kN]      [kN]      [kN]     [m]    [m]  " + vbCrLf
        End If
        If Units = 2 Then
            str += "  n.      [m]    [m]     [°]     [°]     [°]      [kg]      [kg]      [kg]     [m]    [m]  " + vbCrLf
        End If
        If Units = 1 Then
            str += "  n.      [m]    [m]     [°]     [°]     [°]      [t]       [t]       [t]      [m]    [m]  " + vbCrLf
        End If
        str += "-------------------------------------------------------------------------------------------" + vbCrLf

        For i = 1 To N_segmenti

            ' isegm only selects the stratum friction angle; row geometry still comes from the
            ' per-segment arrays at index i.
            isegm = N_terreno_Segm(i)
            Csi = Csi_Segm(i)

            ' Controllo su Delta 
            dummy = f_attr_V * Phi_Strato_D1(isegm)

            ' Same relation as in the active table, e.g. Csi = 90 and dummy = 15 give Alpha = 15
            ' degrees.
            Alpha = 90.0 - Csi + dummy

            str_temp = Format(i, " ##")
            If i < 10 Then
                str_temp = " " + str_temp
            End If
            str += str_temp

            str_temp = Format(y1_Segm(i), "######0.00")
            If Len(str_temp) < 10 Then
                str_temp = StrDup(10 - Len(str_temp), " ") + str_temp
            End If
            Mid(str_temp, Len(str_temp) - 2, 1) = "."
            str += str_temp

            ' The same y_Sigma_0 split applies: a nonzero value ends this row there and adds a
            ' continuation row below.
            If y_Sigma_0(NC, i) <> 0 Then
                str_temp = Format(y_Sigma_0(NC, i), "###0.00")
                If Len(str_temp) < 7 Then
                    str_temp = StrDup(7 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp
            Else
                str_temp = Format(y2_Segm(i), "###0.00")
                If Len(str_temp) < 7 Then
                    str_temp = StrDup(7 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp
            End If

            str_temp = Format(Csi, "####0.00")
            If Len(str_temp) < 8 Then
                str_temp = StrDup(8 - Len(str_temp), " ") + str_temp
            End If
            Mid(str_temp, Len(str_temp) - 2, 1) = "."
            str += str_temp

            str_temp = Format(dummy, "#####0.00")
            If Len(str_temp) < 9 Then
                str_temp = StrDup(9 - Len(str_temp), " ") + str_temp
            End If
            Mid(str_temp, Len(str_temp) - 2, 1) = "."
            str += str_temp

            str_temp = Format(Alpha, "####0.00")
            If Len(str_temp) < 8 Then
                str_temp = StrDup(8 - Len(str_temp), " ") + str_temp
            End If
            Mid(str_temp, Len(str_temp) - 2, 1) = "."
            str += str_temp

            ' Force cells and the application point come from the RIB arrays for every NC, with
            ' the 10, 10, 10, 8 and 7 character widths used in the active table.
            str_temp = Format(RIB_S_Sism_FT(NC, i), "######0.00")
            If Len(str_temp) < 10 Then
                str_temp = StrDup(10 - Len(str_temp), " ") + str_temp
            End If
            Mid(str_temp, Len(str_temp) - 2, 1) = "."
            str += str_temp

            str_temp = Format(RIB_S_Sism_FX(NC, i), "######0.00")
            If Len(str_temp) < 10 Then
                str_temp = StrDup(10 - Len(str_temp), " ") + str_temp
            End If
            Mid(str_temp, Len(str_temp) - 2, 1) = "."
            str += str_temp

            str_temp = Format(RIB_S_Sism_FY(NC, i), "######0.00")
            If Len(str_temp) < 10 Then
                str_temp = StrDup(10 - Len(str_temp), " ") + str_temp
            End If
            Mid(str_temp, Len(str_temp) - 2, 1) = "."
            str += str_temp

            str_temp = Format(RIB_S_Sism_Px(NC, i), "####0.00")
            If Len(str_temp) < 8 Then
                str_temp = StrDup(8 - Len(str_temp), " ") + str_temp
            End If
            Mid(str_temp, Len(str_temp) - 2, 1) = "."
            str += str_temp

            str_temp = Format(RIB_S_Sism_Py(NC, i), "###0.00")
            If Len(str_temp) < 7 Then
                str_temp = StrDup(7 - Len(str_temp), " ") + str_temp
            End If
            Mid(str_temp, Len(str_temp) - 2, 1) = "."
            str += str_temp

            ' Here the row break is unconditional, since there is only one force block.
            str += vbCrLf

            ' Continuation row aligned like the active table's: the 13-character y_Sigma_0 sits
            ' under "da z", followed by y2_Segm and dash placeholders.
            If y_Sigma_0(NC, i) <> 0 Then
                str_temp = Format(y_Sigma_0(NC, i), "#########0.00")
                If Len(str_temp) < 13 Then
                    str_temp = StrDup(13 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp

                str_temp = Format(y2_Segm(i), "###0.00")
                If Len(str_temp) < 7 Then
                    str_temp = StrDup(7 - Len(str_temp), " ") + str_temp
                End If
                Mid(str_temp, Len(str_temp) - 2, 1) = "."
                str += str_temp

                str += "     -        -       -         -         -         -       -      -"
                str += vbCrLf

            End If

        Next i

        ' The final rule closes the table; callers concatenate it after whichever header they
        ' chose.
        str += "-------------------------------------------------------------------------------------------" + vbCrLf

        Return str

    End Function

End Module
