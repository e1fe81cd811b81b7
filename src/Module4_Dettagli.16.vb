' Builds fixed-width text tables for a results report, each function returning one block as a
' String that starts empty and grows by concatenation. The two passive-stress functions walk
' segments 1 to Nro_SegmA and read module-level arrays and the values QValle, HwA and Units. These
' must all be set before either function is called. Each segment yields two rows, one at y1 and
' one at y2, carrying the same stress values, followed by a dashed separator. The third function
' returns only a legend header with no data. Every number is padded on the left to a fixed width
' and gets a forced point separator so the columns line up under the header.
Imports VB = Microsoft.VisualBasic
Partial Module Module4_Dettagli

    '##########################################
    Public Function Scrivi_Tens_kp_Sovra_M2() As String

        Dim ii As Integer
        Dim i_terreno As Integer
        Dim stringa As String = ""
        Dim appo_str As String


        '______________________________
        stringa += "===============================================================================================" & vbCrLf
        stringa += "TENSIONI EFFICACI PASSIVE - PER SOVRACCARICO - (Coeff. parziali M2)" & Space(28) & vbCrLf
        stringa += "===============================================================================================" & vbCrLf
        stringa += "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        stringa += "Tratto     z      sig_V    kp     sig_p       sig_V    kp     sig_p       sig_V    kp     sig_p" & vbCrLf
        ' Only codes 3, 2 and 1 add a units row (kPa, kg/m2 and t/m2). Any other Units value
        ' leaves the table without one, while the data rows still print.
        If Units = 3 Then stringa += "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        If Units = 2 Then stringa += "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        If Units = 1 Then stringa += "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        stringa += "===============================================================================================" & vbCrLf


        ' Arrays are read from index 1 up to Nro_SegmA, so each per-segment array needs at least
        ' Nro_SegmA+1 elements or the loop throws IndexOutOfRangeException.
        For ii = 1 To Nro_SegmA

            i_terreno = N_terreno_SegmA(ii)

            'Numerazione del segmento dei dati del file di risultato
            appo_str = Format(ii, "  ##")
            If ii < 10 Then appo_str = " " & appo_str
            ' When both y1 and y2 are numerically not greater than HwA, the first two characters
            ' are overwritten with "**", so segment 5 prints as "** 5". A segment with only one
            ' end within that limit is not flagged.
            If (y2_SegmA(ii) <= HwA And y1_SegmA(ii) <= HwA) Then Mid(appo_str, 1, 2) = "**"
            stringa += appo_str

            'Scrivi z
            appo_str = Format(y1_SegmA(ii), "#####0.00")
            If Len(appo_str) < 9 Then appo_str = StrDup(9 - Len(appo_str), " ") & appo_str
            ' Format follows the current culture, so the decimal separator may be a comma.
            ' Overwriting the third character from the end with a point fixes it for two-decimal
            ' patterns: "     1,50" becomes "     1.50". The same step follows every numeric field
            ' below.
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace verticale
            appo_str = Format(QValle, "######0.00")
            If Len(appo_str) < 10 Then appo_str = StrDup(10 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi kp
            appo_str = Format(kpA_D2(ii), "##0.000")
            If Len(appo_str) < 7 Then appo_str = StrDup(7 - Len(appo_str), " ") & appo_str
            ' kp has three decimals, so the separator sits fourth from the end: in "0,333" it is
            ' at position 2, which is 5 minus 3.
            Mid(appo_str, Len(appo_str) - 3, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace passiva
            If Sig_qV_kp_D2(ii) < 0 Then
                appo_str = Format(0.0, "#####0.00")
            Else
                appo_str = Format(Sig_qV_kp_D2(ii), "#####0.00")
            End If
            ' Padding only ever adds blanks. A stress of 1000000 formats to "1000000.00", ten
            ' characters, which overflows this nine-character field and shifts every later column
            ' on the row to the right.
            If Len(appo_str) < 9 Then appo_str = StrDup(9 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace verticale
            appo_str = Format(QValle * (1 - k_sism_V), "########0.00")
            If Len(appo_str) < 12 Then appo_str = StrDup(12 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi kp
            appo_str = Format(kp_SisUpA_D2(ii), "##0.000")
            If Len(appo_str) < 7 Then appo_str = StrDup(7 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 3, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace passiva
            If Sig_qV_SisUp_D2(ii) < 0 Then
                appo_str = Format(0.0, "#####0.00")
            Else
                appo_str = Format(Sig_qV_SisUp_D2(ii), "#####0.00")
            End If
            If Len(appo_str) < 9 Then appo_str = StrDup(9 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace verticale
            appo_str = Format(QValle * (1 + k_sism_V), "########0.00")
            If Len(appo_str) < 12 Then appo_str = StrDup(12 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str


            'Scrivi kp
            appo_str = Format(kp_SisDwA_D2(ii), "##0.000")
            If Len(appo_str) < 7 Then appo_str = StrDup(7 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 3, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace passiva
            If Sig_qV_SisDw_D2(ii) < 0 Then
                appo_str = Format(0.0, "#####0.00")
            Else
                appo_str = Format(Sig_qV_SisDw_D2(ii), "#####0.00")
            End If
            If Len(appo_str) < 9 Then appo_str = StrDup(9 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            ' Ends the y1 row. The second row, for the segment's other end at y2, repeats every
            ' stress column unchanged.
            stringa += vbCrLf

            ' Width 13 equals the 4-character number column plus the 9-character z column. This
            ' lines y2 up under y1 and leaves the number column blank on the second row.
            appo_str = Format(y2_SegmA(ii), "#########0.00")
            If Len(appo_str) < 13 Then appo_str = StrDup(13 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace verticale
            appo_str = Format(QValle, "######0.00")
            If Len(appo_str) < 10 Then appo_str = StrDup(10 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi kp
            appo_str = Format(kpA_D2(ii), "##0.000")
            If Len(appo_str) < 7 Then appo_str = StrDup(7 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 3, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace passiva
            If Sig_qV_kp_D2(ii) < 0 Then
                appo_str = Format(0.0, "#####0.00")
            Else
                appo_str = Format(Sig_qV_kp_D2(ii), "#####0.00")
            End If
            If Len(appo_str) < 9 Then appo_str = StrDup(9 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace verticale
            appo_str = Format(QValle * (1 - k_sism_V), "########0.00")
            If Len(appo_str) < 12 Then appo_str = StrDup(12 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi kp
            appo_str = Format(kp_SisUpA_D2(ii), "##0.000")
            If Len(appo_str) < 7 Then appo_str = StrDup(7 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 3, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace passiva
            If Sig_qV_SisUp_D2(ii) < 0 Then
                appo_str = Format(0.0, "#####0.00")
            Else
                appo_str = Format(Sig_qV_SisUp_D2(ii), "#####0.00")
            End If
            If Len(appo_str) < 9 Then appo_str = StrDup(9 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace verticale
            appo_str = Format(QValle * (1 + k_sism_V), "########0.00")
            If Len(appo_str) < 12 Then appo_str = StrDup(12 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi kp
            appo_str = Format(kp_SisDwA_D2(ii), "##0.000")
            If Len(appo_str) < 7 Then appo_str = StrDup(7 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 3, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace passiva
            If Sig_qV_SisDw_D2(ii) < 0 Then
                appo_str = Format(0.0, "#####0.00")
            Else
                appo_str = Format(Sig_qV_SisDw_D2(ii), "#####0.00")
            End If
            If Len(appo_str) < 9 Then appo_str = StrDup(9 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            stringa += vbCrLf
            ' A dashed line closes each segment's pair of rows, so the table always ends with a
            ' separator when at least one segment exists.
            stringa += "-----------------------------------------------------------------------------------------------" & vbCrLf

        Next

        ' Assigning to the function name sets the return value. The whole accumulated string is
        ' returned at End Function.
        Scrivi_Tens_kp_Sovra_M2 = stringa

    End Function
    '########################################################
    Public Function Scrivi_Tens_kp_Sovra_M2_RIB() As String

        Dim ii As Integer
        Dim i_terreno As Integer
        Dim stringa As String = ""
        Dim appo_str As String


        '______________________________
        stringa += "===============================================================================================" & vbCrLf
        stringa += "TENSIONI EFFICACI PASSIVE - PER SOVRACCARICO - (Coeff. parziali M2)" & Space(28) & vbCrLf
        stringa += "===============================================================================================" & vbCrLf
        stringa += "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        stringa += "Tratto     z      sig_V    kp     sig_p       sig_V    kp     sig_p       sig_V    kp     sig_p" & vbCrLf
        If Units = 3 Then stringa += "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        If Units = 2 Then stringa += "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        If Units = 1 Then stringa += "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        stringa += "===============================================================================================" & vbCrLf


        ' Segments come from the same Nro_SegmA, y1_SegmA and y2_SegmA as the non-RIB table. The
        ' RIB arrays must therefore be sized and filled for the same segment count.
        For ii = 1 To Nro_SegmA

            i_terreno = N_terreno_SegmA(ii)

            'Numerazione del segmento dei dati del file di risultato
            appo_str = Format(ii, "  ##")
            If ii < 10 Then appo_str = " " & appo_str
            ' Uses the same "**" test against HwA as the other table, so both tables flag the same
            ' segments.
            If (y2_SegmA(ii) <= HwA And y1_SegmA(ii) <= HwA) Then Mid(appo_str, 1, 2) = "**"
            stringa += appo_str

            'Scrivi z
            appo_str = Format(y1_SegmA(ii), "#####0.00")
            If Len(appo_str) < 9 Then appo_str = StrDup(9 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace verticale
            appo_str = Format(QValle, "######0.00")
            If Len(appo_str) < 10 Then appo_str = StrDup(10 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi kp
            appo_str = Format(kpA_D2(ii), "##0.000")
            If Len(appo_str) < 7 Then appo_str = StrDup(7 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 3, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace passiva
            If Sig_qV_kp_D2(ii) < 0 Then
                appo_str = Format(0.0, "#####0.00")
            Else
                appo_str = Format(Sig_qV_kp_D2(ii), "#####0.00")
            End If
            If Len(appo_str) < 9 Then appo_str = StrDup(9 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace verticale
            appo_str = Format(QValle * (1 - RIB_k_sism_V), "########0.00")
            If Len(appo_str) < 12 Then appo_str = StrDup(12 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi kp
            appo_str = Format(RIB_kp_SisUpA_D2(ii), "##0.000")
            If Len(appo_str) < 7 Then appo_str = StrDup(7 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 3, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace passiva
            If RIB_Sig_qV_SisUp_D2(ii) < 0 Then
                appo_str = Format(0.0, "#####0.00")
            Else
                appo_str = Format(RIB_Sig_qV_SisUp_D2(ii), "#####0.00")
            End If
            If Len(appo_str) < 9 Then appo_str = StrDup(9 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace verticale
            appo_str = Format(QValle * (1 + RIB_k_sism_V), "########0.00")
            If Len(appo_str) < 12 Then appo_str = StrDup(12 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str


            'Scrivi kp
            appo_str = Format(RIB_kp_SisDwA_D2(ii), "##0.000")
            If Len(appo_str) < 7 Then appo_str = StrDup(7 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 3, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace passiva
            If RIB_Sig_qV_SisDw_D2(ii) < 0 Then
                appo_str = Format(0.0, "#####0.00")
            Else
                appo_str = Format(RIB_Sig_qV_SisDw_D2(ii), "#####0.00")
            End If
            If Len(appo_str) < 9 Then appo_str = StrDup(9 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            stringa += vbCrLf

            ' The second row at y2 uses the 13-character width again, so it stays aligned under
            ' the z column.
            appo_str = Format(y2_SegmA(ii), "#########0.00")
            If Len(appo_str) < 13 Then appo_str = StrDup(13 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace verticale
            appo_str = Format(QValle, "######0.00")
            If Len(appo_str) < 10 Then appo_str = StrDup(10 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi kp
            appo_str = Format(kpA_D2(ii), "##0.000")
            If Len(appo_str) < 7 Then appo_str = StrDup(7 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 3, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace passiva
            If Sig_qV_kp_D2(ii) < 0 Then
                appo_str = Format(0.0, "#####0.00")
            Else
                appo_str = Format(Sig_qV_kp_D2(ii), "#####0.00")
            End If
            If Len(appo_str) < 9 Then appo_str = StrDup(9 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace verticale
            appo_str = Format(QValle * (1 - RIB_k_sism_V), "########0.00")
            If Len(appo_str) < 12 Then appo_str = StrDup(12 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi kp
            appo_str = Format(RIB_kp_SisUpA_D2(ii), "##0.000")
            If Len(appo_str) < 7 Then appo_str = StrDup(7 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 3, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace passiva
            If RIB_Sig_qV_SisUp_D2(ii) < 0 Then
                appo_str = Format(0.0, "#####0.00")
            Else
                appo_str = Format(RIB_Sig_qV_SisUp_D2(ii), "#####0.00")
            End If
            If Len(appo_str) < 9 Then appo_str = StrDup(9 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace verticale
            appo_str = Format(QValle * (1 + RIB_k_sism_V), "########0.00")
            If Len(appo_str) < 12 Then appo_str = StrDup(12 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            'Scrivi kp
            appo_str = Format(RIB_kp_SisDwA_D2(ii), "##0.000")
            If Len(appo_str) < 7 Then appo_str = StrDup(7 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 3, 1) = "."
            stringa += appo_str

            'Scrivi tensione efficace passiva
            If RIB_Sig_qV_SisDw_D2(ii) < 0 Then
                appo_str = Format(0.0, "#####0.00")
            Else
                appo_str = Format(RIB_Sig_qV_SisDw_D2(ii), "#####0.00")
            End If
            If Len(appo_str) < 9 Then appo_str = StrDup(9 - Len(appo_str), " ") & appo_str
            Mid(appo_str, Len(appo_str) - 2, 1) = "."
            stringa += appo_str

            stringa += vbCrLf
            stringa += "-----------------------------------------------------------------------------------------------" & vbCrLf

        Next

        ' Returns the full table. It contains only the header when there are no segments.
        Scrivi_Tens_kp_Sovra_M2_RIB = stringa

    End Function
    '#####################################################################
    Public Function Scrivi_Intestazione_pressioni_ka() As String

        Dim stringa As String = ""


        ' Two leading blank lines separate the block from any text placed before it.
        stringa += vbCrLf
        stringa += vbCrLf
        stringa += "=================================================================" & vbCrLf
        stringa += "***  PRESSIONI ATTIVE EFFICACI DI CALCOLO LUNGO L'ELEVAZIONE  ***" & vbCrLf
        stringa += "=================================================================" & vbCrLf
        stringa += "Legenda:  " & vbCrLf
        stringa += "z          = Quota a partire dal piano fondazione" & vbCrLf
        stringa += "sig_T      = Componente di tensione efficace del Terreno" & vbCrLf
        stringa += "Gamma_G1   = Coeff. di combinazione" & vbCrLf
        ' The legend states the terrain design stress as the product of sig_T and Gamma_G1. With
        ' sig_T 10 and Gamma_G1 1.3, sig_Td is 13.
        stringa += "sig_Td     = sig_T * Gamma_G1 = Tensione di Calcolo del Terreno" & vbCrLf
        stringa += vbCrLf
        stringa += "sig_Q      = Componente di tensione efficace per Sovraccarico" & vbCrLf
        stringa += "Gamma_Q    = Coeff. di combinazione" & vbCrLf
        stringa += "sig_Qd     = sig_Q * Gamma_Q = Tensione di Calcolo per Sovracc." & vbCrLf
        stringa += vbCrLf
        ' The resulting effective stress is the sum of the two design components. With sig_Td 13
        ' and sig_Qd 4.5, Sig_eff is 17.5.
        stringa += "Sig_eff    = sig_Td + sig_Qd = Tensione Risultante efficace" & vbCrLf
        stringa += vbCrLf

        ' The legend ends with a blank line, so any table appended next starts on a fresh line
        ' after a gap.
        Scrivi_Intestazione_pressioni_ka = stringa

    End Function
    '#####################################################################
End Module
