Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module Module4_Dettagli
	
	
	''' <summary>
	''' Builds the text of the geotechnical checks for load combination NC. Besides returning the
	''' report, it writes GammaR_Sciv(NC), GammaR_Rib(NC) and GammaR_Cap(NC) for every NC it
	''' matches, and X_RISULTANTE(NC) whenever the bearing section runs. Callers that read those
	''' arrays depend on this function having run first for that combination.
	''' </summary>
	Public Function Scrivi_VERIFICHE(ByVal NC As Integer) As String
		
		' The code stays 0, the default for an Integer local, unless one of the four tests below
		' matches. Each test compares the flags with exact values rather than checking for
		' non-zero, so a flag value of 2 or -1 matches none of them.
		Dim i_verifica_portanza As Integer
		
		' The four flag pairs are packed into one code from 1 to 4. Only code 3 (tiranti without
		' micro) prints the anchor section and adds anchor resistance to sliding and overturning.
		' If i_micro or i_tiranti hold anything other than 0 or 1, the code stays 0 and no anchor
		' contribution is used.
		If i_micro = 0 And i_tiranti = 0 Then i_verifica_portanza = 1
		' The four tests are separate If statements, not an ElseIf chain. When both flags are 0 or
		' 1, exactly one of them matches, and no later test can overwrite the code.
		If i_micro = 1 And i_tiranti = 0 Then i_verifica_portanza = 2
		If i_micro = 0 And i_tiranti = 1 Then i_verifica_portanza = 3
		If i_micro = 1 And i_tiranti = 1 Then i_verifica_portanza = 4
		

        ' Resistenza_Tiranti_Sciv and Momento_Tiranti_Rib carry the anchor contributions into the
        ' sliding and overturning totals. They are filled only inside the anchor section and are
        ' read in both checks whether or not that section ran.
        Dim Resistenza_Tiranti_Sciv As Single
        Dim Momento_Tiranti_Rib As Single
        ' testo_calcolo accumulates the whole report for this combination and becomes the return
        ' value. testo_numero and immissione_str are scratch buffers that are overwritten for
        ' every formatted number.
        Dim testo_calcolo, testo_numero As String
        Dim immissione_str, condizioni_fondali As String
        Dim R_Sciv_Tiranti_Provvisoria As Single
        ' Terreno_Fond_att_calcolo holds the design friction angle in radians, and att_terreno_ic
        ' holds the design cohesion. If NC matches none of the three factor blocks, for example NC
        ' = 0 or 10, both stay 0. Gamma_Efficace is then not divided, and the GammaR arrays are
        ' not written for that NC.
        Dim Terreno_Fond_att_calcolo As Single
        Dim att_terreno_ic As Single
        Dim Gamma_Efficace As Single
        ' B is the difference of the two entries in row 1 of X. For X(1,1) = 0.5 and X(1,2) = 3.5,
        ' B = 3. It feeds the drainage test, the cohesion resistance, the eccentricity, the
        ' effective width and the pressure cases, so a reversed pair gives a negative B
        ' everywhere.
        Dim Largh_Base As Single = X(1, 2) - X(1, 1)

        ' The full unit weight is used only when the water level is below the base by at least
        ' half the base width. Otherwise the submerged weight Gamma_Base - Gw is used. For
        ' example, with B = 3, Hw = -1.5 counts as drained and Hw = -1.4 does not.
        If Hw < 0 And Math.Abs(Hw) >= Largh_Base / 2 Then
            Gamma_Efficace = Gamma_Base
            condizioni_fondali = "(condizioni Drenate)"
        Else
            ' Gw is subtracted without regard to how far the water lies above the base. For
            ' example, Gamma_Base = 19 and Gw = 9.81 give 9.19 before any partial factor.
            Gamma_Efficace = Gamma_Base - Gw
            condizioni_fondali = "(condizioni Non Drenate)"
        End If

        ' The partial factor on friction divides tan(ø), not ø itself. For ø = 30° and M1_1 =
        ' 1.25, this gives atan(0.5774 / 1.25) = 24.79°. The result stays in radians; it is
        ' converted to degrees only for printing.
        If NC = 1 Or NC = 4 Or NC = 5 Or NC = 8 Or NC = 9 Then
            Terreno_Fond_att_calcolo = Math.Atan(Math.Tan((Phi_Base * Math.PI / 180)) / M1_1)
            ' Cohesion is divided directly by its factor, with no tangent step. For example, c =
            ' 10 with M1_2 = 1.25 gives 8.
            att_terreno_ic = Coe_Base / M1_2
            ' The division comes after the drained/undrained choice, so the factor applies to
            ' whichever weight was picked. With M1_4 = 1, the selected weight is unchanged.
            Gamma_Efficace = Gamma_Efficace / M1_4

            ' Any value of Approccio_Calcolo other than 1 falls into the approach-3 branch. This
            ' includes 2 and also unexpected values such as 0.
            If Approccio_Calcolo = 1 Then
                ' Resistenze Parziali secondo Eurocodice Approccio 1:
                GammaR_Sciv(NC) = R1_Sciv
                GammaR_Rib(NC) = R1_Rib
                GammaR_Cap(NC) = R1_CapP
            Else
                ' Resistenze Parziali secondo Eurocodice Approccio 3:
                GammaR_Sciv(NC) = R3_Sciv
                GammaR_Rib(NC) = R3_Rib
                GammaR_Cap(NC) = R3_CapP
                ' Under NTC18 the seismic combinations (NC > 3) replace the static resistance
                ' factors with the R4 set, after the approach-dependent set has been assigned.
                If Normativa = "NTC18" And NC > 3 Then
                    GammaR_Sciv(NC) = R4_Sciv
                    GammaR_Rib(NC) = R4_Rib
                    GammaR_Cap(NC) = R4_CapP
                End If
            End If

        End If

        ' The M2 soil factors go with combinations 2, 6 and 7. The NC > 3 test inside this block
        ' can only match 6 and 7.
        If NC = 2 Or NC = 6 Or NC = 7 Then
            ' The pattern is the same as in the M1 block, with the M2 divisors. For ø = 30° and
            ' M2_1 = 1.25 the angle is 24.79°, so the printed angle differs from the M1 case only
            ' when the two factors differ.
            Terreno_Fond_att_calcolo = Math.Atan(Math.Tan((Phi_Base * Math.PI / 180)) / M2_1)
            att_terreno_ic = Coe_Base / M2_2
            Gamma_Efficace = Gamma_Efficace / M2_4

            ' Resistenze Parziali :
            GammaR_Sciv(NC) = R2_Sciv
            ' R2 resistance factors are assigned here regardless of Approccio_Calcolo. Inside this
            ' block only the NTC18 seismic case changes them.
            GammaR_Rib(NC) = R2_Rib
            GammaR_Cap(NC) = R2_CapP

            If Normativa = "NTC18" And NC > 3 Then
                GammaR_Sciv(NC) = R4_Sciv
                GammaR_Rib(NC) = R4_Rib
                GammaR_Cap(NC) = R4_CapP
            End If

        End If

        ' How combination 3 is treated depends on the code in force. NTC08 uses the M2 soil set
        ' with R2 factors, and approach 2 switches only the overturning factor to R3. NTC18 uses
        ' the M1 soil set with R3 factors.
        If NC = 3 Then

            ' If Normativa matches neither string, NC = 3 gets no soil factors from this block.
            ' The angle and cohesion stay 0, Gamma_Efficace stays unfactored, and GammaR_Sciv(3),
            ' GammaR_Rib(3) and GammaR_Cap(3) keep whatever they held before the call.
            If Normativa = "NTC08" Then
                Terreno_Fond_att_calcolo = Math.Atan(Math.Tan((Phi_Base * Math.PI / 180)) / M2_1)
                att_terreno_ic = Coe_Base / M2_2
                Gamma_Efficace = Gamma_Efficace / M2_4

                ' Resistenze Parziali :
                GammaR_Sciv(NC) = R2_Sciv
                GammaR_Rib(NC) = R2_Rib
                GammaR_Cap(NC) = R2_CapP

                If NC = 3 And Approccio_Calcolo = 2 Then GammaR_Rib(NC) = R3_Rib

            End If
            If Normativa = "NTC18" Then
                ' Under NTC18, combination 3 uses the same M1 divisors as combinations 1, 4, 5, 8
                ' and 9. It takes the R3 resistance factors without an approach test.
                Terreno_Fond_att_calcolo = Math.Atan(Math.Tan((Phi_Base * Math.PI / 180)) / M1_1)
                att_terreno_ic = Coe_Base / M1_2
                Gamma_Efficace = Gamma_Efficace / M1_4

                ' Resistenze Parziali :
                GammaR_Sciv(NC) = R3_Sciv
                GammaR_Rib(NC) = R3_Rib
                GammaR_Cap(NC) = R3_CapP

            End If
        End If

        ' Each call starts the text from empty, so no report text carries over between
        ' combinations. The module arrays assigned above persist after the call.
        testo_calcolo = ""
        testo_calcolo += vbCrLf
        testo_calcolo += vbCrLf
        ' The "#" pattern prints nothing for zero, so valid combination numbers start at 1 and
        ' also index Comb_Description.
        testo_calcolo += "COMBINAZIONE DI CARICO N. " & VB.Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
        testo_calcolo += "==============================================================" & vbCrLf
        testo_calcolo += vbCrLf

        ' This block prints the natural weight as entered. It then prints the effective weight,
        ' angle and cohesion after the partial factors chosen above, which is where two
        ' combinations of the same wall can show different numbers.
        testo_calcolo += "Terreno di fondazione - Parametri geotecnici di calcolo:" & vbCrLf
        testo_calcolo += "--------------------------------------------------------" & vbCrLf

        ' Every number below follows this pattern. It formats with two decimals, left-pads to a
        ' minimum width, and then overwrites the third character from the end with ".". This
        ' forces a point as the decimal separator even when the current culture formats with a
        ' comma. For example, "12,50" becomes "   12.50". The overwrite assumes exactly two
        ' decimals, and longer numbers are never truncated.
        immissione_str = Format(Gamma_Base, "####0.00")
        If Len(immissione_str) < 8 Then immissione_str = StrDup(8 - Len(immissione_str), " ") & immissione_str
        Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
        testo_calcolo += " Gamma    " & immissione_str
        ' Only Units values 1, 2 and 3 append a unit label. Any other value leaves the number
        ' without units, and the description still follows.
        If Units = 3 Then testo_calcolo += "   [kN/m3]"
        If Units = 2 Then testo_calcolo += "   [kg/m3]"
        If Units = 1 Then testo_calcolo += "   [ t/m3]"
        testo_calcolo += "   p.s. naturale" & vbCrLf

        ' Gamma' is shown after both the submerged-weight choice and the M-factor division. It can
        ' therefore differ from Gamma even in drained conditions whenever the weight factor is not
        ' 1.
        immissione_str = Format(Gamma_Efficace, "####0.00")
        If Len(immissione_str) < 8 Then immissione_str = StrDup(8 - Len(immissione_str), " ") & immissione_str
        Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
        testo_calcolo += " Gamma'   " & immissione_str
        If Units = 3 Then testo_calcolo += "   [kN/m3]"
        If Units = 2 Then testo_calcolo += "   [kg/m3]"
        If Units = 1 Then testo_calcolo += "   [ t/m3]"
        testo_calcolo += "   p.s. efficace  " & condizioni_fondali & vbCrLf

        ' The angle goes back to degrees only for this line. For example, 0.4327 rad prints as
        ' 24.79.
        immissione_str = Format(Terreno_Fond_att_calcolo * 180 / Math.PI, "####0.00")
        If Len(immissione_str) < 8 Then immissione_str = StrDup(8 - Len(immissione_str), " ") & immissione_str
        Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
        testo_calcolo += "   ø      " & immissione_str
        testo_calcolo += "   [°]    "
        testo_calcolo += "   attrito di calcolo" & vbCrLf

        immissione_str = Format(att_terreno_ic, "####0.00")
        If Len(immissione_str) < 8 Then immissione_str = StrDup(8 - Len(immissione_str), " ") & immissione_str
        Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
        testo_calcolo += "   c      " & immissione_str
        If Units = 3 Then testo_calcolo += "   [kN/m2]"
        If Units = 2 Then testo_calcolo += "   [kg/m2]"
        If Units = 1 Then testo_calcolo += "   [ t/m2]"
        testo_calcolo += "   coesione di calcolo" & vbCrLf

        testo_calcolo += "--------------------------------------------------------" & vbCrLf
        testo_calcolo += vbCrLf

        testo_calcolo += "Terreno di fondazione - coeff. e Parametri di aderenza:" & vbCrLf
        testo_calcolo += "--------------------------------------------------------" & vbCrLf

        ' cf and cc are printed as entered. They scale the design angle and design cohesion into
        ' the contact values used by the sliding check.
        immissione_str = Format(f_attr_B, "####0.00")
        If Len(immissione_str) < 8 Then immissione_str = StrDup(8 - Len(immissione_str), " ") & immissione_str
        Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
        testo_calcolo += "  cf      " & immissione_str
        testo_calcolo += "   [-]    "
        testo_calcolo += "   aliquota attrito" & vbCrLf

        immissione_str = Format(f_Coe_B, "####0.00")
        If Len(immissione_str) < 8 Then immissione_str = StrDup(8 - Len(immissione_str), " ") & immissione_str
        Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
        testo_calcolo += "  cc      " & immissione_str
        testo_calcolo += "   [-]    "
        testo_calcolo += "   aliquota coesione" & vbCrLf

        ' øa is the design friction angle scaled by the factor cf. The angle itself is scaled, not
        ' its tangent, and the sliding friction below uses the same product in radians. For
        ' example, 24.79° × 0.67 = 16.61°.
        immissione_str = Format(Terreno_Fond_att_calcolo * 180 / Math.PI * f_attr_B, "####0.00")
        If Len(immissione_str) < 8 Then immissione_str = StrDup(8 - Len(immissione_str), " ") & immissione_str
        Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
        testo_calcolo += "  øa      " & immissione_str
        testo_calcolo += "   [°]    "
        testo_calcolo += "   attrito al contatto" & vbCrLf

        ' ca = c_d × cc. For example, 8 × 0.5 = 4. The same product multiplied by B is the
        ' cohesion resistance Rc in the sliding check.
        immissione_str = Format(att_terreno_ic * f_Coe_B, "####0.00")
        If Len(immissione_str) < 8 Then immissione_str = StrDup(8 - Len(immissione_str), " ") & immissione_str
        Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
        testo_calcolo += "  ca      " & immissione_str
        If Units = 3 Then testo_calcolo += "   [kN/m2]"
        If Units = 2 Then testo_calcolo += "   [kg/m2]"
        If Units = 1 Then testo_calcolo += "   [ t/m2]"
        testo_calcolo += "   coesione di aderenza" & vbCrLf

        testo_calcolo += "--------------------------------------------------------" & vbCrLf
        testo_calcolo += vbCrLf

        ' These are reset so that, when the anchor section is skipped, the sliding and overturning
        ' totals below add zero for the anchors.
        Resistenza_Tiranti_Sciv = 0
        Momento_Tiranti_Rib = 0

        Dim Resistenza_passiva_r, Sisma_QValle_mod As Single
        Dim Spinta_ko_mod As Single
        Dim alpha_par_con As Single
        ' VB names are not case-sensitive, so a local called Nc would clash with the parameter NC.
        ' The cohesion bearing factor is therefore held in Nc_port.
        Dim Nq, Nc_port, Ng As Single
        Dim iq, ic, ig As Single
        Dim gq, gc, gg As Single
        Dim zq, zc, zg As Single
        Dim Ag_Kh_Quoziente_Gamma As Single
        ' qlim1, qlim2 and qlim3 are the weight, cohesion and overburden pressure terms. qlim is
        ' their sum, and Perno is qlim multiplied by the effective width.
        Dim qlim1, qlim2, qlim3, qlim, Perno As Single
        Dim Ecc_Capacita As Single
        Dim Nu1 As Single
        Dim Largh_Rib_to_Base, MAX_Terr_Calcolo, MIN_Terr As Single

        '-----------------------------------------------------------------------
        '                 Calcolo a scivolamento
        '-----------------------------------------------------------------------

        If i_verifica_portanza = 3 Then

            testo_calcolo += "Calcolo Resistenze a Scivolamento e Ribaltamento offerte dai Tiranti:" & vbCrLf
            testo_calcolo += "---------------------------------------------------------------------" & vbCrLf


            ' Numbers in the anchor section use a 9-character field with pattern #####0.00. The
            ' dot overwrite still targets the third character from the end because there are two
            ' decimals.
            testo_numero = Format(Rk_Tirante, "#####0.00")
            If Len(testo_numero) < 9 Then testo_numero = StrDup(9 - Len(testo_numero), " ") & testo_numero
            Mid(testo_numero, Len(testo_numero) - 2, 1) = "."
            testo_calcolo += " Resist. Caratteristica:           Ra,k              " & testo_numero
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf

            ' The partial factor is taken from column 1 of R_Tiranti. Row 1 is used when the
            ' anchor type equals the first entry of Tipologie_Tiranti, and row 2 is used for any
            ' other type.
            If TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1) Then
                R_Sciv_Tiranti_Provvisoria = CSng(R_Tiranti(1, 1))
            Else
                R_Sciv_Tiranti_Provvisoria = CSng(R_Tiranti(2, 1))
            End If

            ' If Normativa matches neither string, the gR line is left out of the report. The
            ' factor is still used to compute Rat below.
            testo_numero = Format(R_Sciv_Tiranti_Provvisoria, "#####0.00")
            If Len(testo_numero) < 9 Then testo_numero = StrDup(9 - Len(testo_numero), " ") & testo_numero
            Mid(testo_numero, Len(testo_numero) - 2, 1) = "."
            If Normativa = "NTC08" Then testo_calcolo += " Coeff. Parziale:                  gR                " & testo_numero & " (NTC08 - Tab.6.6.I)" & vbCrLf
            If Normativa = "NTC18" Then testo_calcolo += " Coeff. Parziale:                  gR                " & testo_numero & " (NTC18 - Tab.6.6.I)" & vbCrLf

            ' For example, Rk = 500 and gR = 1.2 give Rat = 416.67.
            Dim test_Tirante_f As Single = Rk_Tirante / R_Sciv_Tiranti_Provvisoria     ' secondo NTC : Rd = Rk/gm
            testo_numero = Format(test_Tirante_f, "#####0.00")
            If Len(testo_numero) < 9 Then testo_numero = StrDup(9 - Len(testo_numero), " ") & testo_numero
            Mid(testo_numero, Len(testo_numero) - 2, 1) = "."
            testo_calcolo += " Resist. di calcolo Tirante:       Rat = Ra,k/gR     " & testo_numero
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf


            ' Fat is TIRO_Tirante(NC) scaled by int_Tir. For example, 120 × 2.5 = 300, which is
            ' the acting force in the residual example below.
            testo_numero = Format(TIRO_Tirante(NC) * int_Tir, "#####0.00")
            If Len(testo_numero) < 9 Then testo_numero = StrDup(9 - Len(testo_numero), " ") & testo_numero
            Mid(testo_numero, Len(testo_numero) - 2, 1) = "."
            testo_calcolo += " Azione agente nel Tirante:        Fat               " & testo_numero
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf


            ' The residual is design resistance minus acting force. It can be negative and is
            ' printed unchanged. For example, 416.67 - 300 = 116.67.
            test_Tirante_f = test_Tirante_f - TIRO_Tirante(NC) * int_Tir
            testo_numero = Format(test_Tirante_f, "#####0.00")
            If Len(testo_numero) < 9 Then testo_numero = StrDup(9 - Len(testo_numero), " ") & testo_numero
            Mid(testo_numero, Len(testo_numero) - 2, 1) = "."
            testo_calcolo += " Resist. di calcolo Residua:       Rad = Rat-Fat     " & testo_numero
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf

            ' Dividing by the anchor spacing converts the residual to a value per metre of wall.
            ' For example, 116.67 / 2.5 = 46.67 per metre. A spacing of zero yields Infinity or
            ' NaN in Single arithmetic rather than an exception.
            Dim test_Tirante_m As Single = test_Tirante_f / int_Tir

            testo_numero = Format(test_Tirante_m, "#####0.00")
            If Len(testo_numero) < 9 Then testo_numero = StrDup(9 - Len(testo_numero), " ") & testo_numero
            Mid(testo_numero, Len(testo_numero) - 2, 1) = "."
            testo_calcolo += " Resist. di calcolo Tiranti:       RdT = Rad/it      " & testo_numero
            If Units = 3 Then testo_calcolo += " kN/m"
            If Units = 2 Then testo_calcolo += " kg/m"
            If Units = 1 Then testo_calcolo += "  t/m"
            testo_calcolo += vbCrLf

            ' alpha_Tir is in degrees. At 15°, 46.67 per metre splits into 45.08 horizontal and
            ' 12.08 vertical. These two components are only printed here.
            Dim Rd_Tirante_d_orizz As Single = Math.Cos(alpha_Tir * Math.PI / 180)
            testo_numero = Format(test_Tirante_m * Rd_Tirante_d_orizz, "#####0.00")
            If Len(testo_numero) < 9 Then testo_numero = StrDup(9 - Len(testo_numero), " ") & testo_numero
            Mid(testo_numero, Len(testo_numero) - 2, 1) = "."
            testo_calcolo += "  componente orizzontale:          RdH = RdT*cos(at) " & testo_numero
            If Units = 3 Then testo_calcolo += " kN/m"
            If Units = 2 Then testo_calcolo += " kg/m"
            If Units = 1 Then testo_calcolo += "  t/m"
            testo_calcolo += vbCrLf

            Dim Rd_Tirante_d_verticale As Single = Math.Sin(alpha_Tir * Math.PI / 180)
            testo_numero = Format(test_Tirante_m * Rd_Tirante_d_verticale, "#####0.00")
            If Len(testo_numero) < 9 Then testo_numero = StrDup(9 - Len(testo_numero), " ") & testo_numero
            Mid(testo_numero, Len(testo_numero) - 2, 1) = "."
            testo_calcolo += "  componente verticale:            RdV = RdT*sin(at) " & testo_numero
            If Units = 3 Then testo_calcolo += " kN/m"
            If Units = 2 Then testo_calcolo += " kg/m"
            If Units = 1 Then testo_calcolo += "  t/m"
            testo_calcolo += vbCrLf

            testo_calcolo += vbCrLf
            testo_numero = Format(Forza_Resitente_Tiranti(NC), "#####0.00")
            If Len(testo_numero) < 9 Then testo_numero = StrDup(9 - Len(testo_numero), " ") & testo_numero
            Mid(testo_numero, Len(testo_numero) - 2, 1) = "."
            testo_calcolo += " Resist. a Scivolam. Residua:      FRt=RdH           " & testo_numero
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf

            ' The MRt label shows the expression RdH*yt+RdV*xt, but the value is read as stored
            ' from Momento_Resitente_Tiranti(NC). Neither yt nor xt appears in this function, and
            ' the printed RdH and RdV are not used to build it.
            testo_numero = Format(Momento_Resitente_Tiranti(NC), "#####0.00")
            If Len(testo_numero) < 9 Then testo_numero = StrDup(9 - Len(testo_numero), " ") & testo_numero
            Mid(testo_numero, Len(testo_numero) - 2, 1) = "."
            testo_calcolo += " Resist. a Ribaltam. Residua:      MRt=RdH*yt+RdV*xt " & testo_numero
            If Units = 3 Then testo_calcolo += " kNm"
            If Units = 2 Then testo_calcolo += " kgm"
            If Units = 1 Then testo_calcolo += "  tm"
            testo_calcolo += vbCrLf

            testo_calcolo += vbCrLf
            ' The sliding and overturning totals use the stored residuals
            ' Forza_Resitente_Tiranti(NC) and Momento_Resitente_Tiranti(NC), not the components
            ' printed above.
            Resistenza_Tiranti_Sciv = Forza_Resitente_Tiranti(NC)
            Momento_Tiranti_Rib = Momento_Resitente_Tiranti(NC)


        End If
        ' The sliding heading is printed for every combination, including those that then report
        ' only the overturning check.
        testo_calcolo += "VERIFICA A SCORRIMENTO:" & vbCrLf
        testo_calcolo += "--------------------------------------------------------------------" & vbCrLf

        ' Combinations 3, 8 and 9 get only the overturning check. The bearing-capacity section
        ' tests the same list, so the two conditions must change together.
        If NC = 3 Or NC = 8 Or NC = 9 Then

            testo_calcolo += "Per la presente combinazione di carico" & vbCrLf
            If Normativa = "NTC08" Then testo_calcolo += "è prevista la sola verifica a ribaltamento (NTC08 - 6.5.3.1.1)" & vbCrLf
            If Normativa = "NTC18" Then testo_calcolo += "è prevista la sola verifica a ribaltamento (NTC18 - 6.5.3.1.1)" & vbCrLf
            testo_calcolo += "--------------------------------------------------------------------" & vbCrLf
            testo_calcolo += vbCrLf

        Else

            ' Hed is printed as stored in RISULTANTE_H(NC), with no passive reduction. The bearing
            ' section later subtracts H_RP_USED(NC) separately for its net horizontal action.
            immissione_str = Format(RISULTANTE_H(NC), "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Azione Orizzontale:               Hed              " & immissione_str
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf


            immissione_str = Format(RISULTANTE_V(NC), "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Carico verticale:                 Ned              " & immissione_str
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf

            ' Ra = Ned·tan(øa), where øa = ø_d·cf in radians.
            immissione_str = Format(RISULTANTE_V(NC) * Math.Tan(Terreno_Fond_att_calcolo * f_attr_B), "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Resistenza attrito:               Ra = Ned*tg(øa)  " & immissione_str
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf

            ' B is always labelled in metres, whatever the Units setting, because only force and
            ' pressure labels depend on Units.
            immissione_str = Format(Largh_Base, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Base Fondazione:                  B                " & immissione_str
            testo_calcolo += " m "
            testo_calcolo += vbCrLf

            ' The cohesion term acts over the full base width B, not the effective width Beff used
            ' in the bearing check.
            immissione_str = Format((att_terreno_ic * f_Coe_B * Largh_Base), "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Resistenza coesione:              Rc = ca * B      " & immissione_str
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf

            ' The passive-resistance lines appear only with Spinte_ko = 0, both flags set, and at
            ' least one front-soil segment.
            If Spinte_ko = 0 Then
                If Considera_Resistenza_Passiva And Considera_Terreno_Anteriore Then

                    If Nro_SegmA > 0 Then

                        ' Resistenza_passiva_r starts at 0. It stays 0 if Normativa matches
                        ' neither string, or if under NTC08 Approccio_Calcolo is neither 1 nor 2.
                        ' In that case Rpd prints as 0 and, whenever H_RP_USED(NC) is non-zero,
                        ' the ratio reports NON Verificato.
                        If Normativa = "NTC08" Then
                            ' Resistenze Parziali secondo DM 08 :
                            If Approccio_Calcolo = 1 Then
                                ' Only combinations 1, 2, 4, 5, 6 and 7 reach this point, because
                                ' 3, 8 and 9 were sent to the branch above.
                                If NC = 1 Or NC = 4 Or NC = 5 Then Resistenza_passiva_r = R1_Rp
                                If NC = 2 Or NC = 3 Or NC = 6 Or NC = 7 Then Resistenza_passiva_r = R2_Rp
                            End If
                            If Approccio_Calcolo = 2 Then
                                If NC = 1 Or NC = 4 Or NC = 5 Then Resistenza_passiva_r = R3_Rp
                                If NC = 2 Or NC = 3 Or NC = 6 Or NC = 7 Then Resistenza_passiva_r = R2_Rp
                            End If
                        End If
                        If Normativa = "NTC18" Then
                            ' Under NTC18 the passive factor depends only on whether the
                            ' combination is static (NC up to 3) or seismic (above 3), and the
                            ' approach is not consulted. The table reference printed with G_RP
                            ' follows the same split.
                            If NC <= 3 Then
                                Resistenza_passiva_r = R3_Rp
                            End If
                            If NC > 3 Then
                                Resistenza_passiva_r = R4_Rp
                            End If
                        End If

                        ' H_MAX_RP(NC) already holds the design passive resistance Rp, so the
                        ' lines below work backwards from it. For example, with Rp = 60, f_RP =
                        ' 0.5 and G_RP = 1.4: Rp_max = 60 / 0.5 × 1.4 = 168, Rpd = 168 × 0.5 = 84,
                        ' and Rp = 84 / 1.4 = 60.
                        immissione_str = Format(H_MAX_RP(NC) / f_Rp * Resistenza_passiva_r, "######0.00")
                        If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                        Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                        testo_calcolo += " Resistenza Passiva Massima:       Rp_max           " & immissione_str
                        If Units = 3 Then testo_calcolo += " kN"
                        If Units = 2 Then testo_calcolo += " kg"
                        If Units = 1 Then testo_calcolo += "  t"
                        testo_calcolo += vbCrLf

                        ' f_Rp divides Rp in the Rp_max line and is printed here as entered. With
                        ' f_Rp = 0 the Rp_max value becomes Infinity, or NaN if H_MAX_RP(NC) is
                        ' also 0.
                        immissione_str = Format(f_Rp, "######0.00")
                        If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                        Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                        testo_calcolo += " Aliquota Res.Passiva Disponibile: f_RP             " & immissione_str
                        testo_calcolo += vbCrLf

                        ' Rpd is computed as Rp × G_RP, which equals Rp_max × f_RP as the label
                        ' states. For example, 60 × 1.4 = 84.
                        immissione_str = Format(H_MAX_RP(NC) * Resistenza_passiva_r, "######0.00")
                        If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                        Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                        testo_calcolo += " Resistenza Passiva disponibile:   Rpd= Rp_max*f_RP " & immissione_str
                        If Units = 3 Then testo_calcolo += " kN"
                        If Units = 2 Then testo_calcolo += " kg"
                        If Units = 1 Then testo_calcolo += "  t"
                        testo_calcolo += vbCrLf

                        immissione_str = Format(Resistenza_passiva_r, "######0.00")
                        If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                        Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                        If Normativa = "NTC08" Then testo_calcolo += " Coeff. parziale resist. terreno:  G_RP             " & immissione_str & " (NTC08 - Tab.6.5.I)"
                        If (Normativa = "NTC18" And NC <= 3) Then testo_calcolo += " Coeff. parziale resist. terreno:  G_RP             " & immissione_str & " (NTC18 - Tab.6.5.I)"
                        If (Normativa = "NTC18" And NC > 3) Then testo_calcolo += " Coeff. parziale resist. terreno:  G_RP             " & immissione_str & " (NTC18 - Tab.7.11.III)"
                        testo_calcolo += vbCrLf

                        immissione_str = Format(H_MAX_RP(NC), "######0.00")
                        If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                        Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                        testo_calcolo += " Resistenza Passiva di Calcolo:    Rp=Rpd/G_RP      " & immissione_str
                        If Units = 3 Then testo_calcolo += " kN"
                        If Units = 2 Then testo_calcolo += " kg"
                        If Units = 1 Then testo_calcolo += "  t"
                        testo_calcolo += vbCrLf

                        ' This line uses a narrower 7-character field with pattern ###0.00, unlike
                        ' the 10-character fields around it. The dot overwrite still lands on the
                        ' third character from the end.
                        immissione_str = Format(H_RP_USED(NC), "###0.00")
                        If Len(immissione_str) < 7 Then immissione_str = StrDup(7 - Len(immissione_str), " ") & immissione_str
                        Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                        testo_calcolo += " Res.Passiva Mobilitata:           RpM=Hed-(Ra+Rc)<=Rpd" & immissione_str
                        If Units = 3 Then testo_calcolo += " kN"
                        If Units = 2 Then testo_calcolo += " kg"
                        If Units = 1 Then testo_calcolo += "  t"
                        testo_calcolo += vbCrLf

                        ' When no passive resistance is mobilised, the ratio line is left out to
                        ' avoid dividing by zero.
                        If H_RP_USED(NC) <> 0 Then

                            ' Rounding to 4 decimals before the comparison makes a ratio such as
                            ' 0.99996 pass as 1. For example, Rpd = 84 and RpM = 40 give 2.10.
                            immissione_str = Format(Math.Round(Math.Abs(H_MAX_RP(NC) * Resistenza_passiva_r / H_RP_USED(NC)), 4), "######0.00")
                            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                            testo_calcolo += " Verifica Resist. passiva:         Rpd/RpM             " & immissione_str
                            ' The ratio is recomputed here rather than read back from the printed
                            ' string, which Mid has already edited. Abs makes the signs
                            ' irrelevant, so Rpd = -84 with RpM = 40 also passes.
                            If Math.Round(Math.Abs(H_MAX_RP(NC) * Resistenza_passiva_r / H_RP_USED(NC)), 4) >= 1 Then
                                testo_calcolo += " ---> ok!"
                            Else
                                testo_calcolo += " ---> NON Verificato!"
                            End If
                            testo_calcolo += vbCrLf

                        End If

                    End If
                End If
            End If

            ' The total adds the full design passive resistance H_MAX_RP(NC), not the mobilised
            ' part H_RP_USED(NC). The label includes Rp only when that value is positive.
            immissione_str = Format(((att_terreno_ic * f_Coe_B * Largh_Base) + (RISULTANTE_V(NC) * Math.Tan(Terreno_Fond_att_calcolo * f_attr_B)) + H_MAX_RP(NC)), "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            ' A negative H_MAX_RP(NC) still enters the sum and lowers Rtot, even though the label
            ' then shows only Ra + Rc.
            If H_MAX_RP(NC) > 0 Then
                testo_calcolo += " Resistenza Totale:                Rtot = Ra+Rc+Rp  " & immissione_str
            Else
                testo_calcolo += " Resistenza Totale:                Rtot = Ra + Rc   " & immissione_str
            End If
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf

            ' This block only prints the anchor lines. The anchor force reaches Hrd through
            ' Resistenza_Tiranti_Sciv in every case, and that variable is 0 when the anchor
            ' section was skipped.
            If i_verifica_portanza = 3 Then

                immissione_str = Format(Resistenza_Tiranti_Sciv, "#####0.00")
                If Len(immissione_str) < 9 Then immissione_str = StrDup(9 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += " Resist. Residua Tirante:          FR,t              " & immissione_str
                If Units = 3 Then testo_calcolo += " kN"
                If Units = 2 Then testo_calcolo += " kg"
                If Units = 1 Then testo_calcolo += "  t"
                testo_calcolo += vbCrLf

                ' For example, Rc = 12, Ra = 150 × tan(16.61°) = 44.75, Rp = 60 and FR,t = 46.67
                ' give Rtot = 163.42.
                immissione_str = Format(((att_terreno_ic * f_Coe_B * Largh_Base) + (RISULTANTE_V(NC) * Math.Tan(Terreno_Fond_att_calcolo * f_attr_B)) + H_MAX_RP(NC) + Resistenza_Tiranti_Sciv), "######0.00")
                If Len(immissione_str) < 9 Then immissione_str = StrDup(9 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += " Resistenza Totale:                Rtot = Rtot+FR,t  " & immissione_str
                If Units = 3 Then testo_calcolo += " kN"
                If Units = 2 Then testo_calcolo += " kg"
                If Units = 1 Then testo_calcolo += "  t"
                testo_calcolo += vbCrLf

            End If

            ' GammaR_Sciv(NC) is the factor assigned by the blocks at the top. For an NC outside
            ' those blocks, it is whatever the array already held.
            immissione_str = Format(GammaR_Sciv(NC), "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            ' If Normativa matches neither string, none of the three G_R labels is written and
            ' only the line break is added.
            If Normativa = "NTC08" Then testo_calcolo += " Coeffic. parziale:                G_R              " & immissione_str & " (NTC08 - Tab.6.5.I)"
            If (Normativa = "NTC18" And NC <= 3) Then testo_calcolo += " Coeffic. parziale:                G_R              " & immissione_str & " (NTC18 - Tab.6.5.I)"
            If (Normativa = "NTC18" And NC > 3) Then testo_calcolo += " Coeffic. parziale:                G_R              " & immissione_str & " (NTC18 - Tab.7.11.III)"
            testo_calcolo += vbCrLf

            ' Hrd = (Rc + Ra + Rp + FR,t) / G_R. FR,t is zero unless the anchor section ran.
            immissione_str = Format((((att_terreno_ic * f_Coe_B * Largh_Base) + (RISULTANTE_V(NC) * Math.Tan(Terreno_Fond_att_calcolo * f_attr_B)) + H_MAX_RP(NC) + Resistenza_Tiranti_Sciv) / GammaR_Sciv(NC)), "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            ' Continuing the example, 163.42 / G_R with G_R = 1.1 gives Hrd = 148.56.
            testo_calcolo += " Resistenza di Calcolo:            Hrd = Rtot/G_R   " & immissione_str
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf

            ' The printed ratio comes from Fatt_sic_Sciv(NC), but the ok / NON verdict is decided
            ' on Resistenza_Sciv(NC) / Azione_Sciv(NC). Both are set elsewhere and must agree for
            ' the report to be consistent.
            immissione_str = Format(Math.Round(Math.Abs(Fatt_sic_Sciv(NC)), 4), "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Verifica:                         Hrd/Hed          " & immissione_str
            If Math.Round(Math.Abs(Resistenza_Sciv(NC) / Azione_Sciv(NC)), 4) >= 1 Then
                testo_calcolo += " ---> ok!"
            Else
                testo_calcolo += " ---> NON Verificato!"
            End If
            testo_calcolo += vbCrLf
            testo_calcolo += "--------------------------------------------------------------------" & vbCrLf
            testo_calcolo += vbCrLf

        End If

        ' The overturning heading is printed for every combination. Only the body below depends on
        ' the code in force and on NC.
        testo_calcolo += "VERIFICA A RIBALTAMENTO:" & vbCrLf
        testo_calcolo += "--------------------------------------------------------------------" & vbCrLf

        ' Under NTC18, with Spinte_ko = 0, combinations 4 and 5 print only a referral. The
        ' overturning check for seismic loading is reported under combinations 8 and 9, which use
        ' amplified seismic actions.
        If Normativa = "NTC18" And Spinte_ko = 0 And (NC = 4 Or NC = 5) Then

            testo_calcolo += "Per la presente combinazione di carico (sismica)" & vbCrLf
            testo_calcolo += "la verifica a ribaltamento non é significativa" & vbCrLf
            testo_calcolo += "Riferirsi alle combinazioni n. 8 e 9 'Sisma RIB'" & vbCrLf
            testo_calcolo += "per le quali le azioni sismiche sono maggiorate (Cap.7.11.6.2.1)" & vbCrLf
            testo_calcolo += "--------------------------------------------------------------------" & vbCrLf
            testo_calcolo += vbCrLf

        Else

            ' Mstab is read from MOM_STABILIZZANTE(NC) as stored, and this section never
            ' recomputes it. The passive and anchor moments are added on top.
            immissione_str = Format(MOM_STABILIZZANTE(NC), "#####0.00")
            If Len(immissione_str) < 9 Then immissione_str = StrDup(9 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Momento Stabilizzante:            Mstab             " & immissione_str
            If Units = 3 Then testo_calcolo += " kNm"
            If Units = 2 Then testo_calcolo += " kgm"
            If Units = 1 Then testo_calcolo += "  tm"
            testo_calcolo += vbCrLf

            ' The MR,p lines appear only when M_MAX_RP(NC) is positive. The resistance at Mrd
            ' always includes M_MAX_RP(NC), whatever its sign.
            If M_MAX_RP(NC) > 0 Then

                immissione_str = Format(M_MAX_RP(NC), "#####0.00")
                If Len(immissione_str) < 9 Then immissione_str = StrDup(9 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += " Momento Aggiuntivo (Res.Passiva): MR,p              " & immissione_str
                If Units = 3 Then testo_calcolo += " kNm"
                If Units = 2 Then testo_calcolo += " kgm"
                If Units = 1 Then testo_calcolo += "  tm"
                testo_calcolo += vbCrLf

                ' For example, Mstab = 300 and MR,p = 40 print 340.
                immissione_str = Format((MOM_STABILIZZANTE(NC) + M_MAX_RP(NC)), "#####0.00")
                If Len(immissione_str) < 9 Then immissione_str = StrDup(9 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += " Resistenza a Ribaltamento:        Mstab= Mstab+MR,p " & immissione_str
                If Units = 3 Then testo_calcolo += " kNm"
                If Units = 2 Then testo_calcolo += " kgm"
                If Units = 1 Then testo_calcolo += "  tm"
                testo_calcolo += vbCrLf

            End If

            ' The anchor lines print MR,t and a running total. Continuing the example, 340 + 25 =
            ' 365.
            If i_verifica_portanza = 3 Then

                immissione_str = Format(Momento_Tiranti_Rib, "#####0.00")
                If Len(immissione_str) < 9 Then immissione_str = StrDup(9 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += " Resist. Residua Tirante:          MR,t              " & immissione_str
                If Units = 3 Then testo_calcolo += " kNm"
                If Units = 2 Then testo_calcolo += " kgm"
                If Units = 1 Then testo_calcolo += "  tm"
                testo_calcolo += vbCrLf

                immissione_str = Format((MOM_STABILIZZANTE(NC) + M_MAX_RP(NC) + Momento_Tiranti_Rib), "#####0.00")
                If Len(immissione_str) < 9 Then immissione_str = StrDup(9 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += " Resistenza a Ribaltamento:        Mstab= Mstab+MR,t " & immissione_str
                If Units = 3 Then testo_calcolo += " kNm"
                If Units = 2 Then testo_calcolo += " kgm"
                If Units = 1 Then testo_calcolo += "  tm"
                testo_calcolo += vbCrLf

            End If

            ' GammaR_Rib(NC) comes from the factor blocks at the top. For NTC08 combination 3
            ' under approach 2, it is the R3 value, while the sliding and bearing factors stay R2.
            immissione_str = Format(GammaR_Rib(NC), "#####0.00")
            If Len(immissione_str) < 9 Then immissione_str = StrDup(9 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            If Normativa = "NTC08" Then testo_calcolo += " Coeffic. parziale:                G_R               " & immissione_str & " (NTC08 - Tab.6.5.I)"
            If (Normativa = "NTC18" And NC <= 3) Then testo_calcolo += " Coeffic. parziale:                G_R               " & immissione_str & " (NTC18 - Tab.6.5.I)"
            If (Normativa = "NTC18" And NC > 3) Then testo_calcolo += " Coeffic. parziale:                G_R               " & immissione_str & " (NTC18 - Tab.7.11.III)"
            testo_calcolo += vbCrLf

            ' Mrd = (Mstab + MR,p + MR,t) / G_R. MR,t is zero unless the anchor section ran.
            immissione_str = Format(((MOM_STABILIZZANTE(NC) + M_MAX_RP(NC) + Momento_Tiranti_Rib) / GammaR_Rib(NC)), "#####0.00")
            If Len(immissione_str) < 9 Then immissione_str = StrDup(9 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            ' Continuing the example, 365 / 1.15 gives Mrd = 317.39.
            testo_calcolo += " Resistenza a Ribaltamento:        Mrd = Mstab/G_R   " & immissione_str
            If Units = 3 Then testo_calcolo += " kNm"
            If Units = 2 Then testo_calcolo += " kgm"
            If Units = 1 Then testo_calcolo += "  tm"
            testo_calcolo += vbCrLf

            ' Med is read as stored from MOM_RIBALTANTE(NC). The same value later enters the lever
            ' arm of Ned in the bearing section.
            immissione_str = Format((MOM_RIBALTANTE(NC)), "#####0.00")
            If Len(immissione_str) < 9 Then immissione_str = StrDup(9 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Momento Ribaltante:               Med               " & immissione_str
            If Units = 3 Then testo_calcolo += " kNm"
            If Units = 2 Then testo_calcolo += " kgm"
            If Units = 1 Then testo_calcolo += "  tm"
            testo_calcolo += vbCrLf

            ' As for sliding, the printed ratio is Fatt_sic_Rib(NC) while the verdict uses
            ' Resistenza_Rib(NC) / Azione_Rib(NC). No Abs is applied here.
            immissione_str = Format(Math.Round(Fatt_sic_Rib(NC), 4), "#####0.00")
            If Len(immissione_str) < 9 Then immissione_str = StrDup(9 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Verifica:                         Mrd/Med           " & immissione_str
            ' A negative ratio here always reports NON Verificato, because there is no Abs to fold
            ' it back to positive.
            If Math.Round(Resistenza_Rib(NC) / Azione_Rib(NC), 4) >= 1 Then
                testo_calcolo += " ---> ok!"
            Else
                testo_calcolo += " ---> NON Verificato!"
            End If
            testo_calcolo += vbCrLf
            testo_calcolo += "--------------------------------------------------------------------" & vbCrLf
            testo_calcolo += vbCrLf

        End If

        testo_calcolo += "VERIFICA CAPACITA' PORTANTE FONDAZIONE:" & vbCrLf
        testo_calcolo += "--------------------------------------------------------------------" & vbCrLf

        Dim coeff_sism_portata As Single

        ' This branch lists the same combinations as the sliding test. For 3, 8 and 9 the code
        ' never reaches the lines below that write X_RISULTANTE(NC), so that entry is not updated
        ' for those combinations.
        If NC = 3 Or NC = 8 Or NC = 9 Then
            testo_calcolo += "Per la presente combinazione di carico" & vbCrLf
            If Normativa = "NTC08" Then testo_calcolo += "è prevista la sola verifica a ribaltamento (NTC08 - 6.5.3.1.1)" & vbCrLf
            If Normativa = "NTC18" Then testo_calcolo += "è prevista la sola verifica a ribaltamento (NTC18 - 6.5.3.1.1)" & vbCrLf
            testo_calcolo += "--------------------------------------------------------------------" & vbCrLf
            testo_calcolo += vbCrLf

        Else

            ' This factor multiplies the lateral surcharge QValle, and it stays 0 when QValle is
            ' 0. The default for each combination is overridden by force type: negative loads take
            ' the even-numbered factors and positive loads the odd-numbered ones.
            Sisma_QValle_mod = 0   ' Sovraccarichi vs. valle

            ' With a zero surcharge, the surcharge part of q is 0 and qlim3 rests only on the
            ' front-soil stress, if any.
            If QValle = 0 Then

            Else
                ' For NC = 1, A1_5 applies when Tipo_QValle matches none of the four Tipo_Forza
                ' entries. When it does match, the sign chooses the factor. For example, a
                ' positive load of type Tipo_Forza(2) takes A1_3, and a negative one takes A1_4.
                If NC = 1 Then
                    Sisma_QValle_mod = A1_5
                    If QValle < 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Sisma_QValle_mod = A1_2
                        If Tipo_QValle = Tipo_Forza(2) Then Sisma_QValle_mod = A1_4
                        If Tipo_QValle = Tipo_Forza(3) Then Sisma_QValle_mod = A1_6
                        If Tipo_QValle = Tipo_Forza(4) Then Sisma_QValle_mod = A1_8
                    End If
                    If QValle > 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Sisma_QValle_mod = A1_1
                        If Tipo_QValle = Tipo_Forza(2) Then Sisma_QValle_mod = A1_3
                        If Tipo_QValle = Tipo_Forza(3) Then Sisma_QValle_mod = A1_5
                        If Tipo_QValle = Tipo_Forza(4) Then Sisma_QValle_mod = A1_7
                    End If
                End If
                ' Combination 2 follows the same sign and type rule with the A2 set. The default
                ' is A2_5 when the type is not found.
                If NC = 2 Then
                    Sisma_QValle_mod = A2_5
                    If QValle < 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Sisma_QValle_mod = A2_2
                        If Tipo_QValle = Tipo_Forza(2) Then Sisma_QValle_mod = A2_4
                        If Tipo_QValle = Tipo_Forza(3) Then Sisma_QValle_mod = A2_6
                        If Tipo_QValle = Tipo_Forza(4) Then Sisma_QValle_mod = A2_8
                    End If
                    If QValle > 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Sisma_QValle_mod = A2_1
                        If Tipo_QValle = Tipo_Forza(2) Then Sisma_QValle_mod = A2_3
                        If Tipo_QValle = Tipo_Forza(3) Then Sisma_QValle_mod = A2_5
                        If Tipo_QValle = Tipo_Forza(4) Then Sisma_QValle_mod = A2_7
                    End If
                End If
                If NC = 3 Then
                    Sisma_QValle_mod = EQU_5
                    If QValle < 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Sisma_QValle_mod = EQU_2
                        If Tipo_QValle = Tipo_Forza(2) Then Sisma_QValle_mod = EQU_4
                        If Tipo_QValle = Tipo_Forza(3) Then Sisma_QValle_mod = EQU_6
                        If Tipo_QValle = Tipo_Forza(4) Then Sisma_QValle_mod = EQU_8
                    End If
                    If QValle > 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Sisma_QValle_mod = EQU_1
                        If Tipo_QValle = Tipo_Forza(2) Then Sisma_QValle_mod = EQU_3
                        If Tipo_QValle = Tipo_Forza(3) Then Sisma_QValle_mod = EQU_5
                        If Tipo_QValle = Tipo_Forza(4) Then Sisma_QValle_mod = EQU_7
                    End If
                End If
                ' In seismic combinations every force type uses Csi2_QValle, except a positive
                ' surcharge of type 3, which is dropped (factor 0).
                If NC > 3 Then
                    ' CSI2(3) is the seismic default and is used only when Tipo_QValle matches
                    ' none of the four types. Any matching type is overridden by the checks that
                    ' follow.
                    Sisma_QValle_mod = CSI2(3)
                    If QValle < 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Sisma_QValle_mod = Csi2_QValle
                        If Tipo_QValle = Tipo_Forza(2) Then Sisma_QValle_mod = Csi2_QValle
                        If Tipo_QValle = Tipo_Forza(3) Then Sisma_QValle_mod = Csi2_QValle
                        If Tipo_QValle = Tipo_Forza(4) Then Sisma_QValle_mod = Csi2_QValle
                    End If
                    If QValle > 0 Then
                        If Tipo_QValle = Tipo_Forza(1) Then Sisma_QValle_mod = Csi2_QValle
                        If Tipo_QValle = Tipo_Forza(2) Then Sisma_QValle_mod = Csi2_QValle
                        If Tipo_QValle = Tipo_Forza(3) Then Sisma_QValle_mod = 0
                        If Tipo_QValle = Tipo_Forza(4) Then Sisma_QValle_mod = Csi2_QValle
                    End If
                End If
                ' This applies the vertical seismic coefficient. Combinations 4 and 6 reduce a
                ' positive surcharge and 5 and 7 increase it, with the effect reversed for
                ' negative loads. For example, k_sism_V = 0.05 gives a factor of 0.95 or 1.05.
                If NC = 4 Or NC = 6 Then
                    If QValle > 0 Then Sisma_QValle_mod *= (1 - k_sism_V)
                    If QValle < 0 Then Sisma_QValle_mod *= (1 + k_sism_V)
                End If
                If NC = 5 Or NC = 7 Then
                    If QValle > 0 Then Sisma_QValle_mod *= (1 + k_sism_V)
                    If QValle < 0 Then Sisma_QValle_mod *= (1 - k_sism_V)
                End If
                If NC = 8 Then
                    If QValle > 0 Then Sisma_QValle_mod *= (1 - RIB_k_sism_V)
                    If QValle < 0 Then Sisma_QValle_mod *= (1 + RIB_k_sism_V)
                End If
                If NC = 9 Then
                    If QValle > 0 Then Sisma_QValle_mod *= (1 + RIB_k_sism_V)
                    If QValle < 0 Then Sisma_QValle_mod *= (1 - RIB_k_sism_V)
                End If

            End If
            ' The overburden q is the factored surcharge plus, when front soil exists, the
            ' vertical stress of the front soil at base level.
            coeff_sism_portata = (QValle * Sisma_QValle_mod)
            If Considera_Terreno_Anteriore Then

                If Nro_SegmA > 0 Then

                    ' The D1 stress goes with the combinations that use the M1 soil factors, and
                    ' D2 with the M2 ones, matching the parameter choice at the top.
                    If NC = 1 Or NC = 4 Or NC = 5 Or NC = 8 Or NC = 9 Then Spinta_ko_mod = SigmaTA_v1_D1(1)
                    If NC = 3 Then
                        If Normativa = "NTC08" Then Spinta_ko_mod = SigmaTA_v1_D2(1)
                        If Normativa = "NTC18" Then Spinta_ko_mod = SigmaTA_v1_D1(1)
                    End If
                    If NC = 2 Or NC = 6 Or NC = 7 Then Spinta_ko_mod = SigmaTA_v1_D2(1)
                    ' The front-soil stress gets the same vertical seismic scaling as the
                    ' surcharge. For example, 18 × (1 - 0.05) = 17.1 for NC = 4.
                    If NC = 4 Or NC = 6 Then Spinta_ko_mod = Spinta_ko_mod * (1 - k_sism_V)
                    If NC = 5 Or NC = 7 Then Spinta_ko_mod = Spinta_ko_mod * (1 + k_sism_V)
                    If NC = 8 Then Spinta_ko_mod = Spinta_ko_mod * (1 - RIB_k_sism_V)
                    If NC = 9 Then Spinta_ko_mod = Spinta_ko_mod * (1 + RIB_k_sism_V)
                    ' Continuing the example, 13 + 17.1 = 30.1 is the q printed below and used in
                    ' qlim3.
                    coeff_sism_portata += Spinta_ko_mod

                End If
            End If


            immissione_str = Format(RISULTANTE_V(NC), "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Azione verticale      Ned                            " & immissione_str
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf

            immissione_str = Format(RISULTANTE_H(NC), "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Azione orizzontale    Hed                            " & immissione_str
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf

            ' These lines only print. H_RP_USED(NC) and M_RP_USED(NC) also enter the eccentricity
            ' and the load-inclination factors below, whatever the values of Spinte_ko and the two
            ' flags.
            If Spinte_ko = 0 Then
                If Considera_Resistenza_Passiva And Considera_Terreno_Anteriore Then

                    immissione_str = Format(H_RP_USED(NC), "######0.00")
                    If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                    Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                    testo_calcolo += " Res.Passiva Mobilit.  Rp_Mobil = Hed-(Ra+Rc) <= Rp   " & immissione_str
                    If Units = 3 Then testo_calcolo += " kN"
                    If Units = 2 Then testo_calcolo += " kg"
                    If Units = 1 Then testo_calcolo += "  t"
                    testo_calcolo += vbCrLf

                    ' For example, Hed = 100 with RpM = 40 gives a net 60, which is the horizontal
                    ' action in the ig example below.
                    immissione_str = Format((RISULTANTE_H(NC) - H_RP_USED(NC)), "######0.00")
                    If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                    Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                    testo_calcolo += " Azione orizz. Netta   Hed = Hed - Rp_Mobil           " & immissione_str
                    If Units = 3 Then testo_calcolo += " kN"
                    If Units = 2 Then testo_calcolo += " kg"
                    If Units = 1 Then testo_calcolo += "  t"
                    testo_calcolo += vbCrLf

                    immissione_str = Format(M_RP_USED(NC), "######0.00")
                    If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                    Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                    testo_calcolo += " Mom.Passivo Mobilit.  Mp_Mobil =                     " & immissione_str
                    If Units = 3 Then testo_calcolo += " kN"
                    If Units = 2 Then testo_calcolo += " kg"
                    If Units = 1 Then testo_calcolo += "  t"
                    testo_calcolo += vbCrLf

                    ' For example, Mstab = 300 plus Mp_Mobil = 30 prints 330.
                    immissione_str = Format((MOM_STABILIZZANTE(NC) + M_RP_USED(NC)), "######0.00")
                    If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                    Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                    testo_calcolo += " Mom.Stab. Totale      MStab= Mstab + Mp_Mobil =      " & immissione_str
                    If Units = 3 Then testo_calcolo += " kN"
                    If Units = 2 Then testo_calcolo += " kg"
                    If Units = 1 Then testo_calcolo += "  t"
                    testo_calcolo += vbCrLf

                End If

            End If

            immissione_str = Format(coeff_sism_portata, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Sovraccarico laterale q                              " & immissione_str
            If Units = 3 Then testo_calcolo += " kPa"
            If Units = 2 Then testo_calcolo += " kg/m2"
            If Units = 1 Then testo_calcolo += "  t/m2"
            testo_calcolo += vbCrLf

            ' X_RISULTANTE(NC) is the lever arm of Ned, (Mstab - Mrib) / Ned. The mobilised
            ' passive moment then moves the resultant by M_RP_USED / Ned. For example, B = 3,
            ' Mstab = 300, Mrib = 120, Ned = 150 and no passive give x = 1.2 and e = 0.3. When Ned
            ' = 0, the division yields Infinity or NaN in Single arithmetic.
            X_RISULTANTE(NC) = (MOM_STABILIZZANTE(NC) - MOM_RIBALTANTE(NC)) / RISULTANTE_V(NC)
            ' The passive moment shifts e by M_RP_USED / Ned. For example, B = 3, x = 1.2 and
            ' M_RP_USED = 30 with Ned = 150 give 1.5 - 1.2 - 0.2 = 0.1. A positive e means the
            ' resultant lies on the side of x below mid-base.
            Ecc_Capacita = (Largh_Base / 2 - X_RISULTANTE(NC) - (M_RP_USED(NC) / RISULTANTE_V(NC)))
            ' The load-inclination exponent m is 2, which is its value for a strip footing. ig
            ' uses m + 1 = 3 and iq uses m = 2.
            Nu1 = 2

            immissione_str = Format(Ecc_Capacita, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Eccentricita'         e = B/2-(Mstab-Mrib)/Ned       " & immissione_str
            testo_calcolo += " m"
            testo_calcolo += vbCrLf

            ' Effective width for the eccentric load. For example, 3 - 2 × 0.3 = 2.4.
            Largh_Rib_to_Base = Largh_Base - 2 * Math.Abs(Ecc_Capacita)

            ' Because of Abs, e = -0.3 and e = 0.3 both give Beff = 2.4. For |e| above B/2 Beff
            ' turns negative, and that negative width is used as it is in qlim1 and Qlim.
            immissione_str = Format(Largh_Rib_to_Base, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Base efficace         Beff = B-2|e|                  " & immissione_str
            testo_calcolo += " m"
            testo_calcolo += vbCrLf

            ' For ø_d = 30°: Nq = e^(π·0.5774) × tan²(60°) = 6.134 × 3 = 18.40. This gives Nc =
            ' 17.40 / 0.5774 = 30.14 and Ng = 2 × 19.40 × 0.5774 = 22.40.
            Nq = Math.Exp(Math.PI * Math.Tan(Terreno_Fond_att_calcolo))
            Nq *= Math.Tan(Math.PI / 4 + Terreno_Fond_att_calcolo / 2) ^ 2

            immissione_str = Format(Nq, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Fattore cap. port.    Nq=exp(Pi*tgø)*tg2(Pi/4+ø/2)   " & immissione_str
            testo_calcolo += vbCrLf

            ' With a design friction angle of zero, this is 0/0 and yields NaN. No exception is
            ' raised.
            Nc_port = (Nq - 1) / Math.Tan(Terreno_Fond_att_calcolo)   ' per ø>5 !!!

            immissione_str = Format(Nc_port, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Fattore cap. port.    Nc=(Nq-1)*cotø                 " & immissione_str
            testo_calcolo += vbCrLf

            ' Ng uses Nq + 1 and is 0 when the design angle is 0, because tan 0 = 0.
            Ng = 2 * (Nq + 1) * Math.Tan(Terreno_Fond_att_calcolo)

            immissione_str = Format(Ng, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Fattore cap. port.    Ng=2*(Nq+1)*tgø                " & immissione_str
            testo_calcolo += vbCrLf

            ' The horizontal action is taken net of the mobilised passive resistance. With c = 0,
            ' H = 60 and V = 150, the base is 0.6, so ig = 0.216 and iq = 0.36. The clamp applies
            ' after the odd power of ig, and before the even power of iq, which would turn a
            ' negative base positive.
            ig = (1 - Math.Abs(RISULTANTE_H(NC) - H_RP_USED(NC)) / (RISULTANTE_V(NC) + Largh_Rib_to_Base * 1 * att_terreno_ic / Math.Tan(Terreno_Fond_att_calcolo))) ^ (Nu1 + 1)
            If ig < 0 Then ig = 0

            immissione_str = Format(ig, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " coeff.inclin.carico   ig=[1-Hed/(Ned+Beff*c*cotø)]^3 " & immissione_str
            testo_calcolo += vbCrLf

            iq = Math.Max(0, 1 - Math.Abs(RISULTANTE_H(NC) - H_RP_USED(NC)) / (RISULTANTE_V(NC) + Largh_Rib_to_Base * 1 * att_terreno_ic / Math.Tan(Terreno_Fond_att_calcolo))) ^ (Nu1)

            immissione_str = Format(iq, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " coeff.inclin.carico   iq=[1-Hed/(Ned+Beff*c*cotø)]^2 " & immissione_str
            testo_calcolo += vbCrLf

            ' For example, iq = 0.36 with Nc·tan ø = 17.40 gives ic = 0.36 - 0.64 / 17.40 = 0.323.
            ic = iq - (1 - iq) / (Nc_port * Math.Tan(Terreno_Fond_att_calcolo)) ' terr. coesivo!
            ' The clamp is needed because the subtraction can exceed iq when Nc·tan ø is small.
            ' For example, iq = 0.1 with Nc·tan ø = 0.5 would give -1.7.
            If ic < 0 Then ic = 0

            immissione_str = Format(ic, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " coeff.inclin.carico   ic=iq-[(1-iq)/(Nc*tgø)]        " & immissione_str
            testo_calcolo += vbCrLf

            ' Ground inclination reduces the bearing factors only for a negative Alpha_Valle_Base.
            ' For example, a 10° slope gives gq = (1 - 0.1763)² = 0.678. At 45° tan ω reaches 1,
            ' so from -45° onward gq is forced to 0.
            If Alpha_Valle_Base >= 0 Then
                gg = 1
                gc = 1
                gq = 1
            Else
                alpha_par_con = Math.Abs(Alpha_Valle_Base * Math.PI / 180)   ' trasformo in Radianti

                gq = (1 - Math.Tan(alpha_par_con)) ^ 2
                ' Squaring happens before this cutoff. Past 45° tan ω exceeds 1 and the square
                ' rises again; for example, 50° would give (1 - 1.192)² = 0.037. The cutoff forces
                ' 0 from -45° onward.
                If Alpha_Valle_Base <= -45 Then gq = 0
                gg = gq
                ' gc has the same form as ic, with gq in place of iq. For example, gq = 0.678 and
                ' Nc·tan ø = 17.40 give 0.678 - 0.322 / 17.40 = 0.660.
                gc = gq - (1 - gq) / (Nc_port * Math.Tan(Terreno_Fond_att_calcolo)) ' terr. coesivo!
                If gc < 0 Then gc = 0
            End If


            ' Only the labels differ between the two branches. For a non-negative slope, no angle
            ' is printed and all three factors print 1.00.
            If Alpha_Valle_Base < 0 Then

                immissione_str = Format(Math.Abs(Alpha_Valle_Base), "######0.00")
                If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += " Inclin. P.C.(<0)      Omega                          " & immissione_str
                testo_calcolo += vbCrLf

                immissione_str = Format(gq, "######0.00")
                If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += " coeff.inclin. p.c.    gq=[1-tg(Omega)]^2             " & immissione_str
                testo_calcolo += vbCrLf

                immissione_str = Format(gg, "######0.00")
                If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += " coeff.inclin. p.c.    gg=gq                          " & immissione_str
                testo_calcolo += vbCrLf

                immissione_str = Format(gc, "######0.00")
                If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += " coeff.inclin. p.c.    gc=gq-[(1-gq)/(Nc*tgø)]        " & immissione_str
                testo_calcolo += vbCrLf

            Else

                testo_calcolo += " Inclin. P.C.(>=0)                                    "
                testo_calcolo += vbCrLf

                immissione_str = Format(gq, "######0.00")
                If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += " coeff.inclin. p.c.    gq                             " & immissione_str
                testo_calcolo += vbCrLf

                immissione_str = Format(gg, "######0.00")
                If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += " coeff.inclin. p.c.    gg                             " & immissione_str
                testo_calcolo += vbCrLf

                immissione_str = Format(gc, "######0.00")
                If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += " coeff.inclin. p.c.    gc                             " & immissione_str
                testo_calcolo += vbCrLf

            End If

            ' The seismic factors stay 1 for static combinations. In that case kh is never
            ' assigned and prints as 0.
            zg = 1
            zc = 1
            zq = 1

            If NC = 4 Or NC = 5 Or NC = 6 Or NC = 7 Then

                ' For example, kh = 0.15 with ø_d = 30° gives zc = 0.952 and zq = (1 -
                ' 0.2598)^0.35 = 0.900.
                Ag_Kh_Quoziente_Gamma = Ss * St * Ag_su_G
                ' zc drops below 0 only when kh exceeds 1 / 0.32 = 3.125, and the clamp then holds
                ' it at 0.
                zc = 1 - 0.32 * Ag_Kh_Quoziente_Gamma
                If zc < 0 Then zc = 0
                ' This guard keeps a negative base out of the fractional power, which Math.Pow
                ' would return as NaN.
                If 1 - Ag_Kh_Quoziente_Gamma / Math.Tan(Terreno_Fond_att_calcolo) < 0 Then
                    zq = 0
                Else
                    zq = (1 - Ag_Kh_Quoziente_Gamma / Math.Tan(Terreno_Fond_att_calcolo)) ^ 0.35
                End If
                zg = zq

            End If

            If NC = 8 Or NC = 9 Then

                ' Combinations 8 and 9 amplify kh by Incr_Coeff_Betam percent. For example, 50
                ' multiplies it by 1.5.
                Ag_Kh_Quoziente_Gamma = Ss * St * Ag_su_G * (1 + Incr_Coeff_Betam / 100)
                zc = 1 - 0.32 * Ag_Kh_Quoziente_Gamma
                If zc < 0 Then zc = 0
                If 1 - Ag_Kh_Quoziente_Gamma / Math.Tan(Terreno_Fond_att_calcolo) < 0 Then
                    zq = 0
                Else
                    zq = (1 - Ag_Kh_Quoziente_Gamma / Math.Tan(Terreno_Fond_att_calcolo)) ^ 0.35
                End If
                zg = zq

            End If

            ' This value is shown with four decimals, so the width is 12 and the decimal point is
            ' the fifth character from the end.
            immissione_str = Format(Ag_Kh_Quoziente_Gamma, "######0.0000")
            If Len(immissione_str) < 12 Then immissione_str = StrDup(12 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 4, 1) = "."
            testo_calcolo += " coeff. sismico        kh=Ss*St*ag/g                  " & immissione_str
            testo_calcolo += vbCrLf

            immissione_str = Format(zc, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " coeff. sismico        zc=1-0.32*kh                   " & immissione_str
            testo_calcolo += vbCrLf

            immissione_str = Format(zq, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " coeff. sismico        zq=(1-kh/tgø)^0.35             " & immissione_str
            testo_calcolo += vbCrLf

            immissione_str = Format(zg, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " coeff. sismico        zg=zq                          " & immissione_str
            testo_calcolo += vbCrLf

            ' Pressures are per unit area, and Perno is the force per metre over Beff. For
            ' example, G' = 10, Beff = 2.4, Ng = 22.40, ig = 0.216 and all other factors 1 give
            ' qlim1 = 58.06 and Qlim = 139.3.
            qlim1 = 0.5 * Gamma_Efficace * Largh_Rib_to_Base * Ng * ig * gg * zg
            ' When the design angle is 0, Nc is NaN. Since NaN survives multiplication by zero,
            ' qlim2, qlim, Qlim and Nrd all become NaN even with c = 0.
            qlim2 = att_terreno_ic * Nc_port * ic * gc * zc
            ' For example, q = 30.1, Nq = 18.40 and iq = 0.36 with gq = zq = 1 give qlim3 = 199.4.
            qlim3 = coeff_sism_portata * Nq * iq * gq * zq
            qlim = qlim1 + qlim2 + qlim3
            ' The limit pressure is turned into a resisting force by multiplying by Beff, so the
            ' same Beff used in qlim1 appears twice in Qlim.
            Perno = qlim * Largh_Rib_to_Base

            immissione_str = Format(qlim1, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " pressione limite (1)  qlim1=0.5*G'*Beff*Ng*ig*gg*zg  " & immissione_str
            If Units = 3 Then testo_calcolo += " kN/m2"
            If Units = 2 Then testo_calcolo += " kg/m2"
            If Units = 1 Then testo_calcolo += "  t/m2"
            testo_calcolo += vbCrLf

            immissione_str = Format(qlim2, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " pressione limite (2)  qlim2=c*Nc*ic*gc*zc            " & immissione_str
            If Units = 3 Then testo_calcolo += " kN/m2"
            If Units = 2 Then testo_calcolo += " kg/m2"
            If Units = 1 Then testo_calcolo += "  t/m2"
            testo_calcolo += vbCrLf

            immissione_str = Format(qlim3, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " pressione limite (3)  qlim3=q*Nq*iq*gq*zq            " & immissione_str
            If Units = 3 Then testo_calcolo += " kN/m2"
            If Units = 2 Then testo_calcolo += " kg/m2"
            If Units = 1 Then testo_calcolo += "  t/m2"
            testo_calcolo += vbCrLf

            immissione_str = Format(qlim, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " pressione lim. Tot.   qlim = qlim1 + qlim2 + qlim3   " & immissione_str
            If Units = 3 Then testo_calcolo += " kN/m2"
            If Units = 2 Then testo_calcolo += " kg/m2"
            If Units = 1 Then testo_calcolo += "  t/m2"
            testo_calcolo += vbCrLf

            immissione_str = Format(Perno, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Resistenza totale     Qlim = qlim * Beff             " & immissione_str
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf

            immissione_str = Format(GammaR_Cap(NC), "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            If Normativa = "NTC08" Then testo_calcolo += " Coeffic. parziale     G_R                            " & immissione_str & " (NTC08 - Tab.6.5.I)"
            If (Normativa = "NTC18" And NC <= 3) Then testo_calcolo += " Coeffic. parziale     G_R                            " & immissione_str & " (NTC18 - Tab.6.5.I)"
            If (Normativa = "NTC18" And NC > 3) Then testo_calcolo += " Coeffic. parziale     G_R                            " & immissione_str & " (NTC18 - Tab.7.11.III)"
            testo_calcolo += vbCrLf

            ' For example, Qlim = 139.3 with G_R = 1.4 gives Nrd = 99.5. A G_R of 0 gives Infinity
            ' in Single arithmetic.
            immissione_str = Format((Perno / GammaR_Cap(NC)), "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Resistenza Calcolo    Nrd = Qlim / G_R               " & immissione_str
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf

            ' The printed number is Fatt_sic_Cap(NC), while the verdict uses Resistenza_Cap(NC) /
            ' Azione_Cap(NC).
            immissione_str = Format(Math.Round(Fatt_sic_Cap(NC), 4), "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += " Verifica              Nrd/Ned                        " & immissione_str
            If Math.Round(Resistenza_Cap(NC) / Azione_Cap(NC), 4) >= 1 Then
                testo_calcolo += " ---> ok!"
            Else
                testo_calcolo += " ---> NON Verificato!"
            End If
            testo_calcolo += vbCrLf
            testo_calcolo += "--------------------------------------------------------------------" & vbCrLf
            testo_calcolo += vbCrLf

            ' The pressure section distributes Ned over the full base width B using |e|, not Beff.
            ' It reuses the eccentricity computed for the bearing check, including the passive
            ' shift.
            testo_calcolo += "CALCOLO TENSIONI SUL PIANO DI FONDAZIONE:" & vbCrLf
            testo_calcolo += "------------------------------------------------------------------" & vbCrLf

            immissione_str = Format(RISULTANTE_V(NC), "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += "Azione verticale      Ned                          " & immissione_str
            If Units = 3 Then testo_calcolo += " kN"
            If Units = 2 Then testo_calcolo += " kg"
            If Units = 1 Then testo_calcolo += "  t"
            testo_calcolo += vbCrLf

            ' d is the distance of Ned from the compressed edge, used in the triangular-pressure
            ' formula.
            Dim Dist_Ned_from_B_med As Single = Largh_Base / 2 - Math.Abs(Ecc_Capacita)
            ' M is built from |e|, so s_max is always the larger value whichever side of mid-base
            ' the resultant falls.
            Dim Momento_Ned As Single = Math.Abs(Ecc_Capacita) * RISULTANTE_V(NC)

            immissione_str = Format(Ecc_Capacita, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += "Eccentricita'         e = B/2-(Mstab-Mrib)/Ned     " & immissione_str
            testo_calcolo += " m"
            testo_calcolo += vbCrLf

            immissione_str = Format(Momento_Ned, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += "Momento               M = Ned * |e|                " & immissione_str
            If Units = 3 Then testo_calcolo += " kNm"
            If Units = 2 Then testo_calcolo += " kgm"
            If Units = 1 Then testo_calcolo += "  tm"
            testo_calcolo += vbCrLf


            immissione_str = Format(Largh_Base, "######0.00")
            If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
            Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
            testo_calcolo += "Base Fondazione       B                            " & immissione_str
            testo_calcolo += " m"
            testo_calcolo += vbCrLf

            ' There are three cases. If the resultant is outside the base, both pressures are
            ' reported as 0. If it is outside the middle third, only a triangle of width 3d is
            ' compressed. Otherwise the full base is in compression with a linear distribution.
            If Math.Abs(Ecc_Capacita) >= Largh_Base / 2 Then
                immissione_str = "|e| > B/2 (Risultante esterna alla base)" & vbCrLf
                testo_calcolo += immissione_str

                ' Both pressures are 0 here, so the Units = 2 conversion that follows has no
                ' effect in this branch.
                MAX_Terr_Calcolo = 0
                MIN_Terr = 0

                ' kg per m² becomes kg per cm² by dividing by 10000, since 1 m² = 10000 cm².
                If Units = 2 Then MAX_Terr_Calcolo /= 10000
                If Units = 2 Then MIN_Terr /= 10000

                immissione_str = Format(MAX_Terr_Calcolo, "######0.00")
                If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += "Tensione Max          s_max                        " & immissione_str
                If Units = 3 Then testo_calcolo += " kPa"
                If Units = 2 Then testo_calcolo += " kg/cm2"
                If Units = 1 Then testo_calcolo += "  t/m2"
                testo_calcolo += vbCrLf

                immissione_str = Format(MIN_Terr, "######0.00")
                If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += "Tensione min          s_min                        " & immissione_str
                If Units = 3 Then testo_calcolo += " kPa"
                If Units = 2 Then testo_calcolo += " kg/cm2"
                If Units = 1 Then testo_calcolo += "  t/m2"
                testo_calcolo += vbCrLf
                testo_calcolo += "------------------------------------------------------------------" & vbCrLf & vbCrLf

            ElseIf Math.Abs(Ecc_Capacita) > Largh_Base / 6 Then
                immissione_str = "|e| > B/6 (base Parzializzata):" & vbCrLf
                testo_calcolo += immissione_str
                ' For example, Ned = 150, B = 3 and e = 0.8 give d = 0.7 and s_max = 300 / 2.1 =
                ' 142.86, with zero pressure over the rest of the base.
                MAX_Terr_Calcolo = 2 * RISULTANTE_V(NC) / (3 * Dist_Ned_from_B_med)
                MIN_Terr = 0   ' solo una pressione positiva

                ' The conversion divides only the two pressures after they are computed. The
                ' printed d stays in metres.
                If Units = 2 Then MAX_Terr_Calcolo /= 10000
                If Units = 2 Then MIN_Terr /= 10000

                immissione_str = Format(Dist_Ned_from_B_med, "######0.00")
                If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += "Dist. Ned dal bordo   d = B/2 - |e|                " & immissione_str
                testo_calcolo += " m"
                testo_calcolo += vbCrLf

                immissione_str = Format(MAX_Terr_Calcolo, "######0.00")
                If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += "Tensione Max          s_max = 2*Ned / 3d           " & immissione_str
                If Units = 3 Then testo_calcolo += " kPa"
                If Units = 2 Then testo_calcolo += " kg/cm2"
                If Units = 1 Then testo_calcolo += "  t/m2"
                testo_calcolo += vbCrLf

                immissione_str = Format(MIN_Terr, "######0.00")
                If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += "Tensione min          s_min                        " & immissione_str
                If Units = 3 Then testo_calcolo += " kPa"
                If Units = 2 Then testo_calcolo += " kg/cm2"
                If Units = 1 Then testo_calcolo += "  t/m2"
                testo_calcolo += vbCrLf
                testo_calcolo += "------------------------------------------------------------------" & vbCrLf & vbCrLf
            Else
                testo_calcolo += "|e| <= B/6 (base interamente compressa):" & vbCrLf
                ' For example, Ned = 150, B = 3 and e = 0.3 give M = 45. Then Ned/B = 50 and 6M/B²
                ' = 30, so s_max = 80 and s_min = 20.
                MAX_Terr_Calcolo = RISULTANTE_V(NC) / (Largh_Base) + (6 * Momento_Ned / (Largh_Base ^ 2))
                ' In this branch s_min is never negative. For example, at the B/6 limit it reaches
                ' exactly 0, and a smaller |e| gives a positive value.
                MIN_Terr = RISULTANTE_V(NC) / (Largh_Base) - (6 * Momento_Ned / (Largh_Base ^ 2))

                If Units = 2 Then MAX_Terr_Calcolo /= 10000
                If Units = 2 Then MIN_Terr /= 10000

                immissione_str = Format(MAX_Terr_Calcolo, "######0.00")
                If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += "Tensione Max          s_max = Ned/B + 6|M|/(B^2)   " & immissione_str
                If Units = 3 Then testo_calcolo += " kPa"
                If Units = 2 Then testo_calcolo += " kg/cm2"
                If Units = 1 Then testo_calcolo += "  t/m2"
                testo_calcolo += vbCrLf

                immissione_str = Format(MIN_Terr, "######0.00")
                If Len(immissione_str) < 10 Then immissione_str = StrDup(10 - Len(immissione_str), " ") & immissione_str
                Mid(immissione_str, Len(immissione_str) - 2, 1) = "."
                testo_calcolo += "Tensione min          s_min = Ned/B - 6|M|/(B^2)   " & immissione_str
                If Units = 3 Then testo_calcolo += " kPa"
                If Units = 2 Then testo_calcolo += " kg/cm2"
                If Units = 1 Then testo_calcolo += "  t/m2"
                testo_calcolo += vbCrLf
                testo_calcolo += "------------------------------------------------------------------" & vbCrLf & vbCrLf
            End If

        End If


        ' Assigning to the function name sets the return value. The GammaR and X_RISULTANTE
        ' entries written during the call remain set after it returns.
        Scrivi_VERIFICHE = testo_calcolo

    End Function
End Module
