' Builds fixed-width text blocks for a calculation report on water acting on a wall, one block per
' load combination NC, all read from module-level arrays that must already be filled before these
' functions are called. The pressure writers list, for every submerged segment, the pressure at
' the segment's top and bottom quotes, split into unfactored value, combination coefficient and
' design value; the force writers list one row per segment with resultant, components and point of
' application. The _RIB variants read parallel RIB_ arrays and are used for combinations 8 and 9,
' and each header function emits the legend printed before its table. Every function returns
' Nothing when its water height is zero or negative, so nothing is appended for that side.
Partial Module Module4_Dettagli

    ''' <summary>
    ''' Returns the pressure table for combination NC (1 to 7) on the upstream side, using the
    ''' Sig_W1/Sig_W2 arrays indexed by combination and segment.
    ''' </summary>
    Public Function Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_MONTE(ByVal NC As Integer) As String

        'In funzione della combinazione di carico
        Dim i As Integer         'indice progressivo
        Dim Stringa_Out As String
        Dim Stringa_In As String
        Dim G1 As Single

        ' With no water above the foundation plane the function exits before assigning its result,
        ' so it returns Nothing, which string concatenation treats as empty text.
        If Hw <= 0 Then Exit Function

        ' The combination coefficient depends only on NC: 1 and 2 use A1_2 and A2_2, 3 uses EQU_2,
        ' and 4 to 7 all share Csi2(1).
        If NC = 1 Then G1 = A1_2
        If NC = 2 Then G1 = A2_2
        If NC = 3 Then G1 = EQU_2
        If NC = 4 Then G1 = Csi2(1)
        If NC = 5 Then G1 = Csi2(1)
        If NC = 6 Then G1 = Csi2(1)
        If NC = 7 Then G1 = Csi2(1)

        Stringa_Out = ""
        Stringa_Out = Stringa_Out & (Chr(13) & Chr(10))
        ' The title line repeats the combination number and its Comb_Description entry, so the
        ' table can be matched to its combination in the report.
        Stringa_Out = Stringa_Out & ("COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf)
        Stringa_Out = Stringa_Out & ("==========================================================" & vbCrLf)
        Stringa_Out = Stringa_Out & ("Coefficiente di combinazione delle azioni:                " & vbCrLf)
        ' Tipo_Forza(1) labels the action type, shown as unfavourable next to the coefficient.
        Stringa_Out = Stringa_Out & ("Spinta idrostatica:  G_1 = " & Format(G1, "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbCrLf)
        Stringa_Out = Stringa_Out & ("----------------------------------------------------------" & vbCrLf)
        Stringa_Out = Stringa_Out & ("Tratto     z       pW     G_1    pWd  " & vbCrLf)
        ' The unit row is chosen by Units (3 kPa, 2 kg/m2, 1 t/m2); any other value prints no unit
        ' row, while the numbers themselves are written as stored.
        If Units = 3 Then Stringa_Out = Stringa_Out & ("  n.      [m]     [kPa]   [-]   [kPa]   " & vbCrLf)
        If Units = 2 Then Stringa_Out = Stringa_Out & ("  n.      [m]    [kg/m2]  [-]  [kg/m2]  " & vbCrLf)
        If Units = 1 Then Stringa_Out = Stringa_Out & ("  n.      [m]    [t/m2]   [-]  [t/m2]   " & vbCrLf)
        Stringa_Out = Stringa_Out & ("==========================================================" & vbCrLf)

        Dim N1, N2, N3, N4 As Single

        ' Each segment produces two text lines, the first at quote y1_Segm (with the segment
        ' number) and the second at y2_Segm, followed by a dashed separator.
        For i = 1 To Nro_Segmenti_SottoFalda
            ' Format(i, " ##") gives a space plus the digits, and a single-digit number gets one
            ' more leading space, so the number column is always 3 characters wide, e.g. 5 becomes
            ' "  5" and 12 becomes " 12".
            Stringa_In = Format(i, " ##")
            If i < 10 Then Stringa_In = " " & Stringa_In
            Stringa_Out = Stringa_Out & (Stringa_In)
            'Segmento del muro da z1  a z2

            Stringa_In = Format(y1_Segm(i), "######0.00")
            ' Values are left-padded with spaces to a fixed width of 10, then the third-from-last
            ' character is overwritten with "." so the decimal mark is a point whatever separator
            ' the locale uses; for example 3,5 formatted as "3,50" becomes "      3.50".
            If Len(Stringa_In) < 10 Then Stringa_In = StrDup(10 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            ' The design pressure at the top of the segment is the static value minus the Din
            ' value for this combination and segment.
            N1 = Sig_W1_Stat(NC, i) - Sig_W1_Din(NC, i)
            ' Dividing the design pressure by G1 gives back the unfactored pW printed in the pW
            ' column; for example a static 12.0 and Din 2.0 give N1 = 10.0, and with G1 = 1.3 the
            ' row shows about 7.69, 1.3 and 10.00.
            N2 = N1 / G1

            'n2 è in kPa
            Stringa_In = Format(N2, "######0.00")
            If Len(Stringa_In) < 10 Then Stringa_In = StrDup(10 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            'n3 è ADIMENSIONALE
            N3 = G1
            ' The coefficient column keeps one decimal, so the point is forced at the
            ' second-from-last character and the field is 6 wide.
            Stringa_In = Format(N3, "###0.0")
            If Len(Stringa_In) < 6 Then Stringa_In = StrDup(6 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 1, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            'N4 è in kPa
            N4 = N1
            ' The design pressure column is 8 characters wide with two decimals, so the point
            ' again replaces the third-from-last character.
            Stringa_In = Format(N4, "####0.00")
            If Len(Stringa_In) < 8 Then Stringa_In = StrDup(8 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_Out = Stringa_Out & (vbCrLf)

            ' The second line has no segment number, so its quote field is 13 wide, the
            ' 3-character number column plus the 10-character quote column, keeping z2 aligned
            ' under z1.
            Stringa_In = Format(y2_Segm(i), "#########0.00")
            If Len(Stringa_In) < 13 Then Stringa_In = StrDup(13 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            ' The bottom-end pressures come from the Sig_W2 arrays and are processed exactly like
            ' the top end, so both lines share the same column widths.
            N1 = Sig_W2_Stat(NC, i) - Sig_W2_Din(NC, i)
            N2 = N1 / G1

            'n2 è in kPa
            Stringa_In = Format(N2, "######0.00")
            If Len(Stringa_In) < 10 Then Stringa_In = StrDup(10 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            'n3 è ADIMENSIONALE
            N3 = G1
            Stringa_In = Format(N3, "###0.0")
            If Len(Stringa_In) < 6 Then Stringa_In = StrDup(6 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 1, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            'N4 è in kPa
            N4 = N1
            Stringa_In = Format(N4, "####0.00")
            If Len(Stringa_In) < 8 Then Stringa_In = StrDup(8 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_Out = Stringa_Out & (vbCrLf)

            ' The separator after each segment pairs its two lines visually; no closing line is
            ' added after the loop since the last separator serves that role.
            Stringa_Out = Stringa_Out & ("----------------------------------------------------------" & vbCrLf)
        Next i

        ' The accumulated text is returned only after all segments are written;
        ' Nro_Segmenti_SottoFalda equal to zero leaves just the header.
        Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_MONTE = Stringa_Out

    End Function

    ''' <summary>
    ''' Same table as the upstream pressure writer but for combinations 8 and 9, reading the
    ''' RIB_Sig_W1/RIB_Sig_W2 arrays instead.
    ''' </summary>
    Public Function Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_MONTE_RIB(ByVal NC As Integer) As String

        'In funzione della combinazione di carico
        Dim i As Integer         'indice progressivo
        Dim Stringa_Out As String
        Dim Stringa_In As String
        Dim G1 As Single

        ' Exits early like the other writers, returning Nothing when Hw is not positive.
        If Hw <= 0 Then Exit Function

        ' Both combinations handled here take their coefficient from Csi2(1), the same entry used
        ' for combinations 4 to 7.
        If NC = 8 Then G1 = Csi2(1)
        If NC = 9 Then G1 = Csi2(1)

        Stringa_Out = ""
        Stringa_Out = Stringa_Out & (Chr(13) & Chr(10))
        Stringa_Out = Stringa_Out & ("COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf)
        Stringa_Out = Stringa_Out & ("==========================================================" & vbCrLf)
        Stringa_Out = Stringa_Out & ("Coefficiente di combinazione delle azioni:                " & vbCrLf)
        Stringa_Out = Stringa_Out & ("Spinta idrostatica:  G_1 = " & Format(G1, "0.00") & " (" & Tipo_Forza(1) & " Sfav. )" & vbCrLf)
        Stringa_Out = Stringa_Out & ("----------------------------------------------------------" & vbCrLf)
        Stringa_Out = Stringa_Out & ("Tratto     z       pW     G_1    pWd  " & vbCrLf)
        If Units = 3 Then Stringa_Out = Stringa_Out & ("  n.      [m]     [kPa]   [-]   [kPa]   " & vbCrLf)
        If Units = 2 Then Stringa_Out = Stringa_Out & ("  n.      [m]    [kg/m2]  [-]  [kg/m2]  " & vbCrLf)
        If Units = 1 Then Stringa_Out = Stringa_Out & ("  n.      [m]    [t/m2]   [-]  [t/m2]   " & vbCrLf)
        Stringa_Out = Stringa_Out & ("==========================================================" & vbCrLf)

        Dim N1, N2, N3, N4 As Single

        For i = 1 To Nro_Segmenti_SottoFalda
            Stringa_In = Format(i, " ##")
            If i < 10 Then Stringa_In = " " & Stringa_In
            Stringa_Out = Stringa_Out & (Stringa_In)
            'Segmento del muro da z1  a z2

            Stringa_In = Format(y1_Segm(i), "######0.00")
            If Len(Stringa_In) < 10 Then Stringa_In = StrDup(10 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            ' Top-end design pressure is RIB static minus RIB Din, and dividing by G1 again
            ' recovers the unfactored value for the pW column.
            N1 = RIB_Sig_W1_Stat(NC, i) - RIB_Sig_W1_Din(NC, i)
            N2 = N1 / G1

            'n2 è in kPa
            Stringa_In = Format(N2, "######0.00")
            If Len(Stringa_In) < 10 Then Stringa_In = StrDup(10 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            'n3 è ADIMENSIONALE
            N3 = G1
            Stringa_In = Format(N3, "###0.0")
            If Len(Stringa_In) < 6 Then Stringa_In = StrDup(6 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 1, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            'N4 è in kPa
            N4 = N1
            Stringa_In = Format(N4, "####0.00")
            If Len(Stringa_In) < 8 Then Stringa_In = StrDup(8 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_Out = Stringa_Out & (vbCrLf)

            Stringa_In = Format(y2_Segm(i), "#########0.00")
            If Len(Stringa_In) < 13 Then Stringa_In = StrDup(13 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            ' Bottom-end values use the RIB_Sig_W2 pair, mirroring the top-end computation so both
            ' lines of the segment stay consistent.
            N1 = RIB_Sig_W2_Stat(NC, i) - RIB_Sig_W2_Din(NC, i)
            N2 = N1 / G1

            'n2 è in kPa
            Stringa_In = Format(N2, "######0.00")
            If Len(Stringa_In) < 10 Then Stringa_In = StrDup(10 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            'n3 è ADIMENSIONALE
            N3 = G1
            Stringa_In = Format(N3, "###0.0")
            If Len(Stringa_In) < 6 Then Stringa_In = StrDup(6 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 1, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            'N4 è in kPa
            N4 = N1
            Stringa_In = Format(N4, "####0.00")
            If Len(Stringa_In) < 8 Then Stringa_In = StrDup(8 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_Out = Stringa_Out & (vbCrLf)

            Stringa_Out = Stringa_Out & ("----------------------------------------------------------" & vbCrLf)
        Next i
        ' The complete text is returned here, empty apart from headers when there are no submerged
        ' segments.
        Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_MONTE_RIB = Stringa_Out

    End Function

    ''' <summary>
    ''' Returns the section title and legend that explain the columns of the force tables; it writes
    ''' nothing when Hw is not positive.
    ''' </summary>
    Public Function Scrivi_Intestazione_FORZE_h2o_MONTE() As String

        ' Uses the same Hw guard as the force writers, so the legend and its tables appear or
        ' disappear together.
        If Hw <= 0 Then
            Exit Function
        End If

        Dim Stringa_Out As String

        Stringa_Out = ""
        Stringa_Out = Stringa_Out & (Chr(13) & Chr(10))
        Stringa_Out = Stringa_Out & (Chr(13) & Chr(10))
        ' The + operator here joins strings the same way as & elsewhere, because both operands are
        ' String.
        Stringa_Out = Stringa_Out + ("===================================================================" & vbCrLf)
        Stringa_Out = Stringa_Out + (" ***     SPINTE IDROSTATICHE DI CALCOLO LUNGO L'ELEVAZIONE     *** " & vbCrLf)
        Stringa_Out = Stringa_Out + ("===================================================================" & vbCrLf)
        Stringa_Out = Stringa_Out + ("Legenda:  " & vbCrLf)
        Stringa_Out = Stringa_Out + ("z          = Quota a partire dal piano fondazione" & vbCrLf)
        Stringa_Out = Stringa_Out + ("Csi        = Angolo inclinazione paramento (orario rispetto all'orizzontale)" & vbCrLf)
        Stringa_Out = Stringa_Out + ("Alpha      = Angolo inclinazione Spinta (antiorario rispetto all'orizzontale)" & vbCrLf)
        Stringa_Out = Stringa_Out + ("F_T        = Valore complessivo di Spinta" & vbCrLf)
        Stringa_Out = Stringa_Out + ("F_x        = Componente orizzontale di spinta (>0 verso sinistra - ribaltante)" & vbCrLf)
        Stringa_Out = Stringa_Out + ("F_y        = Componente verticale di spinta   (>0 verso il basso - stabilizz.)" & vbCrLf)
        Stringa_Out = Stringa_Out + ("x_P,y_P    = Coordinate x,y punto di applicazione" & vbCrLf)
        Stringa_Out = Stringa_Out + ("" & vbCrLf)
        Scrivi_Intestazione_FORZE_h2o_MONTE = Stringa_Out

    End Function

    ''' <summary>
    ''' Returns the force table for combination NC on the upstream side, one row per submerged
    ''' segment, from the SW_ arrays indexed by combination and segment.
    ''' </summary>
    Public Function Scrivi_FORZE_h2o_MONTE(ByVal NC As Integer) As String
        'In funzione della combinazione di carico

        If Hw <= 0 Then
            Exit Function
        End If

        Dim i As Integer         'indice progressivo
        Dim N_terr As Integer
        Dim Stringa_Out As String
        Dim Stringa_In As String
        Dim Csi_i, Alpha As Single

        Stringa_Out = ""
        Stringa_Out = Stringa_Out & (Chr(13) & Chr(10))
        Stringa_Out = Stringa_Out & ("COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf)
        Stringa_Out = Stringa_Out & ("==================================================================================" & vbCrLf)
        Stringa_Out = Stringa_Out & ("Tratto   da z    a z     Csi   Alpha      F_T       F_x       F_y     x_P    y_P  " & vbCrLf)
        ' Force units follow Units in the same way as the pressure tables: kN, kg or t, with
        ' coordinates always in metres.
        If Units = 3 Then Stringa_Out = Stringa_Out & ("  n.      [m]    [m]     [°]    [°]      [kN]      [kN]      [kN]     [m]    [m]  " & vbCrLf)
        If Units = 2 Then Stringa_Out = Stringa_Out & ("  n.      [m]    [m]     [°]    [°]      [kg]      [kg]      [kg]     [m]    [m]  " & vbCrLf)
        If Units = 1 Then Stringa_Out = Stringa_Out & ("  n.      [m]    [m]     [°]    [°]      [t]       [t]       [t]      [m]    [m]  " & vbCrLf)
        Stringa_Out = Stringa_Out & ("----------------------------------------------------------------------------------" & vbCrLf)

        ' Unlike the pressure tables, each segment gives a single row holding both end quotes, so
        ' there is no separator inside the loop.
        For i = 1 To Nro_Segmenti_SottoFalda

            N_terr = N_terreno_Segm(i)
            Csi_i = Csi_Segm(i)
            ' The thrust angle is taken as the complement of the face angle; a vertical face with
            ' Csi = 90 gives Alpha = 0, a horizontal thrust, and Csi = 80 gives Alpha = 10.
            Alpha = 90 - Csi_i

            Stringa_In = Format(i, " ##")
            If i < 10 Then Stringa_In = " " & Stringa_In
            Stringa_Out = Stringa_Out & (Stringa_In)
            'Segmento del muro da z1  a z2

            Stringa_In = Format(y1_Segm(i), "######0.00")
            If Len(Stringa_In) < 10 Then Stringa_In = StrDup(10 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            ' The end quote uses a narrower 7-character field because it follows the start quote
            ' on the same row.
            Stringa_In = Format(y2_Segm(i), "###0.00")
            If Len(Stringa_In) < 7 Then Stringa_In = StrDup(7 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            ' Both angles are printed in 8-character fields with two decimals and the point forced
            ' in the same way as the other columns.
            Stringa_In = Format(Csi_i, "####0.00")
            If Len(Stringa_In) < 8 Then Stringa_In = StrDup(8 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_In = Format(Alpha, "####0.00")
            If Len(Stringa_In) < 8 Then Stringa_In = StrDup(8 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            ' Resultant and its two components are read directly from SW_Tot, SW_FX and SW_FY;
            ' this function does no force calculation, it only formats stored values.
            Stringa_In = Format(SW_Tot(NC, i), "######0.00")
            If Len(Stringa_In) < 10 Then Stringa_In = StrDup(10 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_In = Format(SW_FX(NC, i), "######0.00")
            If Len(Stringa_In) < 10 Then Stringa_In = StrDup(10 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_In = Format(SW_FY(NC, i), "######0.00")
            If Len(Stringa_In) < 10 Then Stringa_In = StrDup(10 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            ' The application point is written as x in an 8-wide field and y in a 7-wide field,
            ' each with a forced decimal point.
            Stringa_In = Format(SW_Px(NC, i), "####0.00")
            If Len(Stringa_In) < 8 Then Stringa_In = StrDup(8 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_In = Format(SW_Py(NC, i), "###0.00")
            If Len(Stringa_In) < 7 Then Stringa_In = StrDup(7 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_Out = Stringa_Out & (vbCrLf)

        Next i
        ' One dashed line closes the table after the last segment row.
        Stringa_Out = Stringa_Out & ("----------------------------------------------------------------------------------" & vbCrLf)


        Scrivi_FORZE_h2o_MONTE = Stringa_Out

    End Function

    ''' <summary>
    ''' Same force table for the combinations handled by the RIB_ arrays, with identical layout so
    ''' both tables line up in the report.
    ''' </summary>
    Public Function Scrivi_FORZE_h2o_MONTE_RIB(ByVal NC As Integer) As String
        'In funzione della combinazione di carico

        If Hw <= 0 Then
            Exit Function
        End If

        Dim i As Integer         'indice progressivo
        Dim N_terr As Integer
        Dim Stringa_Out As String
        Dim Stringa_In As String
        Dim Csi_i, Alpha As Single

        Stringa_Out = ""
        Stringa_Out = Stringa_Out & (Chr(13) & Chr(10))
        Stringa_Out = Stringa_Out & ("COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf)
        Stringa_Out = Stringa_Out & ("==================================================================================" & vbCrLf)
        Stringa_Out = Stringa_Out & ("Tratto   da z    a z     Csi   Alpha      F_T       F_x       F_y     x_P    y_P  " & vbCrLf)
        If Units = 3 Then Stringa_Out = Stringa_Out & ("  n.      [m]    [m]     [°]    [°]      [kN]      [kN]      [kN]     [m]    [m]  " & vbCrLf)
        If Units = 2 Then Stringa_Out = Stringa_Out & ("  n.      [m]    [m]     [°]    [°]      [kg]      [kg]      [kg]     [m]    [m]  " & vbCrLf)
        If Units = 1 Then Stringa_Out = Stringa_Out & ("  n.      [m]    [m]     [°]    [°]      [t]       [t]       [t]      [m]    [m]  " & vbCrLf)
        Stringa_Out = Stringa_Out & ("----------------------------------------------------------------------------------" & vbCrLf)

        For i = 1 To Nro_Segmenti_SottoFalda

            ' The face angle and its complement are recomputed per segment, exactly as in the
            ' non-RIB table.
            N_terr = N_terreno_Segm(i)
            Csi_i = Csi_Segm(i)
            Alpha = 90 - Csi_i

            Stringa_In = Format(i, " ##")
            If i < 10 Then Stringa_In = " " & Stringa_In
            Stringa_Out = Stringa_Out & (Stringa_In)
            'Segmento del muro da z1  a z2

            Stringa_In = Format(y1_Segm(i), "######0.00")
            If Len(Stringa_In) < 10 Then Stringa_In = StrDup(10 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_In = Format(y2_Segm(i), "###0.00")
            If Len(Stringa_In) < 7 Then Stringa_In = StrDup(7 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_In = Format(Csi_i, "####0.00")
            If Len(Stringa_In) < 8 Then Stringa_In = StrDup(8 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_In = Format(Alpha, "####0.00")
            If Len(Stringa_In) < 8 Then Stringa_In = StrDup(8 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            ' Values come from RIB_SW_Tot, RIB_SW_FX and RIB_SW_FY, which must have been filled
            ' for this NC beforehand.
            Stringa_In = Format(RIB_SW_Tot(NC, i), "######0.00")
            If Len(Stringa_In) < 10 Then Stringa_In = StrDup(10 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_In = Format(RIB_SW_FX(NC, i), "######0.00")
            If Len(Stringa_In) < 10 Then Stringa_In = StrDup(10 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_In = Format(RIB_SW_FY(NC, i), "######0.00")
            If Len(Stringa_In) < 10 Then Stringa_In = StrDup(10 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            ' Application point coordinates come from RIB_SW_Px and RIB_SW_Py with the same field
            ' widths as the non-RIB table.
            Stringa_In = Format(RIB_SW_Px(NC, i), "####0.00")
            If Len(Stringa_In) < 8 Then Stringa_In = StrDup(8 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_In = Format(RIB_SW_Py(NC, i), "###0.00")
            If Len(Stringa_In) < 7 Then Stringa_In = StrDup(7 - Len(Stringa_In), " ") & Stringa_In
            Mid(Stringa_In, Len(Stringa_In) - 2, 1) = "."
            Stringa_Out = Stringa_Out & (Stringa_In)

            Stringa_Out = Stringa_Out & (vbCrLf)

        Next i
        Stringa_Out = Stringa_Out & ("----------------------------------------------------------------------------------" & vbCrLf)


        ' Returns the table, holding only headers and closing line when there are no submerged
        ' segments.
        Scrivi_FORZE_h2o_MONTE_RIB = Stringa_Out

    End Function

    ''' <summary>
    ''' Returns the title and legend for the downstream hydrostatic pressure section, defining the
    ''' static, seismic and hydrodynamic pressure formulas used by its tables.
    ''' </summary>
    Function Scrivi_Intestazione_pressioni_h2o_SiIdro_VALLE() As String
        ' The downstream side is controlled by HwA rather than Hw, so this header can be skipped
        ' even when the upstream tables are written.
        If HwA <= 0 Then
            Exit Function
        End If

        Dim Stringa_Out As String

        Stringa_Out = ""
        Stringa_Out = Stringa_Out & (Chr(13) & Chr(10))
        Stringa_Out = Stringa_Out & (Chr(13) & Chr(10))
        Stringa_Out = Stringa_Out + ("==============================================================" & vbCrLf)
        Stringa_Out = Stringa_Out + ("**  PRESSIONI IDROSTATICHE DI CALCOLO LUNGO STRATI DI VALLE **" & vbCrLf)
        Stringa_Out = Stringa_Out + ("==============================================================" & vbCrLf)
        Stringa_Out = Stringa_Out + ("Legenda:  " & vbCrLf)
        Stringa_Out = Stringa_Out + ("z  = Quota a partire dal piano fondazione" & vbCrLf)
        Stringa_Out = Stringa_Out + ("Hw = altezza falda dal piano fondazione" & vbCrLf)
        Stringa_Out = Stringa_Out + ("zw = (Hw-z) = profondità dal pelo libero" & vbCrLf)
        Stringa_Out = Stringa_Out + ("" & vbCrLf)
        ' The three pW lines give the static pressure and its versions with vertical seismic
        ' coefficient kv reducing or increasing the water unit weight.
        Stringa_Out = Stringa_Out + ("pW = Gamma_W*zw        = Pressione idrostatica" & vbCrLf)
        Stringa_Out = Stringa_Out + ("pW = Gamma_W*(1-kv)*zw = Pressione idrostatica (Sisma Up)" & vbCrLf)
        Stringa_Out = Stringa_Out + ("pW = Gamma_W*(1+kv)*zw = Pressione idrostatica (Sisma Dw)" & vbCrLf)
        Stringa_Out = Stringa_Out + ("G_1                    = Coeff. di combinazione" & vbCrLf)
        Stringa_Out = Stringa_Out + ("pWd= (G_1)*pW          = Pressione idrostatica (di calcolo)" & vbCrLf)
        ' The hydrodynamic pressure grows with the square root of zw*Hw and with ah/g, so it is
        ' zero at the free surface where zw is zero.
        Stringa_Out = Stringa_Out + ("DpW=(7/8)*(ah/g)*Gamma_W*(zw*Hw)^0.5 = pressione idrodinamica" & vbCrLf)
        Stringa_Out = Stringa_Out + ("" & vbCrLf)

        ' The legend text is returned whole; it contains no per-combination data and does not
        ' depend on NC.
        Scrivi_Intestazione_pressioni_h2o_SiIdro_VALLE = Stringa_Out

    End Function

End Module
