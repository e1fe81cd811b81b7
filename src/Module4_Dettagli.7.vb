' Builds plain-text report tables of the active effective earth pressures along the wall elevation
' and returns each table as one CRLF-separated string. Both functions only read module-level
' state, which must be filled before either is called: the segment count N_Segmenti, the segment
' end heights y1_Segm and y2_Segm, the water level Hw, the unit code Units, and the per-segment
' vertical stress, ka and active stress arrays. Each segment produces two rows, one for each end,
' followed by a dashed separator. The two functions print the same static columns and differ only
' in the seismic coefficient and the seismic ka and stress arrays they use.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module Module4_Dettagli
    Public Function Scrivi_Tens_ka_Terreno_M2() As String
        Dim i As Integer
        Dim Slin As String = ""
        Slin = Slin & "*** TENSIONI ATTIVE EFFICACI LUNGO L'ELEVAZIONE ***" & vbCrLf
        Slin = Slin & "                ( MONONOBE - OKABE )               " & vbCrLf
        Slin = Slin & "---------------------------------------------------" & vbCrLf
        Slin = Slin & "Legenda:  " & vbCrLf
        Slin = Slin & "z          = Quota a partire dal piano fondazione" & vbCrLf
        Slin = Slin & "sig_V      = Tensione verticale efficace" & vbCrLf
        Slin = Slin & "ka         = coefficiente di spinta attiva" & vbCrLf
        Slin = Slin & "sig_a      = Tensione attiva efficace" & vbCrLf
        Slin = Slin & "sig_a = sig_V * ka - 2 c Radq(ka)" & vbCrLf
        Slin = Slin & "**         = Tratto parete sotto falda           " & vbCrLf
        Slin = Slin & "" & vbCrLf
        Slin = Slin & "===============================================================================================" & vbCrLf
        Slin = Slin & "TENSIONI EFFICACI ATTIVE - SOLO TERRENO - (Coeff. parziali M2)                                                  " & vbCrLf
        Slin = Slin & "===============================================================================================" & vbCrLf
        Slin = Slin & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        Slin = Slin & "Tratto     z      sig_V    ka     sig_a       sig_V    ka     sig_a       sig_V    ka     sig_a" & vbCrLf
        ' Units values 3, 2 and 1 select the kPa, kg/m2 and t/m2 header row. Any other value
        ' leaves the table with no unit row. The numbers below are printed as stored, with no
        ' conversion.
        If Units = 3 Then Slin = Slin & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        If Units = 2 Then Slin = Slin & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        If Units = 1 Then Slin = Slin & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        Slin = Slin & "===============================================================================================" & vbCrLf

        Dim Rigo As String
        Dim Tipo_t As Integer
        ' The arrays are read 1-based. When N_Segmenti is zero, only the header is returned.
        For i = 1 To N_Segmenti
            Tipo_t = N_terreno_Segm(i)
            ' The two literal spaces in the pattern, plus the extra space added for i < 10, make
            ' the index field 4 characters wide for 1 to 99. For example, i = 5 gives "   5" and i
            ' = 12 gives "  12".
            Rigo = Format(i, "  ##")
            If i < 10 Then Rigo = " " & Rigo
            ' A segment whose two end heights are both at or below Hw has its first two characters
            ' replaced by the "**" marker from the legend, so "   5" becomes "** 5". A segment
            ' that crosses Hw is not marked.
            If y2_Segm(i) <= Hw And y1_Segm(i) <= Hw Then Mid(Rigo, 1, 2) = "**"
            Slin = Slin & Rigo

            ' Format follows the current culture, so the decimal separator may be a comma. Padding
            ' to the field width and then overwriting the character three from the end, which has
            ' two decimals after it, forces a period. For example, 3.5 under a comma culture gives
            ' "3,50", which pads to "     3,50", and position 7 then becomes ".".
            Rigo = Format(y1_Segm(i), "#####0.00")
            ' A value longer than its field is neither padded nor truncated, so every later column
            ' on that row shifts right.
            If Len(Rigo) < 9 Then Rigo = StrDup(9 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            Rigo = Format(SigmaT_v1_D2(i), "######0.00")
            If Len(Rigo) < 10 Then Rigo = StrDup(10 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            ' ka is printed with three decimals, so its separator sits four characters from the
            ' end and Mid targets Len - 3.
            Rigo = Format(ka_D2(i), "##0.000")
            If Len(Rigo) < 7 Then Rigo = StrDup(7 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 3, 1) = "."
            Slin = Slin & Rigo
            ' A negative active stress appears when the cohesion term 2 c Radq(ka) exceeds sig_V *
            ' ka. It is printed as 0.00, and the stored array value is left unchanged.
            If Sig_eff_ka1_D2(i) < 0 Then
                Rigo = Format(0, "#####0.00")
            Else
                Rigo = Format(Sig_eff_ka1_D2(i), "#####0.00")
            End If
            If Len(Rigo) < 9 Then Rigo = StrDup(9 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo

            ' The Sisma Up vertical stress is not stored but derived here by scaling the static
            ' value down by the vertical seismic coefficient. With sig_V = 50 and k_sism_V = 0.1,
            ' the column shows 45.00. The 12-character field leaves a wider gap before this block
            ' than the static sig_V field has.
            Rigo = Format(SigmaT_v1_D2(i) * (1 - k_sism_V), "########0.00")
            If Len(Rigo) < 12 Then Rigo = StrDup(12 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            Rigo = Format(ka_SisUp_D2(i), "##0.000")
            If Len(Rigo) < 7 Then Rigo = StrDup(7 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 3, 1) = "."
            Slin = Slin & Rigo
            If Sig_eff_SisUp1_D2(i) < 0 Then
                Rigo = Format(0, "#####0.00")
            Else
                Rigo = Format(Sig_eff_SisUp1_D2(i), "#####0.00")
            End If
            If Len(Rigo) < 9 Then Rigo = StrDup(9 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo

            ' Sisma Dw scales the stress up instead, so the same 50 with k_sism_V = 0.1 prints
            ' 55.00.
            Rigo = Format(SigmaT_v1_D2(i) * (1 + k_sism_V), "########0.00")
            If Len(Rigo) < 12 Then Rigo = StrDup(12 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            Rigo = Format(ka_SisDw_D2(i), "##0.000")
            If Len(Rigo) < 7 Then Rigo = StrDup(7 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 3, 1) = "."
            Slin = Slin & Rigo
            If Sig_eff_SisDw1_D2(i) < 0 Then
                Rigo = Format(0, "#####0.00")
            Else
                Rigo = Format(Sig_eff_SisDw1_D2(i), "#####0.00")
            End If
            If Len(Rigo) < 9 Then Rigo = StrDup(9 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo

            ' This ends the first row, which holds the values at the y1 end of the segment.
            Slin = Slin & vbCrLf

            ' The second row has no index field, so z is padded to 13 characters. That is the 4
            ' characters of the index plus the 9 of the z column, which keeps z aligned under the
            ' first row.
            Rigo = Format(y2_Segm(i), "#########0.00")
            If Len(Rigo) < 13 Then Rigo = StrDup(13 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            Rigo = Format(SigmaT_v2_D2(i), "######0.00")
            If Len(Rigo) < 10 Then Rigo = StrDup(10 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            ' ka has one value per segment, so the same ka_D2, ka_SisUp_D2 and ka_SisDw_D2 entries
            ' appear on both rows. Only sig_V and sig_a switch to the arrays for the y2 end.
            Rigo = Format(ka_D2(i), "##0.000")
            If Len(Rigo) < 7 Then Rigo = StrDup(7 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 3, 1) = "."
            Slin = Slin & Rigo
            ' The same clamp applies at the y2 end: a negative Sig_eff_ka2_D2 is shown as 0.00.
            If Sig_eff_ka2_D2(i) < 0 Then
                Rigo = Format(0, "#####0.00")
            Else
                Rigo = Format(Sig_eff_ka2_D2(i), "#####0.00")
            End If
            If Len(Rigo) < 9 Then Rigo = StrDup(9 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo

            ' The y2-end seismic vertical stresses are derived from SigmaT_v2_D2 with the same (1
            ' - k) and (1 + k) factors as the first row.
            Rigo = Format(SigmaT_v2_D2(i) * (1 - k_sism_V), "########0.00")
            If Len(Rigo) < 12 Then Rigo = StrDup(12 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            Rigo = Format(ka_SisUp_D2(i), "##0.000")
            If Len(Rigo) < 7 Then Rigo = StrDup(7 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 3, 1) = "."
            Slin = Slin & Rigo
            If Sig_eff_SisUp2_D2(i) < 0 Then
                Rigo = Format(0, "#####0.00")
            Else
                Rigo = Format(Sig_eff_SisUp2_D2(i), "#####0.00")
            End If
            If Len(Rigo) < 9 Then Rigo = StrDup(9 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo

            Rigo = Format(SigmaT_v2_D2(i) * (1 + k_sism_V), "########0.00")
            If Len(Rigo) < 12 Then Rigo = StrDup(12 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            Rigo = Format(ka_SisDw_D2(i), "##0.000")
            If Len(Rigo) < 7 Then Rigo = StrDup(7 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 3, 1) = "."
            Slin = Slin & Rigo
            If Sig_eff_SisDw2_D2(i) < 0 Then
                Rigo = Format(0, "#####0.00")
            Else
                Rigo = Format(Sig_eff_SisDw2_D2(i), "#####0.00")
            End If
            If Len(Rigo) < 9 Then Rigo = StrDup(9 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo

            Slin = Slin & vbCrLf
            ' The dashed line closes each segment's pair of rows, so the report always has three
            ' lines per segment after the header.
            Slin = Slin & "-----------------------------------------------------------------------------------------------" & vbCrLf
        Next i
        ' The result is returned through the function name. The string is built by repeated
        ' concatenation, so its length grows linearly with N_Segmenti.
        Scrivi_Tens_ka_Terreno_M2 = Slin
    End Function
    ''' <summary>
    ''' This function has the same layout and the same static columns as Scrivi_Tens_ka_Terreno_M2.
    ''' Only the seismic blocks differ: they read RIB_k_sism_V, RIB_ka_SisUp_D2, RIB_ka_SisDw_D2 and
    ''' the RIB_Sig_eff_* arrays, which must hold their values before this call.
    ''' </summary>
    Public Function Scrivi_Tens_ka_Terreno_M2_RIB() As String
        Dim i As Integer
        Dim Slin As String = ""
        Slin = Slin & "*** TENSIONI ATTIVE EFFICACI LUNGO L'ELEVAZIONE ***" & vbCrLf
        Slin = Slin & "    PER LE SOLE VERIFICHE A RIBALTAMENTO IN CONDIZIONI SISMICHE (NTC18 - 7.11.6.2.1) " & vbCrLf
        Slin = Slin & "-------------------------------------------------------------------------------------" & vbCrLf
        Slin = Slin & "Legenda:  " & vbCrLf
        Slin = Slin & "z          = Quota a partire dal piano fondazione" & vbCrLf
        Slin = Slin & "sig_V      = Tensione verticale efficace" & vbCrLf
        Slin = Slin & "ka         = coefficiente di spinta attiva" & vbCrLf
        Slin = Slin & "sig_a      = Tensione attiva efficace" & vbCrLf
        Slin = Slin & "sig_a = sig_V * ka - 2 c Radq(ka)" & vbCrLf
        Slin = Slin & "**         = Tratto parete sotto falda           " & vbCrLf
        Slin = Slin & "" & vbCrLf
        Slin = Slin & "===============================================================================================" & vbCrLf
        Slin = Slin & "TENSIONI EFFICACI ATTIVE - SOLO TERRENO - (Coeff. parziali M2)                                                  " & vbCrLf
        Slin = Slin & "===============================================================================================" & vbCrLf
        Slin = Slin & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        Slin = Slin & "Tratto     z      sig_V    ka     sig_a       sig_V    ka     sig_a       sig_V    ka     sig_a" & vbCrLf
        If Units = 3 Then Slin = Slin & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        If Units = 2 Then Slin = Slin & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        If Units = 1 Then Slin = Slin & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        Slin = Slin & "===============================================================================================" & vbCrLf

        Dim Rigo As String
        Dim Tipo_t As Integer
        For i = 1 To N_Segmenti
            Tipo_t = N_terreno_Segm(i)
            Rigo = Format(i, "  ##")
            If i < 10 Then Rigo = " " & Rigo
            ' The below-water marker uses the same rule as the other report: both segment ends at
            ' or below Hw.
            If y2_Segm(i) <= Hw And y1_Segm(i) <= Hw Then Mid(Rigo, 1, 2) = "**"
            Slin = Slin & Rigo

            ' The decimal separator is forced to a period as in the other report, by overwriting
            ' the character three from the end after padding to 9.
            Rigo = Format(y1_Segm(i), "#####0.00")
            If Len(Rigo) < 9 Then Rigo = StrDup(9 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            Rigo = Format(SigmaT_v1_D2(i), "######0.00")
            If Len(Rigo) < 10 Then Rigo = StrDup(10 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            Rigo = Format(ka_D2(i), "##0.000")
            If Len(Rigo) < 7 Then Rigo = StrDup(7 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 3, 1) = "."
            Slin = Slin & Rigo
            If Sig_eff_ka1_D2(i) < 0 Then
                Rigo = Format(0, "#####0.00")
            Else
                Rigo = Format(Sig_eff_ka1_D2(i), "#####0.00")
            End If
            If Len(Rigo) < 9 Then Rigo = StrDup(9 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo

            ' The Up column here scales by RIB_k_sism_V rather than k_sism_V. With the same static
            ' stress, the two reports can therefore show different seismic sig_V values.
            Rigo = Format(SigmaT_v1_D2(i) * (1 - RIB_k_sism_V), "########0.00")
            If Len(Rigo) < 12 Then Rigo = StrDup(12 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            Rigo = Format(RIB_ka_SisUp_D2(i), "##0.000")
            If Len(Rigo) < 7 Then Rigo = StrDup(7 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 3, 1) = "."
            Slin = Slin & Rigo
            ' A negative RIB_Sig_eff_SisUp1_D2 value is printed as 0.00 without changing the
            ' array.
            If RIB_Sig_eff_SisUp1_D2(i) < 0 Then
                Rigo = Format(0, "#####0.00")
            Else
                Rigo = Format(RIB_Sig_eff_SisUp1_D2(i), "#####0.00")
            End If
            If Len(Rigo) < 9 Then Rigo = StrDup(9 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo

            ' This is the Dw counterpart, again scaled with RIB_k_sism_V, so sig_V = 50 and
            ' RIB_k_sism_V = 0.05 print 52.50.
            Rigo = Format(SigmaT_v1_D2(i) * (1 + RIB_k_sism_V), "########0.00")
            If Len(Rigo) < 12 Then Rigo = StrDup(12 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            ' The Dw ka also comes from its own RIB_ array instead of ka_SisDw_D2, formatted with
            ' three decimals and Len - 3 for the separator.
            Rigo = Format(RIB_ka_SisDw_D2(i), "##0.000")
            If Len(Rigo) < 7 Then Rigo = StrDup(7 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 3, 1) = "."
            Slin = Slin & Rigo
            If RIB_Sig_eff_SisDw1_D2(i) < 0 Then
                Rigo = Format(0, "#####0.00")
            Else
                Rigo = Format(RIB_Sig_eff_SisDw1_D2(i), "#####0.00")
            End If
            If Len(Rigo) < 9 Then Rigo = StrDup(9 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo

            ' This ends the row for the y1 end, and the y2 row follows.
            Slin = Slin & vbCrLf

            ' The second row for the y2 end uses the same 13-character z field, which keeps its
            ' columns under those of the first row.
            Rigo = Format(y2_Segm(i), "#########0.00")
            If Len(Rigo) < 13 Then Rigo = StrDup(13 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            Rigo = Format(SigmaT_v2_D2(i), "######0.00")
            If Len(Rigo) < 10 Then Rigo = StrDup(10 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            Rigo = Format(ka_D2(i), "##0.000")
            If Len(Rigo) < 7 Then Rigo = StrDup(7 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 3, 1) = "."
            Slin = Slin & Rigo
            ' The static sig_a at the y2 end is shared with the other report, so both tables print
            ' identical static values for a segment.
            If Sig_eff_ka2_D2(i) < 0 Then
                Rigo = Format(0, "#####0.00")
            Else
                Rigo = Format(Sig_eff_ka2_D2(i), "#####0.00")
            End If
            If Len(Rigo) < 9 Then Rigo = StrDup(9 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo

            ' The y2-end seismic sig_V is again derived from SigmaT_v2_D2 using the RIB_
            ' coefficient.
            Rigo = Format(SigmaT_v2_D2(i) * (1 - RIB_k_sism_V), "########0.00")
            If Len(Rigo) < 12 Then Rigo = StrDup(12 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            Rigo = Format(RIB_ka_SisUp_D2(i), "##0.000")
            If Len(Rigo) < 7 Then Rigo = StrDup(7 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 3, 1) = "."
            Slin = Slin & Rigo
            If RIB_Sig_eff_SisUp2_D2(i) < 0 Then
                Rigo = Format(0, "#####0.00")
            Else
                Rigo = Format(RIB_Sig_eff_SisUp2_D2(i), "#####0.00")
            End If
            If Len(Rigo) < 9 Then Rigo = StrDup(9 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo

            Rigo = Format(SigmaT_v2_D2(i) * (1 + RIB_k_sism_V), "########0.00")
            If Len(Rigo) < 12 Then Rigo = StrDup(12 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo
            Rigo = Format(RIB_ka_SisDw_D2(i), "##0.000")
            If Len(Rigo) < 7 Then Rigo = StrDup(7 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 3, 1) = "."
            Slin = Slin & Rigo
            If RIB_Sig_eff_SisDw2_D2(i) < 0 Then
                Rigo = Format(0, "#####0.00")
            Else
                Rigo = Format(RIB_Sig_eff_SisDw2_D2(i), "#####0.00")
            End If
            If Len(Rigo) < 9 Then Rigo = StrDup(9 - Len(Rigo), " ") & Rigo
            Mid(Rigo, Len(Rigo) - 2, 1) = "."
            Slin = Slin & Rigo

            Slin = Slin & vbCrLf
            ' The separator line closes the segment's pair of rows.
            Slin = Slin & "-----------------------------------------------------------------------------------------------" & vbCrLf
        Next i
        ' The assembled table is returned through the function name, with the same
        ' three-lines-per-segment structure as the other report.
        Scrivi_Tens_ka_Terreno_M2_RIB = Slin
    End Function

End Module
