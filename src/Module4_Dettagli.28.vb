' Builds fixed-width plain-text report sections, with Italian labels, for one load combination at
' a time: a force table for the segments of one side, and tables of design water pressure along
' the other side, each with its own legend header. Every function appends lines to a local string
' S and returns it. All values are read from shared module-level arrays indexed by combination
' number NC and segment number i. Numbers go through the same steps each time: format to two
' decimals, left-pad to a fixed width, then force the decimal mark to a point. The pressure
' functions return Nothing when the water height Hw is zero or negative.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Module Module4_Dettagli

    ''' <summary>
    ''' Returns the force table for combination NC: a title, column headings and a unit row, then
    ''' one or two fixed-width rows per segment, then a closing rule. It picks between the static
    ''' and seismic arrays by NC.
    ''' </summary>
    Public Function Scrivi_FORZE_Combinazioni_ko_VALLE(ByVal NC As Integer) As String
        Dim i As Integer
        Dim S As String
        Dim C_app As String
        Dim NL As Integer
        ' Csi, Delta and Alpha are set to fixed values inside the loop, so every row prints the
        ' same three angles.
        Dim Delta_SLU, Alpha_SLU, Csi_st_SLU As Single
        Dim Direz_int_press As Single

        S = ""
        S = S + vbCrLf
        S = S + "COMBINAZIONE DI CARICO N. " + VB.Format(NC, "#") + ": " + Comb_Description(NC) + vbCrLf
        S = S + "===========================================================================================" + vbCrLf
        S = S + "Tratto   da z    a z     Csi    Delta   Alpha     F_T       F_x       F_y      x_P    y_P  " + vbCrLf
        ' Units chooses the unit row: 3 for kN, 2 for kg, 1 for t. Any other value prints no unit
        ' row, and the headings run straight into the rule.
        If Units = 3 Then S = S + "  n.      [m]    [m]     [°]     [°]     [°]      [kN]      [kN]      [kN]     [m]    [m]  " + vbCrLf
        If Units = 2 Then S = S + "  n.      [m]    [m]     [°]     [°]     [°]      [kg]      [kg]      [kg]     [m]    [m]  " + vbCrLf
        If Units = 1 Then S = S + "  n.      [m]    [m]     [°]     [°]     [°]      [t]       [t]       [t]      [m]    [m]  " + vbCrLf
        S = S + "-------------------------------------------------------------------------------------------" + vbCrLf
        ' Each segment gives one row. It gives a second, dash-filled row when y_SigmaV_0(NC, i) is
        ' nonzero.
        For i = 1 To Nro_SegmA
            NL = N_terreno_SegmA(i)

            Csi_st_SLU = 90
            Delta_SLU = 0
            ' With Csi = 90 and Delta = 0, Alpha works out as 90 - 90 + 0 = 0.
            Alpha_SLU = 90 - Csi_st_SLU + Delta_SLU

            ' The " ##" pattern puts a literal space before the digits, and i < 10 gets one more
            ' space. Index 5 becomes "  5" and index 12 becomes " 12", so the column is 3
            ' characters wide either way.
            C_app = VB.Format(i, " ##")
            If i < 10 Then C_app = " " + C_app
            S = S + C_app
            ' Format uses the culture's decimal separator. The value is padded on the left to the
            ' column width, then Mid$ overwrites the third character from the end with ".". For
            ' example, 3.5 under a comma culture formats as "3,50", is padded to "      3,50", and
            ' ends as "      3.50". A value longer than the width is not cut, so the columns after
            ' it move right.
            C_app = VB.Format(y1_SegmA(i), "######0.00")
            If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app
            ' A nonzero y_SigmaV_0 splits the segment. This row ends at that elevation, and the
            ' row added below runs from it to y2_SegmA(i).
            If y_SigmaV_0(NC, i) = 0 Then
                C_app = VB.Format(y2_SegmA(i), "###0.00")
                If Len(C_app) < 7 Then C_app = StrDup(7 - Len(C_app), " ") + C_app
                Mid$(C_app, Len(C_app) - 2, 1) = "."
                S = S + C_app
            Else
                C_app = VB.Format(y_SigmaV_0(NC, i), "###0.00")
                If Len(C_app) < 7 Then C_app = StrDup(7 - Len(C_app), " ") + C_app
                Mid$(C_app, Len(C_app) - 2, 1) = "."
                S = S + C_app
            End If

            'Azioni statiche
            C_app = VB.Format(Csi_st_SLU, "####0.00")
            If Len(C_app) < 8 Then C_app = StrDup(8 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            C_app = VB.Format(Delta_SLU, "#####0.00")
            If Len(C_app) < 9 Then C_app = StrDup(9 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            C_app = VB.Format(Alpha_SLU, "####0.00")
            If Len(C_app) < 8 Then C_app = StrDup(8 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            ' NC up to 3 reads the static arrays SV_Stat_*. Any NC above 3 reads the seismic
            ' arrays SV_Sism_*. The two conditions do not overlap, so exactly one block runs and
            ' ends the row with a line break.
            If NC <= 3 Then
                C_app = VB.Format(SV_Stat_FT(NC, i), "######0.00")
                If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
                Mid$(C_app, Len(C_app) - 2, 1) = "."
                S = S + C_app

                C_app = VB.Format(SV_Stat_FX(NC, i), "######0.00")
                If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
                Mid$(C_app, Len(C_app) - 2, 1) = "."
                S = S + C_app

                C_app = VB.Format(SV_Stat_FY(NC, i), "######0.00")
                If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
                Mid$(C_app, Len(C_app) - 2, 1) = "."
                S = S + C_app

                C_app = VB.Format(SV_Stat_Px(NC, i), "####0.00")
                If Len(C_app) < 8 Then C_app = StrDup(8 - Len(C_app), " ") + C_app
                Mid$(C_app, Len(C_app) - 2, 1) = "."
                S = S + C_app

                C_app = VB.Format(SV_Stat_Py(NC, i), "###0.00")
                If Len(C_app) < 7 Then C_app = StrDup(7 - Len(C_app), " ") + C_app
                Mid$(C_app, Len(C_app) - 2, 1) = "."
                S = S + C_app

                'Stampo un a capo
                S = S + vbCrLf

            End If

            If NC > 3 Then
                'Azioni sismiche
                C_app = VB.Format(SV_Sism_FT(NC, i), "######0.00")
                If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
                Mid$(C_app, Len(C_app) - 2, 1) = "."
                S = S + C_app

                C_app = VB.Format(SV_Sism_FX(NC, i), "######0.00")
                If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
                Mid$(C_app, Len(C_app) - 2, 1) = "."
                S = S + C_app

                C_app = VB.Format(SV_Sism_FY(NC, i), "######0.00")
                If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
                Mid$(C_app, Len(C_app) - 2, 1) = "."
                S = S + C_app

                C_app = VB.Format(SV_Sism_Px(NC, i), "####0.00")
                If Len(C_app) < 8 Then C_app = StrDup(8 - Len(C_app), " ") + C_app
                Mid$(C_app, Len(C_app) - 2, 1) = "."
                S = S + C_app

                C_app = VB.Format(SV_Sism_Py(NC, i), "###0.00")
                If Len(C_app) < 7 Then C_app = StrDup(7 - Len(C_app), " ") + C_app
                Mid$(C_app, Len(C_app) - 2, 1) = "."
                S = S + C_app

                'Stampo un a capo
                S = S + vbCrLf
            End If

            ' This second row starts at width 13, which equals the 3-character index plus the
            ' 10-character start column. That lines its start elevation up under the first row's
            ' start column.
            If y_SigmaV_0(NC, i) <> 0 Then
                C_app = VB.Format(y_SigmaV_0(NC, i), "#########0.00")
                If Len(C_app) < 13 Then C_app = StrDup(13 - Len(C_app), " ") + C_app
                Mid$(C_app, Len(C_app) - 2, 1) = "."
                S = S + C_app

                C_app = VB.Format(y2_SegmA(i), "###0.00")
                If Len(C_app) < 7 Then C_app = StrDup(7 - Len(C_app), " ") + C_app
                Mid$(C_app, Len(C_app) - 2, 1) = "."
                S = S + C_app

                ' The angle and force columns are printed as dashes, so the lower part of a split
                ' segment shows only its elevation range.
                S = S + "     -        -       -         -         -         -       -      -"

                'Stampo un a capo
                S = S + vbCrLf
            End If
        Next
        ' The closing rule is added even when Nro_SegmA is zero or negative, in which case the
        ' loop prints no rows.
        S = S + "-------------------------------------------------------------------------------------------" + vbCrLf
        Scrivi_FORZE_Combinazioni_ko_VALLE = S
    End Function

    ''' <summary>
    ''' Returns the legend that goes before the water-pressure tables. It defines z, Hw, zw, the
    ''' static pressure with and without vertical seismic coefficient kv, the factor G_1, and the
    ''' hydrodynamic term DpW.
    ''' </summary>
    Public Function Scrivi_Intestazione_pressioni_h2o_SiIdro_MONTE() As String
        Dim i As Integer
        Dim S As String
        Dim NL As Integer
        Dim Direz_int_press As Single

        ' With no water above the foundation level, Exit Function returns the String default,
        ' Nothing, rather than an empty legend.
        If Hw <= 0 Then Exit Function

        S = ""
        S = S + vbCrLf
        S = S + vbCrLf
        S = S + "==============================================================" + vbCrLf
        S = S + "***  PRESSIONI IDROSTATICHE DI CALCOLO LUNGO L'ELEVAZIONE  ***" + vbCrLf
        S = S + "==============================================================" + vbCrLf
        S = S + "Legenda:  " + vbCrLf
        S = S + "z  = Quota a partire dal piano fondazione" + vbCrLf
        S = S + "Hw = altezza falda dal piano fondazione" + vbCrLf
        S = S + "zw = (Hw-z) = profondità dal pelo libero" + vbCrLf
        S = S + vbCrLf
        S = S + "pW = Gamma_W*zw        = Pressione idrostatica" + vbCrLf
        S = S + "pW = Gamma_W*(1-kv)*zw = Pressione idrostatica (Sisma Up)" + vbCrLf
        S = S + "pW = Gamma_W*(1+kv)*zw = Pressione idrostatica (Sisma Dw)" + vbCrLf
        S = S + "G_1                    = Coeff. di combinazione" + vbCrLf
        S = S + "pWd= (G_1)*pW          = Pressione idrostatica (di calcolo)" + vbCrLf
        ' This DpW formula line is the only line that differs from the legend built by
        ' Scrivi_Intestazione_pressioni_h2o_NoIdro_MONTE.
        S = S + "DpW=(7/8)*(ah/g)*Gamma_W*(zw*Hw)^0.5 = pressione idrodinamica" + vbCrLf
        S = S + vbCrLf

        Scrivi_Intestazione_pressioni_h2o_SiIdro_MONTE = S
    End Function

    ''' <summary>
    ''' Returns the water-pressure table for combination NC. Each segment below the water level
    ''' gives two rows: its top elevation y1_Segm with the W1 arrays, and its bottom elevation
    ''' y2_Segm with the W2 arrays.
    ''' </summary>
    Public Function Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_MONTE(ByVal NC As Integer) As String
        Dim i As Integer
        Dim S As String
        Dim C_app As String
        Dim NL As Integer
        Dim Direz_int_press, coeff_G As Single

        If Hw <= 0 Then Exit Function

        ' Combinations 1, 2 and 3 take A1_2, A2_2 and EQU_2, and combinations 4 to 7 all take
        ' CSI2(1). For any other NC, coeff_G stays 0 and is still used as the divisor in the pW
        ' columns.
        If NC = 1 Then coeff_G = A1_2
        If NC = 2 Then coeff_G = A2_2
        If NC = 3 Then coeff_G = EQU_2
        If NC = 4 Then coeff_G = CSI2(1)
        If NC = 5 Then coeff_G = CSI2(1)
        If NC = 6 Then coeff_G = CSI2(1)
        If NC = 7 Then coeff_G = CSI2(1)

        S = ""
        S = S + vbCrLf
        S = S + "COMBINAZIONE DI CARICO N. " + VB.Format(NC, "#") + ": " + Comb_Description(NC) + vbCrLf
        S = S + "==========================================================" + vbCrLf
        S = S + "Coefficiente di combinazione delle azioni:                " + vbCrLf
        ' The factor appears here with two decimals, while the table columns show it with one.
        S = S + "Spinta idrostatica:  G_1 = " + VB.Format(coeff_G, "0.00") + " (" + Tipo_Forza(1) + " Sfav. )" + vbCrLf
        S = S + "----------------------------------------------------------" + vbCrLf
        S = S + "                        IdroSt          IdroDin     Totale" + vbCrLf
        S = S + "Tratto     z       pW     G_1    pWd      DpW       pW_Tot" + vbCrLf
        If Units = 3 Then S = S + "  n.      [m]     [kPa]   [-]   [kPa]    [kPa]      [kPa] " + vbCrLf
        If Units = 2 Then S = S + "  n.      [m]    [kg/m2]  [-]  [kg/m2]  [kg/m2]    [kg/m2]" + vbCrLf
        If Units = 1 Then S = S + "  n.      [m]    [t/m2]   [-]  [t/m2]   [t/m2]     [t/m2] " + vbCrLf
        S = S + "==========================================================" + vbCrLf
        For i = 1 To Nro_Segmenti_SottoFalda
            C_app = VB.Format(i, " ##")
            If i < 10 Then C_app = " " + C_app
            S = S + C_app
            C_app = VB.Format(y1_Segm(i), "######0.00")
            If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            'v gamma_w*zw
            C_app = VB.Format((Sig_W1_Stat(NC, i) - Sig_W1_Din(NC, i)) / coeff_G, "######0.00")
            If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            ' The "###0.0" pattern leaves only one digit after the separator, so the point goes at
            ' the second character from the end instead of the third.
            C_app = VB.Format(coeff_G, "###0.0")
            If Len(C_app) < 6 Then C_app = StrDup(6 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 1, 1) = "."
            S = S + C_app

            C_app = VB.Format(Sig_W1_Stat(NC, i) - Sig_W1_Din(NC, i), "####0.00")
            If Len(C_app) < 8 Then C_app = StrDup(8 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            C_app = VB.Format(Sig_W1_Din(NC, i), "######0.00")
            If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            ' The total column prints the Stat array directly, which already includes the
            ' hydrodynamic part.
            C_app = VB.Format(Sig_W1_Stat(NC, i), "#######0.00")
            If Len(C_app) < 11 Then C_app = StrDup(11 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app
            S = S + vbCrLf

            ' Width 13 places the bottom elevation under the top row's 3-character index plus
            ' 10-character z column.
            C_app = VB.Format(y2_Segm(i), "#########0.00")
            If Len(C_app) < 13 Then C_app = StrDup(13 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            'v gamma_w*zw
            C_app = VB.Format((Sig_W2_Stat(NC, i) - Sig_W2_Din(NC, i)) / coeff_G, "######0.00")
            If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            C_app = VB.Format(coeff_G, "###0.0")
            If Len(C_app) < 6 Then C_app = StrDup(6 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 1, 1) = "."
            S = S + C_app

            C_app = VB.Format(Sig_W2_Stat(NC, i) - Sig_W2_Din(NC, i), "####0.00")
            If Len(C_app) < 8 Then C_app = StrDup(8 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            C_app = VB.Format(Sig_W2_Din(NC, i), "######0.00")
            If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            ' The pattern here is one digit shorter than on the top row, but padding to 11 keeps
            ' both rows the same width.
            C_app = VB.Format(Sig_W2_Stat(NC, i), "######0.00")
            If Len(C_app) < 11 Then C_app = StrDup(11 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app
            S = S + vbCrLf
            S = S + "----------------------------------------------------------" + vbCrLf
        Next

        Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_MONTE = S
    End Function

    ''' <summary>
    ''' Same table layout as Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_MONTE, but it reads the RIB_
    ''' pressure arrays and sets a factor only for combinations 8 and 9.
    ''' </summary>
    Public Function Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_MONTE_RIB(ByVal NC As Integer) As String
        Dim i As Integer
        Dim S As String
        Dim C_app As String
        Dim NL As Integer
        Dim Direz_int_press, coeff_G As Single

        If Hw <= 0 Then Exit Function

        ' NC 8 and 9 both use CSI2(1). For any other NC, coeff_G stays 0 and the pW columns divide
        ' by it.
        If NC = 8 Then coeff_G = CSI2(1)
        If NC = 9 Then coeff_G = CSI2(1)

        S = ""
        S = S + vbCrLf
        S = S + "COMBINAZIONE DI CARICO N. " + VB.Format(NC, "#") + ": " + Comb_Description(NC) + vbCrLf
        S = S + "==========================================================" + vbCrLf
        S = S + "Coefficiente di combinazione delle azioni:                " + vbCrLf
        S = S + "Spinta idrostatica:  G_1 = " + VB.Format(coeff_G, "0.00") + " (" + Tipo_Forza(1) + " Sfav. )" + vbCrLf
        S = S + "----------------------------------------------------------" + vbCrLf
        S = S + "                        IdroSt          IdroDin     Totale" + vbCrLf
        S = S + "Tratto     z       pW     G_1    pWd      DpW       pW_Tot" + vbCrLf
        If Units = 3 Then S = S + "  n.      [m]     [kPa]   [-]   [kPa]    [kPa]      [kPa] " + vbCrLf
        If Units = 2 Then S = S + "  n.      [m]    [kg/m2]  [-]  [kg/m2]  [kg/m2]    [kg/m2]" + vbCrLf
        If Units = 1 Then S = S + "  n.      [m]    [t/m2]   [-]  [t/m2]   [t/m2]     [t/m2] " + vbCrLf
        S = S + "==========================================================" + vbCrLf
        For i = 1 To Nro_Segmenti_SottoFalda
            C_app = VB.Format(i, " ##")
            If i < 10 Then C_app = " " + C_app
            S = S + C_app
            C_app = VB.Format(y1_Segm(i), "######0.00")
            If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            'v gamma_w*zw
            C_app = VB.Format((RIB_Sig_W1_Stat(NC, i) - RIB_Sig_W1_Din(NC, i)) / coeff_G, "######0.00")
            If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            C_app = VB.Format(coeff_G, "###0.0")
            If Len(C_app) < 6 Then C_app = StrDup(6 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 1, 1) = "."
            S = S + C_app

            C_app = VB.Format(RIB_Sig_W1_Stat(NC, i) - RIB_Sig_W1_Din(NC, i), "####0.00")
            If Len(C_app) < 8 Then C_app = StrDup(8 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            C_app = VB.Format(RIB_Sig_W1_Din(NC, i), "######0.00")
            If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            C_app = VB.Format(RIB_Sig_W1_Stat(NC, i), "#######0.00")
            If Len(C_app) < 11 Then C_app = StrDup(11 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app
            S = S + vbCrLf

            C_app = VB.Format(y2_Segm(i), "#########0.00")
            If Len(C_app) < 13 Then C_app = StrDup(13 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            'v gamma_w*zw
            C_app = VB.Format((RIB_Sig_W2_Stat(NC, i) - RIB_Sig_W2_Din(NC, i)) / coeff_G, "######0.00")
            If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            C_app = VB.Format(coeff_G, "###0.0")
            If Len(C_app) < 6 Then C_app = StrDup(6 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 1, 1) = "."
            S = S + C_app

            C_app = VB.Format(RIB_Sig_W2_Stat(NC, i) - RIB_Sig_W2_Din(NC, i), "####0.00")
            If Len(C_app) < 8 Then C_app = StrDup(8 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            C_app = VB.Format(RIB_Sig_W2_Din(NC, i), "######0.00")
            If Len(C_app) < 10 Then C_app = StrDup(10 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app

            C_app = VB.Format(RIB_Sig_W2_Stat(NC, i), "######0.00")
            If Len(C_app) < 11 Then C_app = StrDup(11 - Len(C_app), " ") + C_app
            Mid$(C_app, Len(C_app) - 2, 1) = "."
            S = S + C_app
            S = S + vbCrLf
            S = S + "----------------------------------------------------------" + vbCrLf
        Next

        Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_MONTE_RIB = S
    End Function

    ''' <summary>
    ''' Returns the same legend as Scrivi_Intestazione_pressioni_h2o_SiIdro_MONTE without the DpW
    ''' line, and returns Nothing when Hw is zero or negative.
    ''' </summary>
    Public Function Scrivi_Intestazione_pressioni_h2o_NoIdro_MONTE() As String
        Dim i As Integer
        Dim S As String
        Dim NL As Integer
        Dim Direz_int_press As Single

        If Hw <= 0 Then Exit Function

        S = ""
        S = S + vbCrLf
        S = S + vbCrLf
        S = S + "==============================================================" + vbCrLf
        S = S + "***  PRESSIONI IDROSTATICHE DI CALCOLO LUNGO L'ELEVAZIONE  ***" + vbCrLf
        S = S + "==============================================================" + vbCrLf
        S = S + "Legenda:  " + vbCrLf
        S = S + "z  = Quota a partire dal piano fondazione" + vbCrLf
        S = S + "Hw = altezza falda dal piano fondazione" + vbCrLf
        S = S + "zw = (Hw-z) = profondità dal pelo libero" + vbCrLf
        S = S + vbCrLf
        S = S + "pW = Gamma_W*zw        = Pressione idrostatica" + vbCrLf
        S = S + "pW = Gamma_W*(1-kv)*zw = Pressione idrostatica (Sisma Up)" + vbCrLf
        S = S + "pW = Gamma_W*(1+kv)*zw = Pressione idrostatica (Sisma Dw)" + vbCrLf
        S = S + "G_1                    = Coeff. di combinazione" + vbCrLf
        S = S + "pWd= (G_1)*pW          = Pressione idrostatica (di calcolo)" + vbCrLf
        S = S + vbCrLf

        Scrivi_Intestazione_pressioni_h2o_NoIdro_MONTE = S
    End Function

End Module
