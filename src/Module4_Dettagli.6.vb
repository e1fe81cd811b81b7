' Builds two fixed-width plain-text report tables of effective active earth stresses along the
' wall elevation, one row pair per wall segment, for the static case and for seismic action with
' vertical acceleration up and down. Both functions only read module-level arrays indexed 1 to
' N_Segmenti, so those arrays and the seismic coefficients must already hold results before either
' function is called. The second function repeats the first table but takes every seismic column
' from the RIB_ arrays and RIB_k_sism_V, while its static columns come from the same arrays as the
' first. Each number goes through the same steps: formatted, right-padded to a fixed width, then
' given a period as decimal separator.
Partial Module Module4_Dettagli

    ''' <summary>
    ''' Returns the whole table as one string with CRLF line ends. N_Segmenti of zero or less gives
    ''' only the header block. Each segment adds three lines: values at y1, values at y2, and a
    ''' dashed separator.
    ''' </summary>
    Public Function Scrivi_Tens_ka_Terreno_M1() As String
        'Per le Tensioni Attive Terreno dei vari segmenti
        Dim i As Integer
        Dim s As String = ""

        ' The legend formula shows why sig_a can come out negative when cohesion is large; further
        ' down, such values are printed as zero.
        s = s & "*** TENSIONI ATTIVE EFFICACI LUNGO L'ELEVAZIONE ***" & vbCrLf
        s = s & "                ( MONONOBE - OKABE )               " & vbCrLf
        s = s & "---------------------------------------------------" & vbCrLf

        s = s & "Legenda:  " & vbCrLf
        s = s & "z          = Quota a partire dal piano fondazione" & vbCrLf
        s = s & "sig_V      = Tensione verticale efficace" & vbCrLf
        s = s & "ka         = coefficiente di spinta attiva" & vbCrLf
        s = s & "sig_a      = Tensione attiva efficace" & vbCrLf
        s = s & "sig_a = sig_V * ka - 2 c Radq(ka)" & vbCrLf
        s = s & "**         = Tratto parete sotto falda           " & vbCrLf
        s = s & vbCrLf

        s = s & "===============================================================================================" & vbCrLf
        s = s & "TENSIONI EFFICACI ATTIVE - SOLO TERRENO - (Coeff. parziali M1)                                                  " & vbCrLf
        s = s & "===============================================================================================" & vbCrLf
        s = s & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        s = s & "Tratto     z      sig_V    ka     sig_a       sig_V    ka     sig_a       sig_V    ka     sig_a" & vbCrLf
        ' Units picks the unit-label row: 1 for t/m2, 2 for kg/m2, 3 for kPa. Any other value
        ' prints no unit row, and the table goes straight to the closing rule.
        If Units = 3 Then
            s = s & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        End If
        If Units = 2 Then
            s = s & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        End If
        If Units = 1 Then
            s = s & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        End If
        s = s & "===============================================================================================" & vbCrLf

        Dim test As String
        Dim st As Integer
        ' Per-segment row layout widths are 4 for the segment number, then 9, 10, 7, 9 for the
        ' static block and 12, 7, 9 for each seismic block, so each data line is 95 characters
        ' when no value overflows its width.
        For i = 1 To N_Segmenti
            st = N_terreno_Segm(i)

            ' The format string carries two literal spaces before the digits. i=5 gives "  5",
            ' which the next line widens to "   5". i=12 already gives "  12". So the segment
            ' column is 4 characters for indices up to 99.
            test = Format(i, "  ##")
            If i < 10 Then test = " " & test
            ' A segment whose two elevations are both at or below Hw is flagged by overwriting the
            ' first two characters with "**". Example: "   5" becomes "** 5". A segment that only
            ' crosses Hw is not flagged.
            If y2_Segm(i) <= Hw And y1_Segm(i) <= Hw Then Mid$(test, 1, 2) = "**"
            s = s & test

            'z
            test = Format(y1_Segm(i), "#####0.00")
            ' Left-padding with spaces right-aligns the number in its column. A value longer than
            ' the width is not cut, so it pushes the rest of that line to the right.
            If Len(test) < 9 Then test = StrDup(9 - Len(test), " ") & test
            ' Format follows the current culture, which may use a comma as decimal separator.
            ' Overwriting the character three from the end forces a period. Example: 12.5 formats
            ' as "12,50", pads to "    12,50", and position 7 becomes ".", giving "    12.50".
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'sigma_v
            test = Format(SigmaT_v1_D1(i), "######0.00")
            If Len(test) < 10 Then test = StrDup(10 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'ka
            test = Format(ka_D1(i), "##0.000")
            If Len(test) < 7 Then test = StrDup(7 - Len(test), " ") & test
            ' With three decimals the separator sits four characters from the end. Example: 0.333
            ' gives "  0,333", and position 3 becomes ".".
            Mid$(test, Len(test) - 3, 1) = "."
            s = s & test

            'sigma_a
            If Sig_eff_ka1_D1(i) < 0 Then
                test = Format(0, "#####0.00")
            Else
                test = Format(Sig_eff_ka1_D1(i), "#####0.00")
            End If
            If Len(test) < 9 Then test = StrDup(9 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'Sisma verticale Up
            'sigma_v
            test = Format(SigmaT_v1_D1(i) * (1 - k_sism_V), "########0.00")
            If Len(test) < 12 Then test = StrDup(12 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'ka
            test = Format(ka_SisUp_D1(i), "##0.000")
            If Len(test) < 7 Then test = StrDup(7 - Len(test), " ") & test
            Mid$(test, Len(test) - 3, 1) = "."
            s = s & test

            'sigma_a
            If Sig_eff_SisUp1_D1(i) < 0 Then
                test = Format(0, "#####0.00")
            Else
                test = Format(Sig_eff_SisUp1_D1(i), "#####0.00")
            End If
            If Len(test) < 9 Then test = StrDup(9 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'Sisma verticale Dw
            'sigma_v
            test = Format(SigmaT_v1_D1(i) * (1 + k_sism_V), "########0.00")
            If Len(test) < 12 Then test = StrDup(12 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'ka
            test = Format(ka_SisDw_D1(i), "##0.000")
            If Len(test) < 7 Then test = StrDup(7 - Len(test), " ") & test
            Mid$(test, Len(test) - 3, 1) = "."
            s = s & test

            'sigma_a
            If Sig_eff_SisDw1_D1(i) < 0 Then
                test = Format(0, "#####0.00")
            Else
                test = Format(Sig_eff_SisDw1_D1(i), "#####0.00")
            End If
            If Len(test) < 9 Then test = StrDup(9 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            ' Ends the y1 line. The next line repeats the seismic blocks using the y2 arrays.
            s = s & vbCrLf

            'z
            test = Format(y2_Segm(i), "#########0.00")
            If Len(test) < 13 Then test = StrDup(13 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'sigma_v
            test = Format(SigmaT_v2_D1(i), "######0.00")
            If Len(test) < 10 Then test = StrDup(10 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'ka
            test = Format(ka_D1(i), "##0.000")
            If Len(test) < 7 Then test = StrDup(7 - Len(test), " ") & test
            Mid$(test, Len(test) - 3, 1) = "."
            s = s & test

            'sigma_a
            If Sig_eff_ka2_D1(i) < 0 Then
                test = Format(0, "#####0.00")
            Else
                test = Format(Sig_eff_ka2_D1(i), "#####0.00")
            End If
            If Len(test) < 9 Then test = StrDup(9 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'Sisma verticale Up
            'sigma_v
            test = Format(SigmaT_v2_D1(i) * (1 - k_sism_V), "########0.00")
            If Len(test) < 12 Then test = StrDup(12 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'ka
            test = Format(ka_SisUp_D1(i), "##0.000")
            If Len(test) < 7 Then test = StrDup(7 - Len(test), " ") & test
            Mid$(test, Len(test) - 3, 1) = "."
            s = s & test

            'sigma_a
            If Sig_eff_SisUp2_D1(i) < 0 Then
                test = Format(0, "#####0.00")
            Else
                test = Format(Sig_eff_SisUp2_D1(i), "#####0.00")
            End If
            If Len(test) < 9 Then test = StrDup(9 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'sigma_v
            test = Format(SigmaT_v2_D1(i) * (1 + k_sism_V), "########0.00")
            If Len(test) < 12 Then test = StrDup(12 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'ka
            test = Format(ka_SisDw_D1(i), "##0.000")
            If Len(test) < 7 Then test = StrDup(7 - Len(test), " ") & test
            Mid$(test, Len(test) - 3, 1) = "."
            s = s & test

            'sigma_a
            If Sig_eff_SisDw2_D1(i) < 0 Then
                test = Format(0, "#####0.00")
            Else
                test = Format(Sig_eff_SisDw2_D1(i), "#####0.00")
            End If
            If Len(test) < 9 Then test = StrDup(9 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            ' Closes the y2 line, then separates segments with a 95-character dashed rule matching
            ' the row width.
            s = s & vbCrLf
            s = s & "-----------------------------------------------------------------------------------------------" & vbCrLf
        Next i
        Return s
    End Function

    ''' <summary>
    ''' Builds the same table and layout as Scrivi_Tens_ka_Terreno_M1, with a different title. Only
    ''' the seismic up and down columns differ: they use RIB_k_sism_V and the RIB_ka and RIB_Sig_eff
    ''' arrays. The static columns are the same values as in the other function, so the two reports
    ''' match there.
    ''' </summary>
    Public Function Scrivi_Tens_ka_Terreno_M1_RIB() As String
        'Per le Tensioni Attive Terreno dei vari segmenti
        Dim i As Integer
        Dim s As String = ""

        s = s & "*** TENSIONI ATTIVE EFFICACI LUNGO L'ELEVAZIONE ***" & vbCrLf
        s = s & "    PER LE SOLE VERIFICHE A RIBALTAMENTO IN CONDIZIONI SISMICHE (NTC18 - 7.11.6.2.1) " & vbCrLf
        'Inserito V1.0.8 - inizio
        s = s & "-------------------------------------------------------------------------------------" & vbCrLf
        'Inserito V1.0.8 - fine

        s = s & "Legenda:  " & vbCrLf
        s = s & "z          = Quota a partire dal piano fondazione" & vbCrLf
        s = s & "sig_V      = Tensione verticale efficace" & vbCrLf
        s = s & "ka         = coefficiente di spinta attiva" & vbCrLf
        s = s & "sig_a      = Tensione attiva efficace" & vbCrLf
        s = s & "sig_a = sig_V * ka - 2 c Radq(ka)" & vbCrLf
        s = s & "**         = Tratto parete sotto falda           " & vbCrLf
        s = s & vbCrLf

        s = s & "===============================================================================================" & vbCrLf
        s = s & "TENSIONI EFFICACI ATTIVE - SOLO TERRENO - (Coeff. parziali M1)                                                  " & vbCrLf
        s = s & "===============================================================================================" & vbCrLf
        s = s & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        s = s & "Tratto     z      sig_V    ka     sig_a       sig_V    ka     sig_a       sig_V    ka     sig_a" & vbCrLf
        If Units = 3 Then
            s = s & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        End If
        If Units = 2 Then
            s = s & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        End If
        If Units = 1 Then
            s = s & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        End If
        s = s & "===============================================================================================" & vbCrLf

        Dim test As String
        Dim st As Integer
        ' Each segment again gets two value lines and a separator. Padding, decimal-period
        ' replacement and the clamping of negative stresses to 0.00 work exactly as in the first
        ' function.
        For i = 1 To N_Segmenti
            st = N_terreno_Segm(i)

            test = Format(i, "  ##")
            If i < 10 Then test = " " & test
            ' Same fully-below-Hw test as the first function, so both reports mark the same
            ' segments.
            If y2_Segm(i) <= Hw And y1_Segm(i) <= Hw Then Mid$(test, 1, 2) = "**"
            s = s & test

            'z
            test = Format(y1_Segm(i), "#####0.00")
            If Len(test) < 9 Then test = StrDup(9 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'sigma_v
            test = Format(SigmaT_v1_D1(i), "######0.00")
            If Len(test) < 10 Then test = StrDup(10 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'ka
            test = Format(ka_D1(i), "##0.000")
            If Len(test) < 7 Then test = StrDup(7 - Len(test), " ") & test
            Mid$(test, Len(test) - 3, 1) = "."
            s = s & test

            'sigma_a
            If Sig_eff_ka1_D1(i) < 0 Then
                test = Format(0, "#####0.00")
            Else
                test = Format(Sig_eff_ka1_D1(i), "#####0.00")
            End If
            If Len(test) < 9 Then test = StrDup(9 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'Sisma verticale Up
            'sigma_v
            test = Format(SigmaT_v1_D1(i) * (1 - RIB_k_sism_V), "########0.00")
            If Len(test) < 12 Then test = StrDup(12 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'ka
            test = Format(RIB_ka_SisUp_D1(i), "##0.000")
            If Len(test) < 7 Then test = StrDup(7 - Len(test), " ") & test
            Mid$(test, Len(test) - 3, 1) = "."
            s = s & test

            'sigma_a
            If RIB_Sig_eff_SisUp1_D1(i) < 0 Then
                test = Format(0, "#####0.00")
            Else
                test = Format(RIB_Sig_eff_SisUp1_D1(i), "#####0.00")
            End If
            If Len(test) < 9 Then test = StrDup(9 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'Sisma verticale Dw
            'sigma_v
            test = Format(SigmaT_v1_D1(i) * (1 + RIB_k_sism_V), "########0.00")
            If Len(test) < 12 Then test = StrDup(12 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'ka
            test = Format(RIB_ka_SisDw_D1(i), "##0.000")
            If Len(test) < 7 Then test = StrDup(7 - Len(test), " ") & test
            Mid$(test, Len(test) - 3, 1) = "."
            s = s & test

            'sigma_a
            If RIB_Sig_eff_SisDw1_D1(i) < 0 Then
                test = Format(0, "#####0.00")
            Else
                test = Format(RIB_Sig_eff_SisDw1_D1(i), "#####0.00")
            End If
            If Len(test) < 9 Then test = StrDup(9 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            s = s & vbCrLf

            'z
            test = Format(y2_Segm(i), "#########0.00")
            If Len(test) < 13 Then test = StrDup(13 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'sigma_v
            test = Format(SigmaT_v2_D1(i), "######0.00")
            If Len(test) < 10 Then test = StrDup(10 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'ka
            test = Format(ka_D1(i), "##0.000")
            If Len(test) < 7 Then test = StrDup(7 - Len(test), " ") & test
            Mid$(test, Len(test) - 3, 1) = "."
            s = s & test

            'sigma_a
            If Sig_eff_ka2_D1(i) < 0 Then
                test = Format(0, "#####0.00")
            Else
                test = Format(Sig_eff_ka2_D1(i), "#####0.00")
            End If
            If Len(test) < 9 Then test = StrDup(9 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'Sisma verticale Up
            'sigma_v
            test = Format(SigmaT_v2_D1(i) * (1 - RIB_k_sism_V), "########0.00")
            If Len(test) < 12 Then test = StrDup(12 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'ka
            test = Format(RIB_ka_SisUp_D1(i), "##0.000")
            If Len(test) < 7 Then test = StrDup(7 - Len(test), " ") & test
            Mid$(test, Len(test) - 3, 1) = "."
            s = s & test

            'sigma_a
            If RIB_Sig_eff_SisUp2_D1(i) < 0 Then
                test = Format(0, "#####0.00")
            Else
                test = Format(RIB_Sig_eff_SisUp2_D1(i), "#####0.00")
            End If
            If Len(test) < 9 Then test = StrDup(9 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'sigma_v
            test = Format(SigmaT_v2_D1(i) * (1 + RIB_k_sism_V), "########0.00")
            If Len(test) < 12 Then test = StrDup(12 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            'ka
            test = Format(RIB_ka_SisDw_D1(i), "##0.000")
            If Len(test) < 7 Then test = StrDup(7 - Len(test), " ") & test
            Mid$(test, Len(test) - 3, 1) = "."
            s = s & test

            'sigma_a
            If RIB_Sig_eff_SisDw2_D1(i) < 0 Then
                test = Format(0, "#####0.00")
            Else
                test = Format(RIB_Sig_eff_SisDw2_D1(i), "#####0.00")
            End If
            If Len(test) < 9 Then test = StrDup(9 - Len(test), " ") & test
            Mid$(test, Len(test) - 2, 1) = "."
            s = s & test

            s = s & vbCrLf
            s = s & "-----------------------------------------------------------------------------------------------" & vbCrLf
        Next i
        ' Returns the full text. The caller decides where it is written or shown.
        Return s
    End Function

End Module
