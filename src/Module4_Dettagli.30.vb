''' <summary>
''' Builds fixed-width plain-text report sections, returned as strings, for the water pressures and
''' thrusts on the downstream side of a foundation, one load combination at a time. Each function
''' reads program-wide values: the water height HwA, the unit system Units, the combination labels,
''' the combination coefficients and the static and dynamic pressure arrays indexed by combination
''' number. Every function returns without a value when HwA is not positive, so the whole section
''' disappears when there is no water. The two legend functions supply column explanations, and the
''' four table functions each emit a header plus two rows: one at the foundation plane and one at
''' the water level.
''' </summary>
Module Module4_Dettagli

    ''' <summary>
    ''' Returns the pressure table for combinations 1 to 7, with both hydrostatic and hydrodynamic
    ''' columns. It reads the first-point values from SigV_W1_Stat/Din(NC) and the water-level
    ''' values from SigV_W2_Stat/Din(NC). The _RIB variant covers combinations 8 and 9.
    ''' </summary>
    Function Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_VALLE(ByVal NC As Integer) As String
        ' ***********************************************************
        ' *** PRESSIONI NEL DETTAGLIO lungo i tratti (orizzontali) ***
        ' ***********************************************************
        '
        Dim k As Integer
        Dim Riga, stringa As String
        Dim G1 As Single
        '
        If HwA <= 0 Then Exit Function
        '
        If NC = 1 Then G1 = A1_1
        If NC = 2 Then G1 = A2_1
        If NC = 3 Then G1 = EQU_1
        ' Combinations 4 to 7 all share the first CSI2 coefficient, so their G1 values are
        ' identical.
        If NC = 4 Then G1 = CSI2(1)
        If NC = 5 Then G1 = CSI2(1)
        If NC = 6 Then G1 = CSI2(1)
        If NC = 7 Then G1 = CSI2(1)
        '
        Riga = "" : Riga = Riga & vbCrLf
        ' The "#" pattern prints NC without padding, so two-digit combination numbers widen this
        ' title line only.
        Riga = Riga & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
        Riga = Riga & "==========================================================" & vbCrLf
        Riga = Riga & "Coefficiente di combinazione delle azioni:                " & vbCrLf
        ' This header value is not passed through the period replacement used for the table cells,
        ' so it shows the current culture's decimal separator.
        Riga = Riga & "Spinta idrostatica:  G_1 = " & Format(G1, "0.00") & " (" & Tipo_Forza(1) & " Fav. )" & vbCrLf
        Riga = Riga & "----------------------------------------------------------" & vbCrLf
        ' The cell widths used below are 3, 10, 10, 6, 8, 10 and 11 characters. They add up to 58,
        ' which is the width of these column-title lines, so each value ends under its title.
        Riga = Riga & "                        IdroSt          IdroDin     Totale" & vbCrLf
        Riga = Riga & "Tratto     z       pW     G_1    pWd      DpW       pW_Tot" & vbCrLf
        ' Only Units 1, 2 and 3 have a unit line; any other value leaves the table without one.
        If Units = 3 Then Riga = Riga & "  n.      [m]     [kPa]   [-]   [kPa]    [kPa]      [kPa] " & vbCrLf    'Kilopascal, 
        If Units = 2 Then Riga = Riga & "  n.      [m]    [kg/m2]  [-]  [kg/m2]  [kg/m2]    [kg/m2]" & vbCrLf    'Kg/cm .....
        If Units = 1 Then Riga = Riga & "  n.      [m]    [t/m2]   [-]  [t/m2]   [t/m2]     [t/m2] " & vbCrLf    'Ton/m^2, 
        Riga = Riga & "==========================================================" & vbCrLf
        '
        stringa = Format(1, " ##") : If k < 10 Then stringa = " " & stringa
        Riga = Riga & stringa
        '
        stringa = Format(0.0, "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        ' Format uses the current culture's decimal separator, so the character three places from
        ' the end is overwritten with a period. For example, "      0,00" (length 10) has its
        ' comma at position 8, which becomes "      0.00". Counting from the end keeps this
        ' correct even when the text was not padded.
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format((SigV_W1_Stat(NC) - SigV_W1_Din(NC)) / G1, "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(G1, "###0.0") : If Len(stringa) < 6 Then stringa = StrDup(6 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 1, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(SigV_W1_Stat(NC) - SigV_W1_Din(NC), "####0.00") : If Len(stringa) < 8 Then stringa = StrDup(8 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(SigV_W1_Din(NC), "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(SigV_W1_Stat(NC), "#######0.00") : If Len(stringa) < 11 Then stringa = StrDup(11 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        Riga = Riga & vbCrLf
        '
        stringa = Format(HwA, "#########0.00") : If Len(stringa) < 13 Then stringa = StrDup(13 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format((SigV_W2_Stat(NC) - SigV_W2_Din(NC)) / G1, "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(G1, "###0.0") : If Len(stringa) < 6 Then stringa = StrDup(6 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 1, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(SigV_W2_Stat(NC) - SigV_W2_Din(NC), "####0.00") : If Len(stringa) < 8 Then stringa = StrDup(8 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(SigV_W2_Din(NC), "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(SigV_W2_Stat(NC), "######0.00") : If Len(stringa) < 11 Then stringa = StrDup(11 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        Riga = Riga & vbCrLf
        '
        Riga = Riga & "----------------------------------------------------------" & vbCrLf
        '
        Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_VALLE = Riga
        '
    End Function
    ''' <summary>
    ''' Same layout as the combination 1 to 7 table, but for combinations 8 and 9. It reads the
    ''' RIB_SigV_W1/W2 Stat and Din arrays instead of the SigV ones.
    ''' </summary>
    Function Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_VALLE_RIB(ByVal NC As Integer) As String
        ' ***********************************************************
        ' *** PRESSIONI NEL DETTAGLIO lungo i tratti (orizzontali) ***
        ' ***********************************************************
        '
        Dim k As Integer
        Dim Riga, stringa As String
        Dim G1 As Single
        '
        If HwA <= 0 Then Exit Function
        '
        If NC = 8 Then G1 = CSI2(1)
        If NC = 9 Then G1 = CSI2(1)
        '
        Riga = "" : Riga = Riga & vbCrLf
        Riga = Riga & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
        Riga = Riga & "==========================================================" & vbCrLf
        Riga = Riga & "Coefficiente di combinazione delle azioni:                " & vbCrLf
        Riga = Riga & "Spinta idrostatica:  G_1 = " & Format(G1, "0.00") & " (" & Tipo_Forza(1) & " Fav. )" & vbCrLf
        Riga = Riga & "----------------------------------------------------------" & vbCrLf
        Riga = Riga & "                        IdroSt          IdroDin     Totale" & vbCrLf
        Riga = Riga & "Tratto     z       pW     G_1    pWd      DpW       pW_Tot" & vbCrLf
        If Units = 3 Then Riga = Riga & "  n.      [m]     [kPa]   [-]   [kPa]    [kPa]      [kPa] " & vbCrLf    'Kilopascal, 
        If Units = 2 Then Riga = Riga & "  n.      [m]    [kg/m2]  [-]  [kg/m2]  [kg/m2]    [kg/m2]" & vbCrLf    'Kg/cm .....
        If Units = 1 Then Riga = Riga & "  n.      [m]    [t/m2]   [-]  [t/m2]   [t/m2]     [t/m2] " & vbCrLf    'Ton/m^2, 
        Riga = Riga & "==========================================================" & vbCrLf
        '
        stringa = Format(1, " ##") : If k < 10 Then stringa = " " & stringa
        Riga = Riga & stringa
        '
        stringa = Format(0.0, "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format((RIB_SigV_W1_Stat(NC) - RIB_SigV_W1_Din(NC)) / G1, "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(G1, "###0.0") : If Len(stringa) < 6 Then stringa = StrDup(6 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 1, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(RIB_SigV_W1_Stat(NC) - RIB_SigV_W1_Din(NC), "####0.00") : If Len(stringa) < 8 Then stringa = StrDup(8 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(RIB_SigV_W1_Din(NC), "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(RIB_SigV_W1_Stat(NC), "#######0.00") : If Len(stringa) < 11 Then stringa = StrDup(11 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        Riga = Riga & vbCrLf
        '
        stringa = Format(HwA, "#########0.00") : If Len(stringa) < 13 Then stringa = StrDup(13 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format((RIB_SigV_W2_Stat(NC) - RIB_SigV_W2_Din(NC)) / G1, "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(G1, "###0.0") : If Len(stringa) < 6 Then stringa = StrDup(6 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 1, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(RIB_SigV_W2_Stat(NC) - RIB_SigV_W2_Din(NC), "####0.00") : If Len(stringa) < 8 Then stringa = StrDup(8 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(RIB_SigV_W2_Din(NC), "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(RIB_SigV_W2_Stat(NC), "######0.00") : If Len(stringa) < 11 Then stringa = StrDup(11 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        Riga = Riga & vbCrLf
        '
        Riga = Riga & "----------------------------------------------------------" & vbCrLf
        '
        Scrivi_PRESSIONI_Combinazioni_h2o_SiIdro_VALLE_RIB = Riga
        '
    End Function
    ''' <summary>
    ''' Returns the legend printed before the pressure tables: it defines z, Hw and zw = Hw - z, and
    ''' gives the three pW formulas (static, seismic up with 1-kv, seismic down with 1+kv). Under
    ''' each formula, pWd is pW scaled by G_1.
    ''' </summary>
    Function Scrivi_Intestazione_pressioni_h2o_NoIdro_VALLE() As String
        ' ***************************************************************************
        ' *** Intestazione pressioni dettagliate attorno alla fondazione (NoIdro) ***
        ' ***************************************************************************
        '
        Dim Riga As String
        '
        If HwA <= 0 Then Exit Function
        '
        Riga = "" : Riga = Riga & vbCrLf
        Riga = Riga & vbCrLf
        Riga = Riga & "==============================================================" & vbCrLf
        Riga = Riga & "**  PRESSIONI IDROSTATICHE DI CALCOLO LUNGO STRATI DI VALLE **" & vbCrLf
        Riga = Riga & "==============================================================" & vbCrLf
        Riga = Riga & "Legenda:  " & vbCrLf
        Riga = Riga & "z  = Quota a partire dal piano fondazione" & vbCrLf
        Riga = Riga & "Hw = altezza falda dal piano fondazione" & vbCrLf
        Riga = Riga & "zw = (Hw-z) = profondità dal pelo libero" & vbCrLf
        Riga = Riga & vbCrLf
        ' These lines are printed text only; no value is computed here. The kv factors are already
        ' applied in the arrays that the table functions read.
        Riga = Riga & "pW = Gamma_W*zw        = Pressione idrostatica" & vbCrLf
        Riga = Riga & "pW = Gamma_W*(1-kv)*zw = Pressione idrostatica (Sisma Up)" & vbCrLf
        Riga = Riga & "pW = Gamma_W*(1+kv)*zw = Pressione idrostatica (Sisma Dw)" & vbCrLf
        Riga = Riga & "G_1                    = Coeff. di combinazione" & vbCrLf
        Riga = Riga & "pWd= (G_1)*pW          = Pressione idrostatica (di calcolo)" & vbCrLf
        Riga = Riga & vbCrLf
        '
        Scrivi_Intestazione_pressioni_h2o_NoIdro_VALLE = Riga
        '
    End Function
    ''' <summary>
    ''' Returns the pressure table for combinations 1 to 7 without the hydrodynamic columns. It
    ''' shows only z, pW, G_1 and pWd, with pW still back-computed as (Stat - Din) / G1 from the
    ''' SigV arrays.
    ''' </summary>
    Function Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_VALLE(ByVal NC As Integer) As String
        ' ****************************************************************************
        ' *** PRESSIONI NEL DETTAGLIO lungo i tratti (orizzontali) -  (senza idrodinamica) ***
        ' ****************************************************************************
        '
        Dim k As Integer
        Dim Riga, stringa As String
        Dim G1 As Single
        '
        If HwA <= 0 Then Exit Function
        '
        If NC = 1 Then G1 = A1_1
        If NC = 2 Then G1 = A2_1
        If NC = 3 Then G1 = EQU_1
        If NC = 4 Then G1 = CSI2(1)
        If NC = 5 Then G1 = CSI2(1)
        If NC = 6 Then G1 = CSI2(1)
        If NC = 7 Then G1 = CSI2(1)
        '
        Riga = "" : Riga = Riga & vbCrLf
        Riga = Riga & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
        Riga = Riga & "==========================================================" & vbCrLf
        Riga = Riga & "Coefficiente di combinazione delle azioni:                " & vbCrLf
        Riga = Riga & "Spinta idrostatica:  G_1 = " & Format(G1, "0.00") & " (" & Tipo_Forza(1) & " Fav. )" & vbCrLf
        Riga = Riga & "----------------------------------------------------------" & vbCrLf
        ' Only the first five columns remain: 3 + 10 + 10 + 6 + 8 = 37 characters per row, while
        ' the separator lines stay 58 wide.
        Riga = Riga & "Tratto     z       pW     G_1    pWd  " & vbCrLf
        If Units = 3 Then Riga = Riga & "  n.      [m]     [kPa]   [-]   [kPa]   " & vbCrLf    'Kilopascal, 
        If Units = 2 Then Riga = Riga & "  n.      [m]    [kg/m2]  [-]  [kg/m2]  " & vbCrLf    'Kg/cm .....
        If Units = 1 Then Riga = Riga & "  n.      [m]    [t/m2]   [-]  [t/m2]   " & vbCrLf    'Ton/m^2, 
        Riga = Riga & "==========================================================" & vbCrLf
        '
        stringa = Format(1, " ##") : If k < 10 Then stringa = " " & stringa
        Riga = Riga & stringa
        '
        stringa = Format(0.0, "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format((SigV_W1_Stat(NC) - SigV_W1_Din(NC)) / G1, "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(G1, "###0.0") : If Len(stringa) < 6 Then stringa = StrDup(6 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 1, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(SigV_W1_Stat(NC) - SigV_W1_Din(NC), "####0.00") : If Len(stringa) < 8 Then stringa = StrDup(8 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        Riga = Riga & vbCrLf
        '
        stringa = Format(HwA, "#########0.00") : If Len(stringa) < 13 Then stringa = StrDup(13 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format((SigV_W2_Stat(NC) - SigV_W2_Din(NC)) / G1, "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(G1, "###0.0") : If Len(stringa) < 6 Then stringa = StrDup(6 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 1, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(SigV_W2_Stat(NC) - SigV_W2_Din(NC), "####0.00") : If Len(stringa) < 8 Then stringa = StrDup(8 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        Riga = Riga & vbCrLf
        '
        Riga = Riga & "----------------------------------------------------------" & vbCrLf
        '
        Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_VALLE = Riga
        '
    End Function
    ''' <summary>
    ''' The combination 8 and 9 counterpart of the table without hydrodynamic columns, built from
    ''' the RIB_SigV arrays.
    ''' </summary>
    Function Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_VALLE_RIB(ByVal NC As Integer) As String
        ' ****************************************************************************
        ' *** PRESSIONI NEL DETTAGLIO lungo i tratti (orizzontali) -  (senza idrodinamica) ***
        ' ****************************************************************************
        '
        Dim k As Integer
        Dim Riga, stringa As String
        Dim G1 As Single
        '
        If HwA <= 0 Then Exit Function
        '
        If NC = 8 Then G1 = CSI2(1)
        If NC = 9 Then G1 = CSI2(1)
        '
        Riga = "" : Riga = Riga & vbCrLf
        Riga = Riga & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
        Riga = Riga & "==========================================================" & vbCrLf
        Riga = Riga & "Coefficiente di combinazione delle azioni:                " & vbCrLf
        Riga = Riga & "Spinta idrostatica:  G_1 = " & Format(G1, "0.00") & " (" & Tipo_Forza(1) & " Fav. )" & vbCrLf
        Riga = Riga & "----------------------------------------------------------" & vbCrLf
        Riga = Riga & "Tratto     z       pW     G_1    pWd  " & vbCrLf
        If Units = 3 Then Riga = Riga & "  n.      [m]     [kPa]   [-]   [kPa]   " & vbCrLf    'Kilopascal, 
        If Units = 2 Then Riga = Riga & "  n.      [m]    [kg/m2]  [-]  [kg/m2]  " & vbCrLf    'Kg/cm .....
        If Units = 1 Then Riga = Riga & "  n.      [m]    [t/m2]   [-]  [t/m2]   " & vbCrLf    'Ton/m^2, 
        Riga = Riga & "==========================================================" & vbCrLf
        '
        stringa = Format(1, " ##") : If k < 10 Then stringa = " " & stringa
        Riga = Riga & stringa
        '
        stringa = Format(0.0, "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format((RIB_SigV_W1_Stat(NC) - RIB_SigV_W1_Din(NC)) / G1, "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(G1, "###0.0") : If Len(stringa) < 6 Then stringa = StrDup(6 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 1, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(RIB_SigV_W1_Stat(NC) - RIB_SigV_W1_Din(NC), "####0.00") : If Len(stringa) < 8 Then stringa = StrDup(8 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        Riga = Riga & vbCrLf
        '
        stringa = Format(HwA, "#########0.00") : If Len(stringa) < 13 Then stringa = StrDup(13 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format((RIB_SigV_W2_Stat(NC) - RIB_SigV_W2_Din(NC)) / G1, "######0.00") : If Len(stringa) < 10 Then stringa = StrDup(10 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(G1, "###0.0") : If Len(stringa) < 6 Then stringa = StrDup(6 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 1, 1) = "."
        Riga = Riga & stringa
        '
        stringa = Format(RIB_SigV_W2_Stat(NC) - RIB_SigV_W2_Din(NC), "####0.00") : If Len(stringa) < 8 Then stringa = StrDup(8 - Len(stringa), " ") & stringa
        Mid$(stringa, Len(stringa) - 2, 1) = "."
        Riga = Riga & stringa
        '
        Riga = Riga & vbCrLf
        '
        Riga = Riga & "----------------------------------------------------------" & vbCrLf
        '
        Scrivi_PRESSIONI_Combinazioni_h2o_NoIdro_VALLE_RIB = Riga
        '
    End Function

    ''' <summary>
    ''' Returns the legend for the downstream thrust tables. It defines the wall angle Csi
    ''' (clockwise), the thrust angle Alpha (anticlockwise), the total thrust and its components,
    ''' and the application point coordinates.
    ''' </summary>
    Function Scrivi_Intestazione_FORZE_h2o_VALLE() As String
        ' ****************************************************************************
        ' *** Intestazione spinte dettagliate attorno alla fondazione lato valle  ***
        ' ****************************************************************************
        '
        Dim Riga As String
        '
        If HwA <= 0 Then Exit Function
        '
        Riga = "" : Riga = Riga & vbCrLf
        Riga = Riga & vbCrLf
        Riga = Riga & "===================================================================" & vbCrLf
        Riga = Riga & " ***    SPINTE IDROSTATICHE DI CALCOLO LUNGO STRATI DI VALLE   *** " & vbCrLf
        Riga = Riga & "===================================================================" & vbCrLf
        Riga = Riga & "Legenda:  " & vbCrLf
        Riga = Riga & "z          = Quota a partire dal piano fondazione" & vbCrLf
        ' The two angles are measured in opposite senses from the horizontal, so a maintainer
        ' comparing printed values must keep these conventions.
        Riga = Riga & "Csi        = Angolo inclinazione parete (orario rispetto all'orizzontale)" & vbCrLf
        Riga = Riga & "Alpha      = Angolo inclinazione Spinta (antiorario rispetto all'orizzontale)" & vbCrLf
        Riga = Riga & "F_T        = Valore complessivo di Spinta" & vbCrLf
        ' Positive F_x points right and positive F_y points down; both are labelled as
        ' stabilizing, which defines how signs should be read in the force tables.
        Riga = Riga & "F_x        = Componente orizzontale di spinta (>0 verso destra - stabilizz.)" & vbCrLf
        Riga = Riga & "F_y        = Componente verticale di spinta   (>0 verso il basso - stabilizz.)" & vbCrLf
        Riga = Riga & "x_P,y_P    = Coordinate x,y punto di applicazione" & vbCrLf
        Riga = Riga & vbCrLf
        '
        Scrivi_Intestazione_FORZE_h2o_VALLE = Riga
        '
    End Function

End Module
