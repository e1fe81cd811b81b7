''' <summary>
''' Builds the plain-text verification report for one load combination of a foundation carried only
''' by a valley-side row and a mountain-side row of piles (Valle/Monte), optionally helped by
''' tie-rods. The single function takes the combination index NC and reads many module-level inputs
''' and per-combination results: actions, moments, stored safety factors and resistance tables. It
''' first picks the partial resistance factors for that combination, approach and code edition. It
''' then appends fixed-width sections in a fixed order: tie-rod residual resistance (when present),
''' sliding, overturning and pile bearing capacity. Most verdicts are read from safety factors
''' already stored per combination, and the function writes back the chosen GammaR factors, the
''' design shear resistances of the piles and the resultant position X_RISULTANTE(NC).
''' </summary>
Module Module4_Dettagli

    ''' <summary>
    ''' Returns the whole report section for combination NC as one string. NC is used directly as an
    ''' index into many per-combination arrays, and the branches below only recognise values 1 to 9,
    ''' so any other value gets no partial factors and prints zeros or infinities. Apart from the
    ''' GammaR arrays, Rd_Taglio_Palo_Valle/Monte and X_RISULTANTE(NC), no shared state is modified;
    ''' everything else is only formatted.
    ''' </summary>
    Public Function Scrivi_VERIFICHE_Solo_Pali(ByVal NC As Integer) As String
        Dim strDettagli As String, s, sB As String
        Dim Rlat_Palo, Rb_Palo, Rlc_Palo, Rlt_Palo As Single, tipo_verifica As Integer

        ' Maps the two flags to a case number: 1 means neither micropiles nor tie-rods, 4 means
        ' both. If either flag holds a value other than 0 or 1, tipo_verifica keeps its default of
        ' 0. Only the value 4 changes the output, adding the tie-rod block and the tie-rod terms
        ' in the sliding and overturning totals.
        If i_micro = 0 And i_tiranti = 0 Then tipo_verifica = 1
        If i_micro = 1 And i_tiranti = 0 Then tipo_verifica = 2
        If i_micro = 0 And i_tiranti = 1 Then tipo_verifica = 3
        If i_micro = 1 And i_tiranti = 1 Then tipo_verifica = 4

        'Calcola Coefficienti Parziali Resistenza:
        If (NC = 1 Or (NC = 3 And Normativa = "NTC18")) Or NC = 4 Or
           NC = 5 Or NC = 8 Or NC = 9 Then
            ' Approach 1 takes set R1 (column 1 of the pile tables) and approach 2 takes set R3
            ' (column 3). Any other Approccio_Calcolo leaves the GammaR arrays untouched and the
            ' four local factors at 0. Every later division by those factors would then give
            ' infinity instead of raising an error, because these are Single values.
            Select Case Approccio_Calcolo
                Case 1
                    ' The three GammaR arrays are written back per combination, so code that reads
                    ' them after this call sees the factors chosen here.
                    GammaR_Sciv(NC) = R1_Sciv
                    GammaR_Rib(NC) = R1_Rib
                    GammaR_Cap(NC) = R1_CapP
                    ' Rlat_Pali is indexed by resistance set. R_Pali is indexed as (pile type,
                    ' component, set), with component 1 for base, 2 for lateral in compression and
                    ' 3 for lateral in tension, as the assignments to Rb, Rlc and Rlt show. If
                    ' TIPOLOGIA_PALI matches none of the three Tipologie_Pali entries, all three
                    ' pile factors stay 0.
                    Rlat_Palo = Rlat_Pali(1)
                    If TIPOLOGIA_PALI = Tipologie_Pali(1) Then
                        Rb_Palo = R_Pali(1, 1, 1) : Rlc_Palo = R_Pali(1, 2, 1) : Rlt_Palo = R_Pali(1, 3, 1)
                    End If
                    If TIPOLOGIA_PALI = Tipologie_Pali(2) Then
                        Rb_Palo = R_Pali(2, 1, 1) : Rlc_Palo = R_Pali(2, 2, 1) : Rlt_Palo = R_Pali(2, 3, 1)
                    End If
                    If TIPOLOGIA_PALI = Tipologie_Pali(3) Then
                        Rb_Palo = R_Pali(3, 1, 1) : Rlc_Palo = R_Pali(3, 2, 1) : Rlt_Palo = R_Pali(3, 3, 1)
                    End If
                Case 2
                    GammaR_Sciv(NC) = R3_Sciv
                    GammaR_Rib(NC) = R3_Rib
                    GammaR_Cap(NC) = R3_CapP
                    ' Under NTC18, seismic combinations (NC greater than 3) swap only the GammaR
                    ' sliding, overturning and capacity factors to set R4. The pile factors below
                    ' are still read from column 3.
                    If Normativa = "NTC18" And NC > 3 Then
                        GammaR_Sciv(NC) = R4_Sciv
                        GammaR_Rib(NC) = R4_Rib
                        GammaR_Cap(NC) = R4_CapP
                    End If
                    Rlat_Palo = Rlat_Pali(3)
                    If TIPOLOGIA_PALI = Tipologie_Pali(1) Then
                        Rb_Palo = R_Pali(1, 1, 3) : Rlc_Palo = R_Pali(1, 2, 3) : Rlt_Palo = R_Pali(1, 3, 3)
                    End If
                    If TIPOLOGIA_PALI = Tipologie_Pali(2) Then
                        Rb_Palo = R_Pali(2, 1, 3) : Rlc_Palo = R_Pali(2, 2, 3) : Rlt_Palo = R_Pali(2, 3, 3)
                    End If
                    If TIPOLOGIA_PALI = Tipologie_Pali(3) Then
                        Rb_Palo = R_Pali(3, 1, 3) : Rlc_Palo = R_Pali(3, 2, 3) : Rlt_Palo = R_Pali(3, 3, 3)
                    End If
            End Select
        End If
        ' NC 2 always uses set R2 (column 2). NC 3 uses R2 only under NTC08, because under NTC18
        ' it was already handled by the first block. A NC of 3 with any other Normativa string
        ' matches neither block and keeps zero factors.
        If NC = 2 Or (NC = 3 And Normativa = "NTC08") Then
            GammaR_Sciv(NC) = R2_Sciv
            GammaR_Rib(NC) = R2_Rib
            GammaR_Cap(NC) = R2_CapP
            Rlat_Palo = Rlat_Pali(2)
            If TIPOLOGIA_PALI = Tipologie_Pali(1) Then
                Rb_Palo = R_Pali(1, 1, 2) : Rlc_Palo = R_Pali(1, 2, 2) : Rlt_Palo = R_Pali(1, 3, 2)
            End If
            If TIPOLOGIA_PALI = Tipologie_Pali(2) Then
                Rb_Palo = R_Pali(2, 1, 2) : Rlc_Palo = R_Pali(2, 2, 2) : Rlt_Palo = R_Pali(2, 3, 2)
            End If
            If TIPOLOGIA_PALI = Tipologie_Pali(3) Then
                Rb_Palo = R_Pali(3, 1, 2) : Rlc_Palo = R_Pali(3, 2, 2) : Rlt_Palo = R_Pali(3, 3, 2)
            End If
        End If
        ' This block runs after the first one, so for NC 8 and 9, which both blocks accept, its
        ' values win. For example, NC = 8 with approach 1 under NTC18 first gets R1 and column 1,
        ' then ends with R4 GammaR factors and column 3. For NC 6 and 7 this block is the only
        ' source of factors.
        If NC = 6 Or NC = 7 Or NC = 8 Or NC = 9 Then
            GammaR_Sciv(NC) = R2_Sciv
            GammaR_Rib(NC) = R2_Rib
            GammaR_Cap(NC) = R2_CapP
            If Normativa = "NTC18" Then
                GammaR_Sciv(NC) = R4_Sciv
                GammaR_Rib(NC) = R4_Rib
                GammaR_Cap(NC) = R4_CapP
            End If
            Rlat_Palo = Rlat_Pali(3)
            If TIPOLOGIA_PALI = Tipologie_Pali(1) Then
                Rb_Palo = R_Pali(1, 1, 3) : Rlc_Palo = R_Pali(1, 2, 3) : Rlt_Palo = R_Pali(1, 3, 3)
            End If
            If TIPOLOGIA_PALI = Tipologie_Pali(2) Then
                Rb_Palo = R_Pali(2, 1, 3) : Rlc_Palo = R_Pali(2, 2, 3) : Rlt_Palo = R_Pali(2, 3, 3)
            End If
            If TIPOLOGIA_PALI = Tipologie_Pali(3) Then
                Rb_Palo = R_Pali(3, 1, 3) : Rlc_Palo = R_Pali(3, 2, 3) : Rlt_Palo = R_Pali(3, 3, 3)
            End If
        End If

        'valori di default
        strDettagli = ""
        ' Report header: two blank lines, the combination number and its description from
        ' Comb_Description(NC), then an underline.
        strDettagli &= vbCrLf
        strDettagli &= vbCrLf
        strDettagli &= "COMBINAZIONE DI CARICO N. " + Format(NC, "#") + ": " + Comb_Description(NC) + vbCrLf
        strDettagli &= "==============================================================" + vbCrLf
        strDettagli &= vbCrLf

        Dim Forza_Res_Tir, Momento_Res_Tir As Single
        ' Zeroed before the tie-rod block so that the sliding and overturning totals further down
        ' can always add these two terms. Without tie-rods the terms contribute nothing.
        Forza_Res_Tir = 0.0 : Momento_Res_Tir = 0.0
        If tipo_verifica = 4 Then
            strDettagli &= "Calcolo Resistenze a Scivolamento e Ribaltamento offerte dai Tiranti:" + vbCrLf
            strDettagli &= "---------------------------------------------------------------------" + vbCrLf
            ' Formats with two decimals, then left-pads to 9 characters so numbers align in a
            ' column. Values already longer than 9 characters are left as they are.
            s = Format(Rk_Tirante, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            ' The decimal separator is always the third character from the end, so it is
            ' overwritten with a dot whatever the locale. For example, 12.5 in a locale using a
            ' comma gives "12,50", which is padded to "    12,50" and then becomes "    12.50".
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. Caratteristica:           Ra,k              " + s
            ' Unit suffix by Units: 3 gives kN, 2 gives kg and 1 gives t. Any other value appends
            ' no unit. The same three-way pattern recurs for every force, force-per-metre and
            ' moment line below.
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            Dim gR_Tir As Single
            ' The partial factor comes from column 1 of R_Tiranti: row 1 when the tie-rod type
            ' equals the first entry of Tipologie_Tiranti, otherwise row 2.
            If TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1) Then gR_Tir = CSng(R_Tiranti(1, 1)) Else gR_Tir = CSng(R_Tiranti(2, 1))
            s = Format(gR_Tir, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            If Normativa = "NTC08" Then s = " Coeff. Parziale:                  gR                " + s + " (NTC08 - Tab.6.6.I)" + vbCrLf
            If Normativa = "NTC18" Then s = " Coeff. Parziale:                  gR                " + s + " (NTC18 - Tab.6.6.I)" + vbCrLf
            strDettagli &= s
            Dim ft1 As Single, ft2 As Single, ft3 As Single
            ' Design resistance of one tie-rod, Rat = Ra,k / gR. For example, 300 / 1.20 gives
            ' 250.00. A gR_Tir of 0 would print infinity.
            ft1 = Rk_Tirante / gR_Tir
            s = Format(ft1, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. di calcolo Tirante:       Rat = Ra,k/gR     " + s
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            ' The action in the tie-rod is TIRO_Tirante(NC) scaled by int_Tir. For example, 20
            ' with int_Tir = 2.5 gives 50.00.
            s = Format(TIRO_Tirante(NC) * int_Tir, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Azione agente nel Tirante:        Fat               " + s
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            ' ft1 is reused to hold the residual Rad = Rat - Fat. Continuing the example, 250 - 50
            ' gives 200.00.
            ft1 = ft1 - (TIRO_Tirante(NC) * int_Tir)
            s = Format(ft1, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. di calcolo Residua:       Rad = Rat-Fat     " + s
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            ' The residual is divided back by int_Tir to give a per-metre value. For example, 200
            ' / 2.5 gives 80.00 per metre. An int_Tir of 0 would give infinity here.
            ft2 = ft1 / int_Tir
            s = Format(ft2, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. di calcolo Tiranti:       RdT = Rad/it      " + s
            If Units = 3 Then s &= " kN/m"
            If Units = 2 Then s &= " kg/m"
            If Units = 1 Then s &= "  t/m"
            s &= vbCrLf : strDettagli &= s
            ' The angle alpha_Tir is in degrees and is converted to radians for Math.Cos and
            ' Math.Sin. With 80 per metre and 15 degrees, the horizontal part is about 77.27 and
            ' the vertical part about 20.71.
            ft3 = Math.Cos((alpha_Tir * Math.PI) / 180)
            s = Format(ft2 * ft3, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = "  componente orizzontale:          RdH = RdT*cos(at) " + s
            If Units = 3 Then s &= " kN/m"
            If Units = 2 Then s &= " kg/m"
            If Units = 1 Then s &= "  t/m"
            s &= vbCrLf : strDettagli &= s
            ft3 = Math.Sin((alpha_Tir * Math.PI) / 180)
            s = Format(ft2 * ft3, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = "  componente verticale:            RdV = RdT*sin(at) " + s
            If Units = 3 Then s &= " kN/m"
            If Units = 2 Then s &= " kg/m"
            If Units = 1 Then s &= "  t/m"
            s &= vbCrLf : strDettagli &= s
            strDettagli &= vbCrLf
            ' The FRt and MRt lines print the stored per-combination arrays
            ' Forza_Resitente_Tiranti and Momento_Resitente_Tiranti, not the local ft values just
            ' shown. The lines above only explain the derivation.
            s = Format(Forza_Resitente_Tiranti(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. a Scivolam. Residua:      FRt=RdH           " + s
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            s = Format(Momento_Resitente_Tiranti(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. a Ribaltam. Residua:      MRt=RdH*yt+RdV*xt " + s
            If Units = 3 Then s &= " kNm"
            If Units = 2 Then s &= " kgm"
            If Units = 1 Then s &= "  tm"
            s &= vbCrLf : strDettagli &= s
            strDettagli &= vbCrLf
            ' These stored values, not the local ft results, are what the sliding and overturning
            ' totals add later.
            Forza_Res_Tir = Forza_Resitente_Tiranti(NC) : Momento_Res_Tir = Momento_Resitente_Tiranti(NC)
        End If

        'Aggiunge dettagli CALCOLO SCORRIMENTO:
        Dim f2, x_Dent As Single
        strDettagli &= "VERIFICA A SCORRIMENTO:" + vbCrLf
        strDettagli &= "----------------------------------------------------------------------------" + vbCrLf
        ' Combinations 3, 8 and 9 print only a note and skip the whole sliding check. In that case
        ' Rd_Taglio_Palo_Valle and Rd_Taglio_Palo_Monte are not updated by this call.
        If NC = 3 Or NC = 8 Or NC = 9 Then
            strDettagli &= "Per la presente combinazione di carico" + vbCrLf
            If Normativa = "NTC08" Then strDettagli &= "è prevista la sola verifica a ribaltamento (NTC08 - 6.5.3.1.1)" + vbCrLf
            If Normativa = "NTC18" Then strDettagli &= "è prevista la sola verifica a ribaltamento (NTC18 - 6.5.3.1.1)" + vbCrLf
            strDettagli &= "----------------------------------------------------------------------------" + vbCrLf
            strDettagli &= vbCrLf
        Else
            ' Hed is the total horizontal action on the foundation plane, taken from
            ' RISULTANTE_H(NC).
            s = Format(RISULTANTE_H(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Azione totale su piano fondazione: Hed                         " + s
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            s = Format(Rk_Taglio_Palo_Valle, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. Trasv. Caratt. Pali Valle: RTV,k                       " + s
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            s = Format(Rk_Taglio_Palo_Monte, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. Trasv. Caratt. Pali Monte: RTM,k                       " + s
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            ' The following groups print the lateral partial factor Rlat_Palo chosen at the top,
            ' with a set label that depends on NC and Normativa. Each group only labels the value;
            ' none of them changes it.
            If NC = 1 Or NC = 4 Or NC = 5 Then
                s = Format(Rlat_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                If Approccio_Calcolo = 1 And Normativa = "NTC08" Then s = " Coeff. Parz.  (NTC08-Tab.6.4.VI):  gR,TR  (R1)                 " + s + vbCrLf
                If Approccio_Calcolo = 2 And Normativa = "NTC08" Then s = " Coeff. Parz.  (NTC08-Tab.6.4.VI):  gR,TR  (R3)                 " + s + vbCrLf
                If Approccio_Calcolo = 2 And Normativa = "NTC18" Then s = " Coeff. Parz.  (NTC18-Tab.6.4.VI):  gR,TR  (R3)                 " + s + vbCrLf
                strDettagli &= s
            End If
            If NC = 2 Then
                s = Format(Rlat_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Coeff. Parz.  (NTC08-Tab.6.4.VI):  gR,TR  (R2)                 " + s + vbCrLf
                strDettagli &= s
            End If
            If NC = 3 Then
                s = Format(Rlat_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                If Normativa = "NTC08" Then s = " Coeff. Parz.  (NTC08-Tab.6.4.VI):  gR,TR  (R2)                 " + s + vbCrLf
                If Normativa = "NTC18" Then s = " Coeff. Parz.  (NTC18-Tab.6.4.VI):  gR,TR  (R3)                 " + s + vbCrLf
                strDettagli &= s
            End If
            If NC = 6 Or NC = 7 Then
                s = Format(Rlat_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Coeff. Parz.  (NTC08-Tab.6.4.VI):  gR,TR  (R3)                 " + s
                s &= " (NTC08 - Par.7.11.5.3)" + vbCrLf
                strDettagli &= s
            End If
            If NC = 8 Or NC = 9 Then
                s = Format(Rlat_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Coeff. Parz.  (NTC18-Tab.6.4.VI):  gR,TR  (R3)                 " + s + vbCrLf
                strDettagli &= s
            End If
            ' These two design resistances go to shared fields, Rd = Rk / gR,TR. A zero Rlat_Palo,
            ' from an unmatched approach or combination, makes both infinite.
            Rd_Taglio_Palo_Valle = Rk_Taglio_Palo_Valle / Rlat_Palo
            Rd_Taglio_Palo_Monte = Rk_Taglio_Palo_Monte / Rlat_Palo
            s = Format(Rd_Taglio_Palo_Valle, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. Trasv. Calcolo Pali Valle: RTV,d=RTV,k/gR,TR           " + s
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            s = Format(Rd_Taglio_Palo_Monte, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. Trasv. Calcolo Pali Monte: RTM,d=RTM,k/gR,TR           " + s
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            ' Converts each design resistance to per-metre values using iv_Micro and im_Micro and
            ' sums them. For example, RTV,d = 60 with iv = 2 gives 30, and RTM,d = 40 with im =
            ' 2.5 gives 16, so Rtr,d = 46.
            f2 = (Rd_Taglio_Palo_Valle / iv_Micro) + (Rd_Taglio_Palo_Monte / im_Micro)
            s = Format(f2, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. Trasv. Totale (dei Pali):  Rtr,d=(RTV,d/iv)+(RTM,d/im) " + s
            If Units = 3 Then s &= " kN/m"
            If Units = 2 Then s &= " kg/m"
            If Units = 1 Then s &= "  t/m"
            s &= vbCrLf : strDettagli &= s
            ' Passive resistance is handled only when Spinte_ko is 0. Its detail lines also need
            ' the passive and front-soil options enabled and at least one front segment (Nro_SegmA
            ' greater than 0).
            If Spinte_ko = 0 Then
                If Considera_Resistenza_Passiva = True And Considera_Terreno_Anteriore = True Then
                    ' x_Dent is the partial factor on passive resistance. It is chosen by code
                    ' edition, approach and NC, and stays 0 if no branch matches, for example NC 8
                    ' or 9 under NTC08.
                    If Nro_SegmA > 0 Then
                        If Normativa = "NTC08" Then
                            If Approccio_Calcolo = 1 Then
                                If NC = 1 Or NC = 4 Or NC = 5 Then x_Dent = R1_Rp
                                If NC = 2 Or NC = 3 Or NC = 6 Or NC = 7 Then x_Dent = R2_Rp
                            End If
                            If Approccio_Calcolo = 2 Then
                                If NC = 1 Or NC = 4 Or NC = 5 Then x_Dent = R3_Rp
                                If NC = 2 Or NC = 3 Or NC = 6 Or NC = 7 Then x_Dent = R2_Rp
                            End If
                        End If
                        If Normativa = "NTC18" Then
                            ' Under NTC18 only the split between static (NC up to 3) and seismic
                            ' (NC above 3) combinations matters, giving R3_Rp or R4_Rp.
                            If NC <= 3 Then x_Dent = R3_Rp
                            If NC > 3 Then x_Dent = R4_Rp
                        End If
                        ' H_MAX_RP(NC) holds the design passive resistance, so the printed chain
                        ' is rebuilt backwards from it. For example, H_MAX_RP = 10, x_Dent = 1.4
                        ' and f_Rp = 0.5 give Rpd = 14 and Rp_max = 28. A zero f_Rp would make
                        ' Rp_max infinite.
                        s = Format(H_MAX_RP(NC) / f_Rp * x_Dent, "######0.00") : If Len(s) < 10 Then s = StrDup(10 - Len(s), " ") + s
                        Mid(s, Len(s) - 2, 1) = "."
                        s = " Resistenza Passiva Massima:        Rp_max                      " + s
                        If Units = 3 Then s &= " kN/m"
                        If Units = 2 Then s &= " kg/m"
                        If Units = 1 Then s &= "  t/m"
                        s &= vbCrLf : strDettagli &= s
                        s = Format(f_Rp, "######0.00") : If Len(s) < 10 Then s = StrDup(10 - Len(s), " ") + s
                        Mid(s, Len(s) - 2, 1) = "."
                        s = " Aliquota Res.Passiva Disponibile:  f_RP                        " + s
                        s &= vbCrLf : strDettagli &= s
                        ' Rpd = Rp_max * f_RP, which reduces algebraically to H_MAX_RP * x_Dent.
                        s = Format(H_MAX_RP(NC) * x_Dent, "######0.00") : If Len(s) < 10 Then s = StrDup(10 - Len(s), " ") + s
                        Mid(s, Len(s) - 2, 1) = "."
                        s = " Resistenza Passiva disponibile:    Rpd= Rp_max*f_RP            " + s
                        If Units = 3 Then s &= " kN/m"
                        If Units = 2 Then s &= " kg/m"
                        If Units = 1 Then s &= "  t/m"
                        s &= vbCrLf : strDettagli &= s
                        s = Format(x_Dent, "######0.00") : If Len(s) < 10 Then s = StrDup(10 - Len(s), " ") + s
                        Mid(s, Len(s) - 2, 1) = "."
                        If Normativa = "NTC08" Then s = " Coeff. parziale resist. terreno:   G_RP                        " + s + " (NTC08 - Tab.6.5.I)"
                        If Normativa = "NTC18" And NC <= 3 Then s = " Coeff. parziale resist. terreno:   G_RP                        " + s + " (NTC18 - Tab.6.5.I)"
                        If Normativa = "NTC18" And NC > 3 Then s = " Coeff. parziale resist. terreno:   G_RP                        " + s + " (NTC18 - Tab.7.11.III)"
                        s &= vbCrLf : strDettagli &= s
                        ' The design value Rp printed here is H_MAX_RP(NC) itself, closing the
                        ' chain Rp = Rpd / G_RP.
                        s = Format(H_MAX_RP(NC), "######0.00") : If Len(s) < 10 Then s = StrDup(10 - Len(s), " ") + s
                        Mid(s, Len(s) - 2, 1) = "."
                        s = " Resistenza Passiva di Calcolo:     Rp = Rpd/G_RP               " + s
                        If Units = 3 Then s &= " kN/m"
                        If Units = 2 Then s &= " kg/m"
                        If Units = 1 Then s &= "  t/m"
                        s &= vbCrLf : strDettagli &= s
                        ' H_RP_USED(NC) is the passive resistance actually mobilised. This line
                        ' pads to 7 characters instead of 10, so its column can sit further left
                        ' when the number is short.
                        s = Format(H_RP_USED(NC), "######0.00") : If Len(s) < 7 Then s = StrDup(7 - Len(s), " ") + s
                        Mid(s, Len(s) - 2, 1) = "."
                        s = " Res.Passiva Mobilitata:            RpM= Hed-(Ra+Rc) <= Rpd     " + s
                        If Units = 3 Then s &= " kN"
                        If Units = 2 Then s &= " kg"
                        If Units = 1 Then s &= "  t"
                        s &= vbCrLf : strDettagli &= s
                        ' The ratio is skipped when nothing is mobilised, which avoids dividing by
                        ' zero. Otherwise it compares the absolute value of Rpd / RpM, rounded to
                        ' 4 decimals, with 1. For example, Rpd = 14 and RpM = 10 give 1.40, which
                        ' passes.
                        If H_RP_USED(NC) <> 0 Then
                            s = Format(Math.Round(Math.Abs(H_MAX_RP(NC) * x_Dent / H_RP_USED(NC)), 4), "######0.00") : If Len(s) < 10 Then s = StrDup(10 - Len(s), " ") + s
                            Mid(s, Len(s) - 2, 1) = "."
                            s = " Verifica Resist. passiva:          Rpd/RpM                     " + s
                            If Math.Round(Math.Abs(H_MAX_RP(NC) * x_Dent / H_RP_USED(NC)), 4) >= 1 Then s = (s) + " ---> ok!" Else s = (s) + " ---> NON Verificato!"
                            s = (s) + vbCrLf : strDettagli &= s
                        End If
                    End If
                End If
                ' Runs whenever Spinte_ko is 0, even if the passive-resistance options above were
                ' off. The per-metre total then includes whatever H_MAX_RP(NC) holds. For example,
                ' 46 + 10 gives 56.
                f2 = f2 + H_MAX_RP(NC)
                s = Format(f2, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Resist. Trasv. di calcolo:         Rtr,d=Rtr,d + Rp            " + s
                If Units = 3 Then s &= " kN/m"
                If Units = 2 Then s &= " kg/m"
                If Units = 1 Then s &= "  t/m"
                s &= vbCrLf : strDettagli &= s
            End If
            ' With tie-rods, the residual horizontal resistance stored earlier is added to the
            ' per-metre total.
            If tipo_verifica = 4 Then
                s = Format(Forza_Res_Tir, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Resist. Residua Tirante:           FRt                         " + s
                If Units = 3 Then s &= " kN/m"
                If Units = 2 Then s &= " kg/m"
                If Units = 1 Then s &= "  t/m"
                s &= vbCrLf : strDettagli &= s
                ' f2 is only displayed. The sliding verdict below does not use it.
                f2 = f2 + Forza_Res_Tir
                s = Format(f2, "######0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Resist. Trasv. Totale:             Rtrd = Rtr,d + FRt          " + s
                If Units = 3 Then s &= " kN/m"
                If Units = 2 Then s &= " kg/m"
                If Units = 1 Then s &= "  t/m"
                s &= vbCrLf : strDettagli &= s
            End If
            ' The verdict reads the stored factor Fatt_sic_Sciv(NC) and passes at 1.00 or more. A
            ' change to the resistances printed above does not change it unless that stored factor
            ' is recomputed elsewhere.
            s = Format(Fatt_sic_Sciv(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Verifica                           Rtrd/Hed                    " + s
            If Fatt_sic_Sciv(NC) >= 1 Then s = (s) + " ---> ok!" Else s = (s) + " ---> NON Verificato!"
            s = (s) + vbCrLf : strDettagli &= s
            strDettagli &= "----------------------------------------------------------------------------" + vbCrLf
            strDettagli &= vbCrLf
        End If

        'Aggiunge dettagli CALCOLO RIBALTAMENTO:
        Dim cRv, cRm, dVp, VNp_Val, VNp_Mon, a2, a3 As Single
        ' Design pile resistances split by component and side: base, lateral in compression and
        ' lateral in tension, for valley and mountain piles.
        Dim Rbd_Valle, Rbd_Monte, Rlcd_Valle, Rlcd_Monte, Rltd_Valle, Rltd_Monte As Single
        strDettagli &= "VERIFICA A RIBALTAMENTO:" + vbCrLf
        strDettagli &= "---------------------------------------------------------------------------" + vbCrLf
        ' Under NTC18 without Spinte_ko, the seismic combinations 4 and 5 print only a note
        ' pointing to combinations 8 and 9. The whole overturning computation, including the
        ' X_RISULTANTE write, is skipped for them.
        If Normativa = "NTC18" And Spinte_ko = 0 And (NC = 4 Or NC = 5) Then
            strDettagli &= "Per la presente combinazione di carico (sismica)" + vbCrLf
            strDettagli &= "la verifica a ribaltamento non é significativa" + vbCrLf
            strDettagli &= "Riferirsi alle combinazioni n. 8 e 9 'Sisma RIB'" + vbCrLf
            strDettagli &= "per le quali le azioni sismiche sono maggiorate (Cap.7.11.6.2.1)" + vbCrLf
            strDettagli &= "--------------------------------------------------------------------" + vbCrLf
            strDettagli &= vbCrLf
        Else
            strDettagli &= "Calcolo Resistenza a Ribaltamento offerta dai Pali:" + vbCrLf
            ' From here, two-column lines are built by formatting the valley value into s and the
            ' mountain value into sB, then appending sB, so both values line up under the VALLE
            ' and MONTE headings.
            strDettagli &= "                                                          VALLE    MONTE" + vbCrLf
            s = Format(Rk_Base_Palo_Valle, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. Caratteristica alla Base: Rb,k               " + s
            sB = Format(Rk_Base_Palo_Monte, "#####0.00") : If Len(sB) < 9 Then sB = StrDup(9 - Len(sB), " ") + sB
            Mid(sB, Len(sB) - 2, 1) = "."
            s = (s) + sB
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            ' As in the sliding section, these groups only label the base factor Rb_Palo chosen at
            ' the top, by combination and code edition.
            If NC = 1 Or NC = 4 Or NC = 5 Then
                s = Format(Rb_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                If Approccio_Calcolo = 1 And Normativa = "NTC08" Then s = " Coeff. Parz.  (NTC08-Tab.6.4.II): gR,B  (R1)         " + s + vbCrLf
                If Approccio_Calcolo = 2 And Normativa = "NTC08" Then s = " Coeff. Parz.  (NTC08-Tab.6.4.II): gR,B  (R3)         " + s + vbCrLf
                If Approccio_Calcolo = 2 And Normativa = "NTC18" Then s = " Coeff. Parz.  (NTC18-Tab.6.4.II): gR,B  (R3)         " + s + vbCrLf
                strDettagli &= s
            End If
            If NC = 2 Then
                s = Format(Rb_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Coeff. Parz.  (NTC08-Tab.6.4.II): gR,B  (R2)         " + s + vbCrLf
                strDettagli &= s
            End If
            If NC = 3 Then
                s = Format(Rb_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                If Normativa = "NTC08" Then s = " Coeff. Parz.  (NTC08-Tab.6.4.II): gR,B  (R2)         " + s + vbCrLf
                If Normativa = "NTC18" Then s = " Coeff. Parz.  (NTC18-Tab.6.4.II): gR,B  (R3)         " + s + vbCrLf
                strDettagli &= s
            End If
            If NC = 6 Or NC = 7 Then
                s = Format(Rb_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Coeff. Parz.  (NTC08-Tab.6.4.II): gR,B  (R3)         " + s
                s &= " (NTC08 - Par.7.11.5.3)" + vbCrLf
                strDettagli &= s
            End If
            If NC = 8 Or NC = 9 Then
                s = Format(Rb_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Coeff. Parz.  (NTC18-Tab.6.4.II): gR,B  (R3)         " + s + vbCrLf
                strDettagli &= s
            End If
            ' The same factor divides both sides, Rbd = Rb,k / gR,B. For example, 500 / 1.35 gives
            ' about 370.37.
            Rbd_Valle = Rk_Base_Palo_Valle / Rb_Palo
            s = Format(Rbd_Valle, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. di Calcolo alla Base:     Rbd = Rb,k/gR,B    " + s
            Rbd_Monte = Rk_Base_Palo_Monte / Rb_Palo
            sB = Format(Rbd_Monte, "#####0.00") : If Len(sB) < 9 Then sB = StrDup(9 - Len(sB), " ") + sB
            Mid(sB, Len(sB) - 2, 1) = "."
            s = (s) + sB
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            strDettagli &= vbCrLf
            s = Format(Rk_Later_Palo_Valle, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. Caratteristica Laterale:  Rl,k               " + s
            sB = Format(Rk_Later_Palo_Monte, "#####0.00") : If Len(sB) < 9 Then sB = StrDup(9 - Len(sB), " ") + sB
            Mid(sB, Len(sB) - 2, 1) = "."
            s = (s) + sB
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            ' The compression factor groups and the tension factor groups that follow mirror the
            ' base-factor labelling and print Rlc_Palo and Rlt_Palo.
            If NC = 1 Or NC = 4 Or NC = 5 Then
                s = Format(Rlc_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                If Approccio_Calcolo = 1 And Normativa = "NTC08" Then s = " Coeff. Parz. Compr. (NTC08-Tab.6.4.II): gR,C (R1)    " + s + vbCrLf
                If Approccio_Calcolo = 2 And Normativa = "NTC08" Then s = " Coeff. Parz. Compr. (NTC08-Tab.6.4.II): gR,C (R3)    " + s + vbCrLf
                If Approccio_Calcolo = 2 And Normativa = "NTC18" Then s = " Coeff. Parz. Compr. (NTC18-Tab.6.4.II): gR,C (R3)    " + s + vbCrLf
                strDettagli &= s
            End If
            If NC = 2 Then
                s = Format(Rlc_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Coeff. Parz. Compr. (NTC08-Tab.6.4.II): gR,C (R2)    " + s + vbCrLf
                strDettagli &= s
            End If
            If NC = 3 Then
                s = Format(Rlc_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                If Normativa = "NTC08" Then s = " Coeff. Parz. Compr. (NTC08-Tab.6.4.II): gR,C (R2)    " + s + vbCrLf
                If Normativa = "NTC18" Then s = " Coeff. Parz. Compr. (NTC18-Tab.6.4.II): gR,C (R3)    " + s + vbCrLf
                strDettagli &= s
            End If
            If NC = 6 Or NC = 7 Then
                s = Format(Rlc_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Coeff. Parz. Compr. (NTC08-Tab.6.4.II): gR,C (R3)    " + s
                s &= " (NTC08 - Par.7.11.5.3)" + vbCrLf
                strDettagli &= s
            End If
            If NC = 8 Or NC = 9 Then
                s = Format(Rlc_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Coeff. Parz. Compr. (NTC18-Tab.6.4.II): gR,C (R3)    " + s + vbCrLf
                strDettagli &= s
            End If
            If NC = 1 Or NC = 4 Or NC = 5 Then
                s = Format(Rlt_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                If Approccio_Calcolo = 1 And Normativa = "NTC08" Then s = " Coeff. Parz. Traz.  (NTC08-Tab.6.4.II): gR,T (R1)    " + s + vbCrLf
                If Approccio_Calcolo = 2 And Normativa = "NTC08" Then s = " Coeff. Parz. Traz.  (NTC08-Tab.6.4.II): gR,T (R3)    " + s + vbCrLf
                If Approccio_Calcolo = 2 And Normativa = "NTC18" Then s = " Coeff. Parz. Traz.  (NTC18-Tab.6.4.II): gR,T (R3)    " + s + vbCrLf
                strDettagli &= s
            End If
            If NC = 2 Then
                s = Format(Rlt_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Coeff. Parz. Traz.  (NTC08-Tab.6.4.II): gR,T (R2)    " + s + vbCrLf
                strDettagli &= s
            End If
            If NC = 3 Then
                s = Format(Rlt_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                If Normativa = "NTC08" Then s = " Coeff. Parz. Traz.  (NTC08-Tab.6.4.II): gR,T (R2)    " + s + vbCrLf
                If Normativa = "NTC18" Then s = " Coeff. Parz. Traz.  (NTC18-Tab.6.4.II): gR,T (R3)    " + s + vbCrLf
                strDettagli &= s
            End If
            If NC = 6 Or NC = 7 Then
                s = Format(Rlt_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Coeff. Parz. Traz.  (NTC08-Tab.6.4.II): gR,T (R3)    " + s
                s &= " (NTC08 - Par.7.11.5.3)" + vbCrLf
                strDettagli &= s
            End If
            If NC = 8 Or NC = 9 Then
                s = Format(Rlt_Palo, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Coeff. Parz. Traz.  (NTC18-Tab.6.4.II): gR,T (R3)    " + s + vbCrLf
                strDettagli &= s
            End If
            ' Lateral resistance is reduced twice from the same characteristic value: by gR,C for
            ' compression and by gR,T for tension.
            Rlcd_Valle = Rk_Later_Palo_Valle / Rlc_Palo
            s = Format(Rlcd_Valle, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. Laterale in compressione: Rlcd = Rl,k/gR,C   " + s
            Rlcd_Monte = Rk_Later_Palo_Monte / Rlc_Palo
            sB = Format(Rlcd_Monte, "#####0.00") : If Len(sB) < 9 Then sB = StrDup(9 - Len(sB), " ") + sB
            Mid(sB, Len(sB) - 2, 1) = "."
            s = (s) + sB
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            Rltd_Valle = Rk_Later_Palo_Valle / Rlt_Palo
            s = Format(Rltd_Valle, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. Laterale in trazione:     Rltd = Rl,k/gR,T   " + s
            Rltd_Monte = Rk_Later_Palo_Monte / Rlt_Palo
            sB = Format(Rltd_Monte, "#####0.00") : If Len(sB) < 9 Then sB = StrDup(9 - Len(sB), " ") + sB
            Mid(sB, Len(sB) - 2, 1) = "."
            s = (s) + sB
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            strDettagli &= vbCrLf
            ' Compression capacity of a single pile is base plus lateral-in-compression. cRm, the
            ' mountain equivalent, is only printed.
            cRv = Rbd_Valle + Rlcd_Valle
            s = Format(cRv, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. a Compr. Singolo Palo:    RdC = Rbd+Rlcd     " + s
            cRm = Rbd_Monte + Rlcd_Monte
            sB = Format(cRm, "#####0.00") : If Len(sB) < 9 Then sB = StrDup(9 - Len(sB), " ") + sB
            Mid(sB, Len(sB) - 2, 1) = "."
            s = (s) + sB
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            ' Tension capacity of a single pile is the lateral-in-tension value alone. a3, the
            ' valley value, is only printed, while a2 feeds the per-metre line below.
            a3 = Rltd_Valle
            s = Format(a3, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. a Traz.  Singolo Palo:    RdT = Rltd        " + s
            a2 = Rltd_Monte
            sB = Format(a2, "#####0.00") : If Len(sB) < 9 Then sB = StrDup(9 - Len(sB), " ") + sB
            Mid(sB, Len(sB) - 2, 1) = "."
            s = (s) + sB
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            strDettagli &= vbCrLf
            ' Only valley compression (cRv / iv) and mountain tension (a2 / im) are carried
            ' forward per metre. Zero spacings would give infinity.
            s = Format(cRv / iv_Micro, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. Compr. pali di VALLE:     Rd,v = RdC/iv      " + s
            If Units = 3 Then s &= " kN/m"
            If Units = 2 Then s &= " kg/m"
            If Units = 1 Then s &= "  t/m"
            s &= vbCrLf : strDettagli &= s
            s = Format(a2 / im_Micro, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. Traz.  pali di MONTE:     Rd,m = RdT/im      " + s
            If Units = 3 Then s &= " kN/m"
            If Units = 2 Then s &= " kg/m"
            If Units = 1 Then s &= "  t/m"
            s &= vbCrLf : strDettagli &= s
            strDettagli &= vbCrLf
            s = Format(RISULTANTE_V(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Azione totale verticale:          Ned                " + s
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s &= vbCrLf : strDettagli &= s
            s = Format(MOM_STABILIZZANTE(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Momento Stabilizzante:            Mstab              " + s
            If Units = 3 Then s &= " kNm"
            If Units = 2 Then s &= " kgm"
            If Units = 1 Then s &= "  tm"
            s &= vbCrLf : strDettagli &= s
            s = Format(MOM_RIBALTANTE(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Momento Ribaltante:               Mrib               " + s
            If Units = 3 Then s &= " kNm"
            If Units = 2 Then s &= " kgm"
            If Units = 1 Then s &= "  tm"
            s &= vbCrLf : strDettagli &= s
            ' Position of the vertical resultant measured from the valley edge, also stored in
            ' X_RISULTANTE(NC). For example, Mstab = 400, Mrib = 250 and Ned = 100 give x,ed =
            ' 1.50 m. A zero Ned gives infinity or NaN.
            X_RISULTANTE(NC) = (MOM_STABILIZZANTE(NC) - MOM_RIBALTANTE(NC)) / RISULTANTE_V(NC)
            s = Format(X_RISULTANTE(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Posizione Ned da estremo valle: x,ed=(Mstab-Mrib)/Ned" + s + " m"
            s &= vbCrLf : strDettagli &= s
            s = Format(xv_Micro, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Posizione Pali Valle:             x,v                " + s + " m"
            s &= vbCrLf : strDettagli &= s
            s = Format(xm_Micro, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Posizione Pali Monte:             x,m                " + s + " m"
            s &= vbCrLf : strDettagli &= s
            ' Spacing between the two pile rows. If x,m equals x,v this is 0 and the split below
            ' divides by zero.
            dVp = xm_Micro - xv_Micro
            s = Format(dVp, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Distanza tra i pali:              dp = (x,m - x,v)   " + s + " m"
            s &= vbCrLf : strDettagli &= s
            ' Ned is shared between the two rows by the lever rule about the mountain row. For
            ' example, Ned = 100, x,m = 3, x,v = 1 and x,ed = 1.5 give dp = 2, Np,v = 100 * 1.5 /
            ' 2 = 75 and Np,m = 25.
            VNp_Val = RISULTANTE_V(NC) * (xm_Micro - X_RISULTANTE(NC)) / dVp
            s = Format(VNp_Val, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Azione sui Pali Valle:    Np,v = Ned*(x,m-x,ed)/dp   " + s
            If Units = 3 Then s &= " kN/m"
            If Units = 2 Then s &= " kg/m"
            If Units = 1 Then s &= "  t/m"
            ' A positive or zero load is labelled compression and a negative one tension. The same
            ' sign test is repeated for the mountain row and in the bearing-capacity section.
            If VNp_Val >= 0 Then s = (s) + " --> Compress."
            If VNp_Val < 0 Then s = (s) + " --> Trazione"
            s = (s) + vbCrLf : strDettagli &= s
            VNp_Mon = RISULTANTE_V(NC) - VNp_Val
            s = Format(VNp_Mon, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Azione sui Pali Monte:    Np,m = Ned - Np,v          " + s
            If Units = 3 Then s &= " kN/m"
            If Units = 2 Then s &= " kg/m"
            If Units = 1 Then s &= "  t/m"
            If VNp_Mon >= 0 Then s = (s) + " --> Compress."
            If VNp_Mon < 0 Then s = (s) + " --> Trazione"
            s = (s) + vbCrLf : strDettagli &= s
            strDettagli &= vbCrLf
            Dim RRv, RRm, Mr1, Mr2 As Single
            ' Residual per-metre capacities of each row after its share of Ned, multiplied by the
            ' row spacing dp to give residual moments. For example, Rd,v = 120 and Np,v = 75 give
            ' Rr,v = 45, so Mr1 = 90 with dp = 2.
            RRv = (cRv / iv_Micro) - VNp_Val
            RRm = (a2 / im_Micro) + VNp_Mon
            Mr1 = RRv * dVp : Mr2 = RRm * dVp
            s = Format(RRv, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. Residua Pali di Valle:    Rr,v = Rd,v-Np,v   " + s
            If Units = 3 Then s &= " kN/m"
            If Units = 2 Then s &= " kg/m"
            If Units = 1 Then s &= "  t/m"
            s &= vbCrLf : strDettagli &= s
            s = Format(RRm, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. Residua Pali di Monte:    Rr,m = Rd,m-Np,m   " + s
            If Units = 3 Then s &= " kN/m"
            If Units = 2 Then s &= " kg/m"
            If Units = 1 Then s &= "  t/m"
            s &= vbCrLf : strDettagli &= s
            s = Format(Mr1, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Mom.Residuo Compr. pali di VALLE: Mr1 = Rr,v*dp      " + s
            If Units = 3 Then s &= " kNm"
            If Units = 2 Then s &= " kgm"
            If Units = 1 Then s &= "  tm"
            ' A negative Mr1 or Mr2 only adds a note to the text. The value is not clamped here.
            If Mr1 < 0 Then s &= "  (<0:  Mr1 = 0.00)"
            s &= vbCrLf : strDettagli &= s
            s = Format(Mr2, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Mom.Residuo Traz.  pali di MONTE: Mr2 = Rr,m*dp      " + s
            If Units = 3 Then s &= " kNm"
            If Units = 2 Then s &= " kgm"
            If Units = 1 Then s &= "  tm"
            If Mr2 < 0 Then s &= "  (<0:  Mr2 = 0.00)"
            s &= vbCrLf : strDettagli &= s
            ' MRp is printed from the stored Momento_Resitente_Pali(NC), not from the local Mr1
            ' and Mr2, and it is the value used in the total below.
            s = Format(Momento_Resitente_Pali(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Momento Residuo Pali:             MRp=MIN[Mr1;Mr2]   " + s
            If Units = 3 Then s &= " kNm"
            If Units = 2 Then s &= " kgm"
            If Units = 1 Then s &= "  tm"
            s &= vbCrLf : strDettagli &= s
            strDettagli &= vbCrLf
            Dim M_pali As Single
            M_pali = Momento_Resitente_Pali(NC)
            strDettagli &= "Verifica:" + vbCrLf
            s = Format(MOM_STABILIZZANTE(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Momento Stabilizzante:            Mstab              " + s
            If Units = 3 Then s &= " kNm"
            If Units = 2 Then s &= " kgm"
            If Units = 1 Then s &= "  tm"
            s &= vbCrLf : strDettagli &= s
            s = Format(M_pali, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Mom. Resist. Aggiuntivo (Pali):   MRp                " + s
            If Units = 3 Then s &= " kNm"
            If Units = 2 Then s &= " kgm"
            If Units = 1 Then s &= "  tm"
            s &= vbCrLf : strDettagli &= s
            If tipo_verifica = 4 Then
                s = Format(Momento_Res_Tir, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Mom. Resist. Aggiuntivo (Tiranti):MRt                " + s
                If Units = 3 Then s &= " kNm"
                If Units = 2 Then s &= " kgm"
                If Units = 1 Then s &= "  tm"
                s &= vbCrLf : strDettagli &= s
            End If
            ' The passive-resistance moment line appears only when M_MAX_RP(NC) is positive. The
            ' total below adds it in every case.
            If M_MAX_RP(NC) > 0 Then
                s = Format(M_MAX_RP(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
                Mid(s, Len(s) - 2, 1) = "."
                s = " Momento Aggiuntivo (Res.Passiva): MR,p               " + s
                If Units = 3 Then s &= " kNm"
                If Units = 2 Then s &= " kgm"
                If Units = 1 Then s &= "  tm"
                s &= vbCrLf : strDettagli &= s
            End If
            ' Mrd = Mstab + MRp + MRt + MR,p, where MRt is 0 without tie-rods. For example, 400 +
            ' 90 + 0 + 10 gives 500.00.
            s = Format(MOM_STABILIZZANTE(NC) + M_pali + Momento_Res_Tir + M_MAX_RP(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Momento Stabilizzante Totale:     Mrd                " + s
            If Units = 3 Then s &= " kNm"
            If Units = 2 Then s &= " kgm"
            If Units = 1 Then s &= "  tm"
            s &= vbCrLf : strDettagli &= s
            s = Format(MOM_RIBALTANTE(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Momento Ribaltante:               Med                " + s
            If Units = 3 Then s &= " kNm"
            If Units = 2 Then s &= " kgm"
            If Units = 1 Then s &= "  tm"
            s &= vbCrLf : strDettagli &= s
            ' The verdict again comes from the stored factor Fatt_sic_Rib(NC), rounded to 4
            ' decimals for display. It passes at 1.00 or more.
            s = Format(Math.Round(Fatt_sic_Rib(NC), 4), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " verifica:                         Mrd/Med            " + s
            If Fatt_sic_Rib(NC) >= 1 Then s = (s) + " ---> ok!" Else s = (s) + " ---> NON Verificato!"
            s = (s) + vbCrLf : strDettagli &= s
            strDettagli &= "---------------------------------------------------------------------------" + vbCrLf
            strDettagli &= vbCrLf
        End If
        'Verifica Capacità portante:
        strDettagli &= "VERIFICA CAPACITA' PORTANTE PALI DI FONDAZIONE:" + vbCrLf
        strDettagli &= "-----------------------------------------------------------------" + vbCrLf
        ' The position of Ned and the row split are recomputed here, because the overturning
        ' branch may have been skipped and left VNp_Val and VNp_Mon unset. The bearing-capacity
        ' check therefore always has its own values.
        X_RISULTANTE(NC) = (MOM_STABILIZZANTE(NC) - MOM_RIBALTANTE(NC)) / RISULTANTE_V(NC)
        VNp_Val = RISULTANTE_V(NC) * (xm_Micro - X_RISULTANTE(NC)) / (xm_Micro - xv_Micro)
        VNp_Mon = RISULTANTE_V(NC) - VNp_Val
        s = Format(VNp_Val, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
        Mid(s, Len(s) - 2, 1) = "."
        s = " Risult. sui Pali Valle:          Np,v                " + s
        If Units = 3 Then s &= " kN/m"
        If Units = 2 Then s &= " kg/m"
        If Units = 1 Then s &= "  t/m"
        If VNp_Val >= 0 Then s = (s) + " --> Compress."
        If VNp_Val < 0 Then s = (s) + " --> Trazione"
        s = (s) + vbCrLf : strDettagli &= s
        s = Format(VNp_Mon, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
        Mid(s, Len(s) - 2, 1) = "."
        s = " Risult. sui Pali Monte:          Np,m                " + s
        If Units = 3 Then s &= " kN/m"
        If Units = 2 Then s &= " kg/m"
        If Units = 1 Then s &= "  t/m"
        If VNp_Mon >= 0 Then s = (s) + " --> Compress."
        If VNp_Mon < 0 Then s = (s) + " --> Trazione"
        s = (s) + vbCrLf : strDettagli &= s
        ' Per-metre row loads become loads on a single pile by multiplying by the row spacing. For
        ' example, 75 per metre with iv = 2 gives Ed,v = 150.00. The sign, and so the compression
        ' or tension label below, is unchanged.
        VNp_Val = VNp_Val * iv_Micro
        s = Format(VNp_Val, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
        Mid(s, Len(s) - 2, 1) = "."
        s = " Azione sui pali di Valle:        Ed,v = Np,v * iv    " + s
        If Units = 3 Then s &= " kN"
        If Units = 2 Then s &= " kg"
        If Units = 1 Then s &= "  t"
        s = (s) + vbCrLf : strDettagli &= s
        VNp_Mon = VNp_Mon * im_Micro
        s = Format(VNp_Mon, "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
        Mid(s, Len(s) - 2, 1) = "."
        s = " Azione sui pali di Monte:        Ed,m = Np,m * im    " + s
        If Units = 3 Then s &= " kN"
        If Units = 2 Then s &= " kg"
        If Units = 1 Then s &= "  t"
        s = (s) + vbCrLf : strDettagli &= s
        strDettagli &= vbCrLf
        ' The label shows which resistance applies: base plus lateral-in-compression for a
        ' compressed row, lateral-in-tension alone for a row in tension. In both cases the printed
        ' value comes from the stored Resistenza_Pali_Valle(NC) or Resistenza_Pali_Monte(NC).
        If VNp_Val >= 0 Then
            s = Format(Resistenza_Pali_Valle(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. totale Pali di valle:    Rp,v = Rbd+Rlcd     " + s
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s = (s) + vbCrLf : strDettagli &= s
        Else
            s = Format(Resistenza_Pali_Valle(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. totale Pali di valle:    Rp,v = Rltd         " + s
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s = (s) + vbCrLf : strDettagli &= s
        End If
        If VNp_Mon >= 0 Then
            s = Format(Resistenza_Pali_Monte(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. totale Pali di monte:    Rp,m = Rbd+Rlcd     " + s
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s = (s) + vbCrLf : strDettagli &= s
        Else
            s = Format(Resistenza_Pali_Monte(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
            Mid(s, Len(s) - 2, 1) = "."
            s = " Resist. totale Pali di monte:    Rp,m = Rltd         " + s
            If Units = 3 Then s &= " kN"
            If Units = 2 Then s &= " kg"
            If Units = 1 Then s &= "  t"
            s = (s) + vbCrLf : strDettagli &= s
        End If
        strDettagli &= vbCrLf
        ' Both pile verdicts read the stored Fatt_sic_Pali_Valle(NC) and Fatt_sic_Pali_Monte(NC)
        ' and pass at 1.00 or more, whatever the lines above display.
        s = Format(Fatt_sic_Pali_Valle(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
        Mid(s, Len(s) - 2, 1) = "."
        s = " Verifica pali di Valle:          Rp,v/Ed,v           " + s
        If Fatt_sic_Pali_Valle(NC) >= 1 Then s = (s) + " ---> ok!" Else s = (s) + " ---> NON Verificato!"
        s = (s) + vbCrLf : strDettagli &= s
        s = Format(Fatt_sic_Pali_Monte(NC), "#####0.00") : If Len(s) < 9 Then s = StrDup(9 - Len(s), " ") + s
        Mid(s, Len(s) - 2, 1) = "."
        s = " Verifica pali di Monte:          Rp,m/Ed,m           " + s
        If Fatt_sic_Pali_Monte(NC) >= 1 Then s = (s) + " ---> ok!" Else s = (s) + " ---> NON Verificato!"
        s = (s) + vbCrLf : strDettagli &= s
        strDettagli &= "-----------------------------------------------------------------" + vbCrLf

        ' The report is returned by assigning to the function name. Callers get one string ending
        ' with the bearing-capacity section's closing rule.
        Scrivi_VERIFICHE_Solo_Pali = strDettagli
    End Function

End Module
