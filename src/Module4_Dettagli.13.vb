' Builds plain-text report tables of at-rest (ko) effective horizontal stresses caused by the
' surcharge. There is one table for the M1 partial coefficients and one for M2, plus a fixed
' header and legend for the downhill-side ko stress section. Both table functions read only
' module-level state: Units, N_Segmenti, the per-segment arrays y1_Segm, y2_Segm, N_terreno_Segm
' and the stress arrays, along with Hw, Sovra, k_sism_H and k_sism_V. That state must already be
' computed before either table is called. Each function only builds and returns a string, and
' nothing is changed or written out.
Partial Module Module4_Dettagli

    ' Nota Versione 9.0 -
    ' Tensioni efficaci a riposo per Condizione di SOVRACCARICO
    '--------------------------------------------------
    Function Scrivi_Tens_ko_Sovra_M1() As String

        Dim i As Int32
        ' The whole table is accumulated in tx and becomes the function result. txx holds one
        ' formatted cell at a time before it is appended.
        Dim tx As String = ""
        Dim txx As String
        Dim nj As Int32

        tx = tx & "===============================================================================================" & vbCrLf

        tx = tx & "TENSIONI EFFICACI A RIPOSO - PER SOVRACCARICO - (Coeff. parziali M1)                           " & vbCrLf
        tx = tx & "===============================================================================================" & vbCrLf
        ' Columns come in three groups of static, seismic up and seismic down. Each cell width
        ' below is chosen to line up under these titles, so widths must change together with the
        ' header text.
        tx = tx & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        tx = tx & "Tratto     z      sig_V    ko     sig_H       sig_V    kH    D_sig_H      sig_V    kH    D_sig_H" & vbCrLf


        ' Units picks the label row: 3 gives kPa, 2 gives kg/m2 and 1 gives t/m2. Any other value
        ' prints no unit row, but the table is still produced.
        If Units = 3 Then tx = tx & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        If Units = 2 Then tx = tx & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        If Units = 1 Then tx = tx & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf

        tx = tx & "===============================================================================================" & vbCrLf


        ' Segments are read from index 1, so all per-segment arrays are used 1-based. When
        ' N_Segmenti is 0 the loop does not run and only the header is returned.
        For i = 1 To N_Segmenti
            ' The ko coefficient is looked up by the soil number of the segment. The stress arrays
            ' below are indexed by the segment itself.
            nj = N_terreno_Segm(i)


            ' -------------- Stato STATICO ----------------------------
            ' Numero Tratto e quota inizio
            txx = i.ToString("  ##")
            ' The "  ##" format gives "  5" for 5 and "  12" for 12. Prefixing a space for single
            ' digits makes the index column four characters wide for indices 1 to 99.
            If i < 10 Then txx = " " & txx

            ' A segment whose top and bottom quotas are both at or below Hw gets its first two
            ' characters overwritten with "**". This is the below-water-table mark explained in
            ' the legend.
            If y2_Segm(i) <= Hw And y1_Segm(i) <= Hw Then
                Mid(txx, 1, 2) = "**"
            End If

            tx = tx & txx
            ' Quota inizio
            txx = y1_Segm(i).ToString("#####0.00").PadLeft(9)
            ' The character three places from the end is the decimal separator of a two-decimal
            ' number, and it is overwritten with a period whatever the current culture. For
            ' example "     2,50" becomes "     2.50". Counting from the end keeps this right even
            ' when the number is wider than the pad.
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' --------------------------------------------------------------------------------------------------

            ' -------------- Incremento SOVRACCARICO Q ----------------------------
            ' Tensione verticale efficace - INCREMENTO per SOVRACCARICO Q
            txx = Sovra.ToString("######0.00").PadLeft(10)
            ' The vertical surcharge increment is the single value Sovra, printed unchanged for
            ' every segment and depth.
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' K0 ---------------------------------------------------------
            ' ko *************
            txx = ko_D1(nj).ToString("##0.000").PadLeft(7)
            ' With three decimals the separator is four places from the end, hence Length - 3. For
            ' example "  0,500" becomes "  0.500".
            Mid(txx, txx.Length - 3, 1) = "."
            tx = tx & txx

            ' Tensione efficace orizzontale per lo stato di SOVRACCARICO
            If Sig_q_ko_D1(i) < 0.0 Then
                ' A negative horizontal stress is printed as 0.00. Only the printed text is
                ' clamped; the value in Sig_q_ko_D1 is left as it is.
                txx = 0.0.ToString("#####0.00").PadLeft(9)
            Else
                txx = Sig_q_ko_D1(i).ToString("#####0.00").PadLeft(9)
            End If
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx


            ' Sisma in UP -------------------
            ' INCREMENTO per SOVRACCARICO Q
            txx = (Sovra * (1.0F - k_sism_V)).ToString("########0.00").PadLeft(12)
            ' For the seismic-up case the surcharge is reduced by the vertical seismic
            ' coefficient. For example Sovra 10 with k_sism_V 0.05 gives 10 × 0.95 = 9.50.
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' kH sismico
            txx = k_sism_H.ToString("#0.0000").PadLeft(7)
            ' k_sism_H has four decimals, so the separator sits five places from the end and is
            ' replaced at Length - 4.
            Mid(txx, txx.Length - 4, 1) = "."
            tx = tx & txx

            ' Incremento di Tensione efficace orizzontale per lo stato di SOVRACCARICO
            If Delta_Sig_q_ko_SisUp_D1(i) < 0.0 Then
                ' A negative seismic-up increment is shown as zero, the same display-only clamp
                ' used for the static stress.
                txx = 0.0.ToString("#####0.00").PadLeft(9)
            Else
                txx = Delta_Sig_q_ko_SisUp_D1(i).ToString("#####0.00").PadLeft(9)
            End If
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' FINE Sisma in UP ************************

            ' Sisma in DOWN -------------------
            ' INCREMENTO per SOVRACCARICO Q
            txx = (Sovra * (1.0F + k_sism_V)).ToString("########0.00").PadLeft(12)
            ' For the seismic-down case the surcharge is increased by the same coefficient. For
            ' example Sovra 10 with k_sism_V 0.05 gives 10 × 1.05 = 10.50.
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' kH sismico
            txx = k_sism_H.ToString("#0.0000").PadLeft(7)
            Mid(txx, txx.Length - 4, 1) = "."
            tx = tx & txx

            ' Incremento di Tensione efficace orizzontale per lo stato di SOVRACCARICO
            If Delta_Sig_q_ko_SisDw_D1(i) < 0.0 Then
                ' A negative seismic-down increment is likewise printed as 0.00 without changing
                ' Delta_Sig_q_ko_SisDw_D1.
                txx = 0.0.ToString("#####0.00").PadLeft(9)
            Else
                txx = Delta_Sig_q_ko_SisDw_D1(i).ToString("#####0.00").PadLeft(9)
            End If
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx
            ' FINE Sisma in DOWN ************************

            tx = tx & vbCrLf



            ' ---------------------------  Quota fine tratto ----------------------------------------------
            ' Quota fine
            txx = y2_Segm(i).ToString("#########0.00").PadLeft(13)
            ' The second row of a segment has no index column. Its width of 13 equals the
            ' 4-character index plus the 9-character quota, so the bottom quota lines up under the
            ' top one.
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' Tensione verticale efficace - INCREMENTO per SOVRACCARICO Q
            txx = Sovra.ToString("######0.00").PadLeft(10)
            ' The bottom row repeats the same per-segment values as the top row, because the
            ' arrays hold one value per segment and not per depth. Only the quota differs between
            ' the two rows.
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' K0 ---------------------------------------------------------
            ' ko *************
            txx = ko_D1(nj).ToString("##0.000").PadLeft(7)
            ' ko is again taken from the soil number nj, so both rows of a segment always show the
            ' same coefficient.
            Mid(txx, txx.Length - 3, 1) = "."
            tx = tx & txx

            ' Tensione efficace orizzontale per lo stato di SOVRACCARICO
            If Sig_q_ko_D1(i) < 0.0 Then
                ' The same zero clamp applies on the bottom row, keeping both rows consistent for
                ' a negative stored value.
                txx = 0.0.ToString("#####0.00").PadLeft(9)
            Else
                txx = Sig_q_ko_D1(i).ToString("#####0.00").PadLeft(9)
            End If
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx


            ' Sisma in UP -------------------
            ' INCREMENTO per SOVRACCARICO Q
            txx = (Sovra * (1.0F - k_sism_V)).ToString("########0.00").PadLeft(12)
            ' The seismic-up vertical value is recomputed from Sovra and k_sism_V with the same
            ' formula as the top row.
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' kH sismico
            txx = k_sism_H.ToString("#0.0000").PadLeft(7)
            Mid(txx, txx.Length - 4, 1) = "."
            tx = tx & txx

            ' Incremento di Tensione efficace orizzontale per lo stato di SOVRACCARICO
            If Delta_Sig_q_ko_SisUp_D1(i) < 0.0 Then
                ' This mirrors the top-row seismic-up increment, including the clamp to zero.
                txx = 0.0.ToString("#####0.00").PadLeft(9)
            Else
                txx = Delta_Sig_q_ko_SisUp_D1(i).ToString("#####0.00").PadLeft(9)
            End If
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' FINE Sisma in UP ************************

            ' Sisma in DOWN -------------------
            ' INCREMENTO per SOVRACCARICO Q
            txx = (Sovra * (1.0F + k_sism_V)).ToString("########0.00").PadLeft(12)
            ' The seismic-down vertical value is recomputed as Sovra × (1 + k_sism_V), equal to
            ' the top-row value.
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' kH sismico
            txx = k_sism_H.ToString("#0.0000").PadLeft(7)
            Mid(txx, txx.Length - 4, 1) = "."
            tx = tx & txx

            ' Incremento di Tensione efficace orizzontale per lo stato di SOVRACCARICO
            If Delta_Sig_q_ko_SisDw_D1(i) < 0.0 Then
                ' This mirrors the top-row seismic-down increment, including the clamp to zero.
                txx = 0.0.ToString("#####0.00").PadLeft(9)
            Else
                txx = Delta_Sig_q_ko_SisDw_D1(i).ToString("#####0.00").PadLeft(9)
            End If
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx
            ' FINE Sisma in DOWN ************************

            tx = tx & vbCrLf

            ' A dashed line closes each segment's pair of rows, so every segment takes three lines
            ' of output.
            tx = tx & "-----------------------------------------------------------------------------------------------" & vbCrLf

        Next


        ' ======================================================================================================

        Scrivi_Tens_ko_Sovra_M1 = tx

    End Function


    ''' <summary>
    ''' Produces the same layout as the M1 table but reads ko_D2 and the D2 stress arrays. A column
    ''' or format change made in one function must be repeated in the other to keep the two reports
    ''' identical in shape.
    ''' </summary>
    Function Scrivi_Tens_ko_Sovra_M2() As String

        Dim i As Int32
        Dim tx As String = ""
        Dim txx As String
        Dim nj As Int32

        tx = tx & "===============================================================================================" & vbCrLf

        ' Only the title text differs from the M1 header. Every other header row must stay the
        ' same width as the data cells below.
        tx = tx & "TENSIONI EFFICACI A RIPOSO - PER SOVRACCARICO - (Coeff. parziali M2)                                                  " & vbCrLf
        tx = tx & "===============================================================================================" & vbCrLf
        tx = tx & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        tx = tx & "Tratto     z      sig_V    ko     sig_H       sig_V    kH    D_sig_H      sig_V    kH    D_sig_H" & vbCrLf


        If Units = 3 Then tx = tx & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        If Units = 2 Then tx = tx & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        If Units = 1 Then tx = tx & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf

        tx = tx & "===============================================================================================" & vbCrLf


        For i = 1 To N_Segmenti
            ' The soil index selects ko_D2, while the D2 stress arrays are read by segment index,
            ' as in the M1 version.
            nj = N_terreno_Segm(i)


            ' -------------- Stato STATICO ----------------------------
            ' Numero Tratto e quota inizio
            txx = i.ToString("  ##")
            If i < 10 Then txx = " " & txx

            ' Below-water-table segments are marked with "**" by the same rule on Hw as in the M1
            ' table.
            If y2_Segm(i) <= Hw And y1_Segm(i) <= Hw Then
                Mid(txx, 1, 2) = "**"
            End If

            tx = tx & txx
            ' Quota inizio
            txx = y1_Segm(i).ToString("#####0.00").PadLeft(9)
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' --------------------------------------------------------------------------------------------------

            ' -------------- Incremento SOVRACCARICO Q ----------------------------
            ' Tensione verticale efficace - INCREMENTO per SOVRACCARICO Q
            txx = Sovra.ToString("######0.00").PadLeft(10)
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' K0 ---------------------------------------------------------
            ' ko *************
            txx = ko_D2(nj).ToString("##0.000").PadLeft(7)
            ' The three-decimal ko value gets its separator replaced at Length - 3, giving for
            ' example "  0.450".
            Mid(txx, txx.Length - 3, 1) = "."
            tx = tx & txx

            ' Tensione efficace orizzontale per lo stato di SOVRACCARICO
            If Sig_q_ko_D2(i) < 0.0 Then
                ' A negative M2 static horizontal stress is printed as 0.00 while the array keeps
                ' its value.
                txx = 0.0.ToString("#####0.00").PadLeft(9)
            Else
                txx = Sig_q_ko_D2(i).ToString("#####0.00").PadLeft(9)
            End If
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx


            ' Sisma in UP -------------------
            ' INCREMENTO per SOVRACCARICO Q
            txx = (Sovra * (1.0F - k_sism_V)).ToString("########0.00").PadLeft(12)
            ' This is the seismic-up surcharge, Sovra × (1 - k_sism_V). It does not depend on the
            ' M2 coefficients, so it matches the M1 table.
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' kH sismico
            txx = k_sism_H.ToString("#0.0000").PadLeft(7)
            Mid(txx, txx.Length - 4, 1) = "."
            tx = tx & txx

            ' Incremento di Tensione efficace orizzontale per lo stato di SOVRACCARICO
            If Delta_Sig_q_ko_SisUp_D2(i) < 0.0 Then
                ' The M2 seismic-up increment is clamped to zero on output only.
                txx = 0.0.ToString("#####0.00").PadLeft(9)
            Else
                txx = Delta_Sig_q_ko_SisUp_D2(i).ToString("#####0.00").PadLeft(9)
            End If
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' FINE Sisma in UP ************************

            ' Sisma in DOWN -------------------
            ' INCREMENTO per SOVRACCARICO Q
            txx = (Sovra * (1.0F + k_sism_V)).ToString("########0.00").PadLeft(12)
            ' The seismic-down surcharge, Sovra × (1 + k_sism_V), is also shared with the M1
            ' table.
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' kH sismico
            txx = k_sism_H.ToString("#0.0000").PadLeft(7)
            Mid(txx, txx.Length - 4, 1) = "."
            tx = tx & txx

            ' Incremento di Tensione efficace orizzontale per lo stato di SOVRACCARICO
            If Delta_Sig_q_ko_SisDw_D2(i) < 0.0 Then
                ' The M2 seismic-down increment is clamped to zero on output only.
                txx = 0.0.ToString("#####0.00").PadLeft(9)
            Else
                txx = Delta_Sig_q_ko_SisDw_D2(i).ToString("#####0.00").PadLeft(9)
            End If
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx
            ' FINE Sisma in DOWN ************************

            tx = tx & vbCrLf



            ' ---------------------------  Quota fine tratto ----------------------------------------------
            ' Quota fine
            txx = y2_Segm(i).ToString("#########0.00").PadLeft(13)
            ' A width of 13 aligns the bottom quota under the top quota, since 4 + 9 = 13.
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' Tensione verticale efficace - INCREMENTO per SOVRACCARICO Q
            txx = Sovra.ToString("######0.00").PadLeft(10)
            ' The bottom row repeats the segment's values; only the printed quota changes.
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' K0 ---------------------------------------------------------
            ' ko *************
            txx = ko_D2(nj).ToString("##0.000").PadLeft(7)
            Mid(txx, txx.Length - 3, 1) = "."
            tx = tx & txx

            ' Tensione efficace orizzontale per lo stato di SOVRACCARICO
            If Sig_q_ko_D2(i) < 0.0 Then
                txx = 0.0.ToString("#####0.00").PadLeft(9)
            Else
                txx = Sig_q_ko_D2(i).ToString("#####0.00").PadLeft(9)
            End If
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx


            ' Sisma in UP -------------------
            ' INCREMENTO per SOVRACCARICO Q
            txx = (Sovra * (1.0F - k_sism_V)).ToString("########0.00").PadLeft(12)
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' kH sismico
            txx = k_sism_H.ToString("#0.0000").PadLeft(7)
            Mid(txx, txx.Length - 4, 1) = "."
            tx = tx & txx

            ' Incremento di Tensione efficace orizzontale per lo stato di SOVRACCARICO
            If Delta_Sig_q_ko_SisUp_D2(i) < 0.0 Then
                txx = 0.0.ToString("#####0.00").PadLeft(9)
            Else
                txx = Delta_Sig_q_ko_SisUp_D2(i).ToString("#####0.00").PadLeft(9)
            End If
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' FINE Sisma in UP ************************

            ' Sisma in DOWN -------------------
            ' INCREMENTO per SOVRACCARICO Q
            txx = (Sovra * (1.0F + k_sism_V)).ToString("########0.00").PadLeft(12)
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx

            ' kH sismico
            txx = k_sism_H.ToString("#0.0000").PadLeft(7)
            Mid(txx, txx.Length - 4, 1) = "."
            tx = tx & txx

            ' Incremento di Tensione efficace orizzontale per lo stato di SOVRACCARICO
            If Delta_Sig_q_ko_SisDw_D2(i) < 0.0 Then
                txx = 0.0.ToString("#####0.00").PadLeft(9)
            Else
                txx = Delta_Sig_q_ko_SisDw_D2(i).ToString("#####0.00").PadLeft(9)
            End If
            Mid(txx, txx.Length - 2, 1) = "."
            tx = tx & txx
            ' FINE Sisma in DOWN ************************

            tx = tx & vbCrLf

            ' A separator line closes each segment, giving three output lines per segment.
            tx = tx & "-----------------------------------------------------------------------------------------------" & vbCrLf

        Next


        ' ======================================================================================================

        Scrivi_Tens_ko_Sovra_M2 = tx

    End Function


    '------------------------------------------------------
    ' Intestazione tensioni a riposo lato valle (incremento sismico con segno negativo)
    Function Scrivi_intestazione_Tensioni_ko_Valle() As String

        Dim tx As String

        ' The header is static text with no dependence on module state, so it can be produced at
        ' any time.
        tx = ""

        ' This legend explains the column symbols used in the ko stress tables, including the "**"
        ' mark and the meaning of D_sig_H.
        tx = tx & "**** TENSIONI A RIPOSO EFFICACI STRATI DI VALLE  ****" & vbCrLf
        tx = tx & "-----------------------------------------------------" & vbCrLf
        tx = tx & "           SPOSTAMENTI IMPEDITI - SPINTE Ko          " & vbCrLf
        tx = tx & "-----------------------------------------------------" & vbCrLf
        tx = tx & "Legenda:  " & vbCrLf
        tx = tx & "z          = Quota a partire dal piano fondazione" & vbCrLf
        tx = tx & "sig_V      = Tensione verticale efficace" & vbCrLf
        tx = tx & "ko         = coefficiente di spinta 'a riposo'" & vbCrLf
        tx = tx & "sig_H      = Tensione orizzontale efficace" & vbCrLf
        tx = tx & "kH         = coefficiente accelerazione sismica orizzontale" & vbCrLf
        tx = tx & "D_sig_H    = Incremento sismico di Tensione efficace" & vbCrLf
        ' The legend states that on the downhill side the seismic increment is a decrease, that
        ' is, a negative value.
        tx = tx & "             (Per il terreno di valle è negativo = decremento)" & vbCrLf
        tx = tx & "**         = Tratto parete sotto falda           " & vbCrLf
        tx = tx & "" & vbCrLf


        ' The returned text ends with a blank line, so whatever is appended next starts on a
        ' fresh, separated line.
        Scrivi_intestazione_Tensioni_ko_Valle = tx

    End Function


End Module
