' Builds the printable breakdown of one load combination for one section of the front part of the
' structure. Every action on the portion before that section gets its own table row, and all rows
' are summed into a vertical total, a horizontal total and a moment. The single function reads
' module-level data that must already hold values for the combination NC and for the section index
' nro_sezione_trovata. That data covers section coordinates, foundation and soil weights, thrust
' tables, reactions, user forces and partial coefficients. Each action follows the same path:
' choose COEF, compute forces and lever arms about the section's reference point, format the row
' with Scrivi_Record1, then add to STOT, TTOT and MTOT. The totals are printed last, with their
' signs explained in words.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Math


Partial Module Module4_Dettagli
    ''' <summary>
    ''' Returns the report text for combination NC. NC 1, 2 and 3 pick coefficients from the A1_,
    ''' A2_ and EQU_ families. NC 4 to 7 add seismic terms scaled by k_sism_V and k_sism_H, and NC 8
    ''' and 9 use RIB_k_sism_V and RIB_k_sism_H. Vertical forces are positive upward and horizontal
    ''' forces are kept separately. Moments are taken about the point (X_Sez_Ant(i), midpoint of
    ''' Y1_Sez_Ant(i) and Y2_Sez_Ant(i)).
    ''' </summary>
    Public Function Scrivi_Dettaglio_Calcolo_MNT_F_ANTERIORE(ByVal NC As Integer) As String
        Dim risultato As String
        Dim XX2_Sez_Ant As Single
        Dim YY1_Sez_Ant As Single
        Dim YY2_Sez_Ant As Single
        Dim YYg_Sez_Ant As Single
        Dim Area_Sez_Ant As Single
        Dim Xg_Sez_Ant As Single
        Dim Yg_Sez_Ant As Single
        Dim XXg_Sez_Ant As Single
        Dim i, ns As Integer
        Dim CVP As String
        Dim CPS As String
        ' FORZA is the factored vertical component (column Fv) and FORZA1 the factored horizontal
        ' component (column Fh) of the row being written.
        Dim FORZA, FORZA1 As Single
        ' PESO is the magnitude printed in column F, usually before COEF is applied; for thrust
        ' segments it is the resultant length of the two components.
        Dim PESO As Single
        Dim BRACCIO_x As Single
        Dim BRACCIO_y As Single
        ' Moment of the current row about the section's reference point; each branch recomputes it
        ' before writing.
        Dim MOM_ORARIO_z As Single
        ' Partial coefficient of the current row. As a local Single it starts at 0, so a
        ' combination index outside every tested range leaves a zero or the previous row's value.
        Dim COEF As Single
        Dim Xmin As Single, Xmax As Single, Ymin As Single, Ymax As Single
        ' STOT collects FORZA (printed as T), TTOT collects FORZA1 (printed as N) and MTOT
        ' collects the moments (printed as M); all three are reset at the start of the
        ' calculation.
        Dim STOT As Single, MTOT As Single, TTOT As Single
        ' ytot_min and ytot_max bound the height range that thrust and water pressure are clipped
        ' to; y1loc and y2loc are the lower and upper ends of the thrust segment being examined.
        Dim ytot_min, ytot_max, y1loc, y2loc As Single
        Dim C, CC As String
        Dim SY1, SY2, SY3, SY1F As Single
        ' Scratch values for clipping trapezoidal stress diagrams: BBa and BBb are stresses at the
        ' top and bottom of the clipped strip, Ybariz its centroid and Area its resultant.
        Dim FZtot, FYtot, BBb, BBa, HHb, HHa, Ybariz, Xbariz, Pxx, Pxx1, Area, MtotZ As Single
        ' Water depths (Ha, Hb) and pressures (Ba, Bb) at the bottom and top of the wetted height
        ' used by the downstream hydrostatic row.
        Dim Ha, Hb, Ba, Bb As Single


        ' CC is initialised because later branches set it only when a sign test succeeds; a force
        ' that is exactly zero keeps whatever label the previous row left.
        risultato = ""
        CC = ""
        ' ************************************************************************************************************************
        '   PROCEDURA DI CALCOLO COMPLESSIVA DELLA STRUTTURA
        ' ************************************************************************************************************************
        '

        risultato = risultato & vbCrLf
        ' Format with "#" prints nothing for NC = 0, so the title would show only the description
        ' in that case.
        risultato = risultato & "COMBINAZIONE DI CARICO N. " & Format(NC, "#") & ": " & Comb_Description(NC) & vbCrLf
        risultato = risultato & "===============================================================================================================" & vbCrLf
        risultato = risultato & "Azione                     Tipo Azione                  F     Coef     Fv(T)    Fh(N)     x      y         M   " & vbCrLf
        ' The unit row is chosen by Units 3, 2 or 1; any other value leaves the table without a
        ' unit line and the totals without unit suffixes.
        If Units = 3 Then risultato = risultato & "                                                      [kN]    [-]       [kN]     [kN]    [m]    [m]      [kNm]" & vbCrLf
        If Units = 2 Then risultato = risultato & "                                                      [kg]    [-]       [kg]     [kg]    [m]    [m]      [kgm]" & vbCrLf
        If Units = 1 Then risultato = risultato & "                                                      [ t]    [-]       [ t]     [ t]    [m]    [m]      [ tm]" & vbCrLf
        risultato = risultato & "===============================================================================================================" & vbCrLf
        ' The clipping range starts as the height span of section 0 and is widened later to
        ' include the selected section when it differs.
        ytot_min = Y1_Sez_Ant(0)
        ytot_max = Y2_Sez_Ant(0)

        ' ************************************************************************************************************************
        '   CALCOLO COMBINAZIONE STATICA
        ' ************************************************************************************************************************
        '
        ''''''''''''''''''''''''''''''''''''' peso proprio della struttura & peso terra Fondaz
        i = nro_sezione_trovata
        ' The reference point for lever arms: the section's abscissa and, below, the midpoint of
        ' its lower and upper ordinates.
        XX2_Sez_Ant = X_Sez_Ant(i)
        YY1_Sez_Ant = Y1_Sez_Ant(i)
        YY2_Sez_Ant = Y2_Sez_Ant(i)
        ' For example Y1 = 0 and Y2 = 0.8 give YYg_Sez_Ant = 0.4, so a load at y = 1.0 has
        ' BRACCIO_y = 0.6.
        YYg_Sez_Ant = (YY1_Sez_Ant + YY2_Sez_Ant) / 2
        MTOT = 0
        STOT = 0
        TTOT = 0
        ' For section 0 there is no portion before the section, so foundation weight, soil on the
        ' foundation and the surcharge are all skipped; i is then 0 for the rest of the function.
        If nro_sezione_trovata = 0 Then GoTo dopo_sovraccarico

        ''''''''''''''''''' peso proprio della fondazione
        If NC = 1 Then COEF = A1_1
        If NC = 2 Then COEF = A2_1
        If NC = 3 Then COEF = EQU_1
        If NC > 3 Then COEF = CSI2(1)

        CVP = "Fondazione Muro            "
        CPS = "Perm. Strutt.      "
        CC = "Fav  "

        ' Lever arms are measured from the section point to the centroid of the foundation portion
        ' belonging to section i.
        BRACCIO_x = Xg_Fond_Ant(i) - XX2_Sez_Ant
        BRACCIO_y = Yg_Fond_Ant(i) - YYg_Sez_Ant
        PESO = Peso_Fond_Ant(i)
        ' Weight acts downward, so FORZA is negative; for example a weight of 10 with COEF 1.3
        ' gives FORZA = -13.
        FORZA = -Peso_Fond_Ant(i) * COEF
        FORZA1 = 0 * COEF
        ' Vertical loads use the convention moment = -FORZA * BRACCIO_x; continuing the example,
        ' BRACCIO_x = -0.5 gives -(-13) * (-0.5) = -6.5.
        MOM_ORARIO_z = -FORZA * BRACCIO_x

        'Scrive il record
        risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
        'Aggiorna le grandezze caratteristiche al piede
        STOT = STOT + FORZA
        TTOT = TTOT + FORZA1
        MTOT = MTOT + MOM_ORARIO_z

        'Peso sisma verticale su fondazione
        If NC > 3 Then
            ' The seismic vertical share of the foundation weight is listed as its own row,
            ' unfactored by COEF, with the same lever arms as the static weight.
            CVP = " -sisma vertic. su fond.   "
            CPS = "                   "

            CC = "     "
            ' NC 4 and 6 push the inertia upward (FORZA = +PESO) while NC 5 and 7 push it
            ' downward. With weight 10 and k_sism_V 0.05, FORZA is +0.5 or -0.5.
            If NC = 4 Or NC = 6 Then
                PESO = Peso_Fond_Ant(i) * k_sism_V
                FORZA = PESO
                FORZA1 = 0 * COEF
                MOM_ORARIO_z = -FORZA * BRACCIO_x
            End If
            If NC = 5 Or NC = 7 Then
                PESO = Peso_Fond_Ant(i) * k_sism_V
                FORZA = -PESO
                FORZA1 = 0 * COEF
                MOM_ORARIO_z = -FORZA * BRACCIO_x
            End If
            ' NC 8 and 9 repeat the up/down pair using RIB_k_sism_V; an NC above 9 matches no
            ' branch and re-writes the previous row's values.
            If NC = 8 Then
                PESO = Peso_Fond_Ant(i) * RIB_k_sism_V
                FORZA = PESO
                FORZA1 = 0 * COEF
                MOM_ORARIO_z = -FORZA * BRACCIO_x
            End If
            If NC = 9 Then
                PESO = Peso_Fond_Ant(i) * RIB_k_sism_V
                FORZA = -PESO
                FORZA1 = 0 * COEF
                MOM_ORARIO_z = -FORZA * BRACCIO_x
            End If

            'Scrive il record
            risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
            'Aggiorna le grandezze caratteristiche al piede
            STOT = STOT + FORZA
            TTOT = TTOT + FORZA1
            MTOT = MTOT + MOM_ORARIO_z

            'Peso sisma orizz su fondazione
            CVP = " -sisma orizz.  su fond.   "
            CPS = "                   "
            CC = "     "
            ' The horizontal seismic force is the weight times k_sism_H for NC 4 to 7 or
            ' RIB_k_sism_H for NC 8 and 9; other values keep the previous PESO.
            If NC >= 4 And NC <= 7 Then PESO = Peso_Fond_Ant(i) * k_sism_H
            If NC >= 8 And NC <= 9 Then PESO = Peso_Fond_Ant(i) * RIB_k_sism_H
            FORZA = 0 * COEF
            ' The horizontal inertia is applied as FORZA1 = -PESO, and its moment uses the
            ' vertical arm, FORZA1 * BRACCIO_y, unlike the -FORZA * BRACCIO_x rule for vertical
            ' loads.
            FORZA1 = -PESO
            MOM_ORARIO_z = FORZA1 * BRACCIO_y

            'Scrive il record
            risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
            'Aggiorna le grandezze caratteristiche al piede
            STOT = STOT + FORZA
            TTOT = TTOT + FORZA1
            MTOT = MTOT + MOM_ORARIO_z
        End If

        ''''''''''''''''''''''''''''''' peso terreno su fondazione
        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
            ' Soil weight on the foundation is listed only when both flags are set and at least
            ' one soil area is defined. The per-section count Nr_AT then sets how many rows
            ' appear, and a count of 0 writes none.
            If Num_Aree_TerrenoA > 0 Then
                If NC = 1 Then COEF = A1_1
                If NC = 2 Then COEF = A2_1
                If NC = 3 Then COEF = EQU_1
                If NC > 3 Then COEF = CSI2(1)
                For ns = 1 To Nr_AT(nro_sezione_trovata)
                    CVP = "Terr. su fond.: Area n." & Format(ns, "00  ")
                    CPS = "Perm. Strutt.      "
                    CC = "Fav  "
                    ' Each soil area has its own centroid and weight for the selected section, so
                    ' every area gets a separate static row and, for seismic NC, a seismic row.
                    BRACCIO_x = Xg_AT(nro_sezione_trovata, ns) - XX2_Sez_Ant
                    BRACCIO_y = Yg_AT(nro_sezione_trovata, ns) - YYg_Sez_Ant
                    PESO = Peso_AT(nro_sezione_trovata, ns)
                    FORZA = -Peso_AT(nro_sezione_trovata, ns) * COEF
                    FORZA1 = 0 * COEF
                    MOM_ORARIO_z = -FORZA * BRACCIO_x

                    'Scrive il record
                    risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                    ' Nro_righe_scritta is a module-level counter shared with other report code;
                    ' it is advanced here after each soil row.
                    Nro_righe_scritta += 1
                    'Aggiorna le grandezze caratteristiche al piede
                    STOT = STOT + FORZA
                    TTOT = TTOT + FORZA1
                    MTOT = MTOT + MOM_ORARIO_z

                    ' Seismic vertical rows for soil follow the same NC sign rules as the
                    ' foundation: upward for 4, 6 and 8, downward for 5, 7 and 9.
                    If NC > 3 Then
                        'Peso sisma verticale su terreno
                        CVP = " -sisma vertic. su terreno "
                        CPS = "                   "
                        CC = "     "
                        If NC = 4 Or NC = 6 Then
                            PESO = Peso_AT(nro_sezione_trovata, ns) * k_sism_V
                            FORZA = PESO
                            FORZA1 = 0 * COEF
                            MOM_ORARIO_z = -FORZA * BRACCIO_x
                        End If
                        If NC = 5 Or NC = 7 Then
                            PESO = Peso_AT(nro_sezione_trovata, ns) * k_sism_V
                            FORZA = -PESO
                            FORZA1 = 0 * COEF
                            MOM_ORARIO_z = -FORZA * BRACCIO_x
                        End If
                        If NC = 8 Then
                            PESO = Peso_AT(nro_sezione_trovata, ns) * RIB_k_sism_V
                            FORZA = PESO
                            FORZA1 = 0 * COEF
                            MOM_ORARIO_z = -FORZA * BRACCIO_x
                        End If
                        If NC = 9 Then
                            PESO = Peso_AT(nro_sezione_trovata, ns) * RIB_k_sism_V
                            FORZA = -PESO
                            FORZA1 = 0 * COEF
                            MOM_ORARIO_z = -FORZA * BRACCIO_x
                        End If

                        'Scrive il record
                        risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                        Nro_righe_scritta += 1
                        'Aggiorna le grandezze caratteristiche al piede
                        STOT = STOT + FORZA
                        TTOT = TTOT + FORZA1
                        MTOT = MTOT + MOM_ORARIO_z
                    End If

                Next
            End If
        End If

        ' SOVRACCARICO SU TERRENO DI VALLE
        If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
            ' XXg_Sez_Ant and Yg_Sez_Ant are reused as scratch holders for the end point of the
            ' loaded downstream surface.
            XXg_Sez_Ant = X2_Sup_Ant : Yg_Sez_Ant = Y2_Sup_Ant
            ' The loaded length runs from X_Sez_Ant(0) to the section, or only to X2_Sup_Ant when
            ' that is shorter. With X_Sez_Ant(0) = 0, section at 2 and X2_Sup_Ant = 1.5, the
            ' length is 1.5.
            YY1_Sez_Ant = XX2_Sez_Ant - X_Sez_Ant(0) : If XXg_Sez_Ant < XX2_Sez_Ant Then YY1_Sez_Ant = XXg_Sez_Ant - X_Sez_Ant(0)
            ' The total surcharge is QValle times the loaded length; QValle = 10 on a length of
            ' 1.5 gives 15, negative when QValle is negative.
            Area_Sez_Ant = QValle * YY1_Sez_Ant
            ' A zero length or zero load writes no surcharge row and jumps straight to the thrust
            ' calculation.
            If Area_Sez_Ant = 0 Then GoTo dopo_sovraccarico
            If QValle = 0 Then GoTo dopo_sovraccarico
            ' For NC 1 to 3 the coefficient is picked by matching Tipo_QValle against the four
            ' Tipo_Forza entries. A negative QValle selects the even-numbered coefficient and a
            ' positive one the odd-numbered coefficient. A type matching none of the four keeps
            ' the A1_5 default, which is also the default for NC 2 and 3.
            If NC = 1 Then
                COEF = A1_5
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then COEF = A1_2
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then COEF = A1_4
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then COEF = A1_6
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then COEF = A1_8

                If Tipo_QValle = Tipo_Forza(1) And QValle > 0 Then COEF = A1_1
                If Tipo_QValle = Tipo_Forza(2) And QValle > 0 Then COEF = A1_3
                If Tipo_QValle = Tipo_Forza(3) And QValle > 0 Then COEF = A1_5
                If Tipo_QValle = Tipo_Forza(4) And QValle > 0 Then COEF = A1_7
            End If

            If NC = 2 Then
                COEF = A1_5
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then COEF = A2_2
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then COEF = A2_4
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then COEF = A2_6
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then COEF = A2_8

                If Tipo_QValle = Tipo_Forza(1) And QValle > 0 Then COEF = A2_1
                If Tipo_QValle = Tipo_Forza(2) And QValle > 0 Then COEF = A2_3
                If Tipo_QValle = Tipo_Forza(3) And QValle > 0 Then COEF = A2_5
                If Tipo_QValle = Tipo_Forza(4) And QValle > 0 Then COEF = A2_7
            End If

            If NC = 3 Then
                COEF = A1_5
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then COEF = EQU_2
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then COEF = EQU_4
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then COEF = EQU_6
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then COEF = EQU_8

                If Tipo_QValle = Tipo_Forza(1) And QValle > 0 Then COEF = EQU_1
                If Tipo_QValle = Tipo_Forza(2) And QValle > 0 Then COEF = EQU_3
                If Tipo_QValle = Tipo_Forza(3) And QValle > 0 Then COEF = EQU_5
                If Tipo_QValle = Tipo_Forza(4) And QValle > 0 Then COEF = EQU_7
            End If

            ' For seismic NC the default is CSI2(3). Most matched types use Csi2_QValle; a
            ' positive load of type Tipo_Forza(3) gets 0 and a positive load of type Tipo_Forza(4)
            ' gets Csi2_Sovra.
            If NC > 3 Then
                COEF = CSI2(3)
                If Tipo_QValle = Tipo_Forza(1) And QValle < 0 Then COEF = Csi2_QValle
                If Tipo_QValle = Tipo_Forza(2) And QValle < 0 Then COEF = Csi2_QValle
                If Tipo_QValle = Tipo_Forza(3) And QValle < 0 Then COEF = Csi2_QValle
                If Tipo_QValle = Tipo_Forza(4) And QValle < 0 Then COEF = Csi2_QValle
                If Tipo_QValle = Tipo_Forza(1) And QValle > 0 Then COEF = Csi2_QValle
                If Tipo_QValle = Tipo_Forza(2) And QValle > 0 Then COEF = Csi2_QValle
                If Tipo_QValle = Tipo_Forza(3) And QValle > 0 Then COEF = 0
                If Tipo_QValle = Tipo_Forza(4) And QValle > 0 Then COEF = Csi2_Sovra
            End If

            ' The force type text itself fills the type column, and the sign of QValle decides the
            ' Fav/Sfav label; zero was already excluded above.
            CVP = "Sovracc. su terreno valle: "
            CPS = Tipo_QValle
            If QValle > 0 Then CC = "Fav  "
            If QValle < 0 Then CC = "Sfav "
            ' BRACCIO_x is stored as the positive half-length, and the moment is FORZA * BRACCIO_x
            ' instead of -FORZA * BRACCIO_x. With area 15 and COEF 1.5, FORZA is -22.5 and the
            ' moment is -22.5 * 0.75 = -16.875.
            BRACCIO_x = YY1_Sez_Ant / 2
            BRACCIO_y = Y2_Sup_Ant - YYg_Sez_Ant
            PESO = Area_Sez_Ant
            FORZA = -Area_Sez_Ant * COEF
            FORZA1 = 0 * COEF
            MOM_ORARIO_z = FORZA * BRACCIO_x

            'Scrive il record
            risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
            Nro_righe_scritta += 1
            'Aggiorna le grandezze caratteristiche al piede
            STOT = STOT + FORZA
            TTOT = TTOT + FORZA1
            MTOT = MTOT + MOM_ORARIO_z

            'Qval sovra sisma
            If NC > 3 Then
                ' cambio il segno al valore del sovraccarico
                If (NC = 4 Or NC = 6) And QValle > 0 Then Area_Sez_Ant = -Area_Sez_Ant * k_sism_V
                ' Area_Sez_Ant is overwritten with the seismic share, and its sign is flipped so
                ' that FORZA = -Area_Sez_Ant is upward for NC 4, 6 and 8 and downward for NC 5, 7
                ' and 9 whatever the sign of QValle. For example, area 15, k 0.1 and NC 4 give
                ' Area_Sez_Ant = -1.5 and FORZA = +1.5.
                If (NC = 5 Or NC = 7) And QValle > 0 Then Area_Sez_Ant = Area_Sez_Ant * k_sism_V
                If (NC = 4 Or NC = 6) And QValle < 0 Then Area_Sez_Ant = Area_Sez_Ant * k_sism_V
                If (NC = 5 Or NC = 7) And QValle < 0 Then Area_Sez_Ant = -Area_Sez_Ant * k_sism_V
                If NC = 8 And QValle > 0 Then Area_Sez_Ant = -Area_Sez_Ant * RIB_k_sism_V
                If NC = 9 And QValle > 0 Then Area_Sez_Ant = Area_Sez_Ant * RIB_k_sism_V
                If NC = 8 And QValle < 0 Then Area_Sez_Ant = Area_Sez_Ant * RIB_k_sism_V
                If NC = 9 And QValle < 0 Then Area_Sez_Ant = -Area_Sez_Ant * RIB_k_sism_V

                CVP = " -sisma vertic. su Sovracc "
                CPS = "                   "
                CC = "     "
                ' PESO shows the magnitude only. FORZA is not multiplied by COEF here; the COEF
                ' printed is the one chosen for the static surcharge.
                PESO = Abs(Area_Sez_Ant)
                FORZA = -Area_Sez_Ant
                FORZA1 = 0 * COEF
                MOM_ORARIO_z = FORZA * BRACCIO_x

                'Scrive il record
                risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                Nro_righe_scritta += 1
                'Aggiorna le grandezze caratteristiche al piede
                STOT = STOT + FORZA
                TTOT = TTOT + FORZA1
                MTOT = MTOT + MOM_ORARIO_z
            End If
        End If

' Reached in sequence or by jump when the section is 0 or the surcharge is zero; everything from
' here on runs for every section.
dopo_sovraccarico:
        ' ****************************************************
        ' SPINTA TERRENO LATO VALLE
        If (Considera_Terreno_Anteriore And Considera_Resistenza_Passiva And Spinte_ko = 1) AndAlso Numstrati_Ant > 0 AndAlso Nro_SegmA > 0 Then
            'Scrive in relazione
            risultato = risultato & "spinta terreno di Valle:          " & vbCrLf : Nro_righe_scritta += 1

            'attribuisce il coeff parziale
            COEF = 1

            'PER OGNI SEGMENTO DI VOLUME  *************************************************************************************************************************
            If nro_sezione_trovata = 0 Then
                ' For section 0, thrust rows are produced only when the section has a real height,
                ' that is when its two ordinates differ by more than Tolleranza.
                If Math.Abs(Y1_Sez_Ant(0) - Y2_Sez_Ant(0)) > Tolleranza Then  'esistono volumi di terreno su fondazione
                    For ns = 1 To Nro_SegmA
                        ' Totals are reset for each segment so every row reports that segment's
                        ' contribution alone.
                        FZtot = 0 : FYtot = 0 : MtotZ = 0
                        y1loc = y1_SegmA(ns) : y2loc = y2_SegmA(ns)

                        ' valori della forza nell'ipotesi di svuotamento a valle
                        If NC <= 3 Then
                            ' Each combination family has its own precomputed tables: the stresses
                            ' at the segment ends, the total force SY1, its horizontal and
                            ' vertical components SY2 and SY3, and the application height. An NC
                            ' outside 1 to 9 keeps the previous segment's values.
                            HHb = SigmaVR_Stat_ris1(NC, ns)
                            HHa = SigmaVR_Stat_ris2(NC, ns)
                            SY1 = SV_Stat_FT(NC, ns)
                            SY2 = SV_Stat_FX(NC, ns)
                            SY3 = SV_Stat_FY(NC, ns)
                            Xbariz = XminMuro
                            Ybariz = SV_Stat_Py(NC, ns)
                        ElseIf NC >= 4 And NC <= 7 Then
                            HHb = SigmaVR_Sism_ris1(NC, ns)
                            HHa = SigmaVR_Sism_ris2(NC, ns)
                            SY1 = SV_Sism_FT(NC, ns)
                            SY2 = SV_Sism_FX(NC, ns)
                            SY3 = SV_Sism_FY(NC, ns)
                            Xbariz = XminMuro
                            Ybariz = SV_Sism_Py(NC, ns)
                        ElseIf NC >= 8 And NC <= 9 Then
                            HHb = RIB_SigmaVR_Sism_ris1(NC, ns)
                            HHa = RIB_SigmaVR_Sism_ris2(NC, ns)
                            SY1 = RIB_SV_Sism_FT(NC, ns)
                            SY2 = RIB_SV_Sism_FX(NC, ns)
                            SY3 = RIB_SV_Sism_FY(NC, ns)
                            Xbariz = XminMuro
                            Ybariz = RIB_SV_Sism_Py(NC, ns)
                        End If

                        ' Each segment [y1loc, y2loc] is compared with the section's height range.
                        ' Segments wholly below or above it are skipped, segments inside it are
                        ' used whole, and segments that cross one or both ends are clipped to the
                        ' overlap.
                        If y2loc <= Y1_Sez_Ant(0) + Tolleranza Then
                            Continue For
                        ElseIf y1loc >= Y2_Sez_Ant(0) - Tolleranza Then
                            Continue For
                        ElseIf y1loc >= Y1_Sez_Ant(0) - Tolleranza And y2loc <= Y2_Sez_Ant(0) + Tolleranza Then
                            ' A segment entirely inside the range contributes its full precomputed
                            ' components at its own height Ybariz.
                            FZtot = SY2
                            FYtot = SY3
                            ' For section 0, X_Sez_Ant(0) equals XX2_Sez_Ant, so this arm matches
                            ' BRACCIO_x. The moment sums the vertical component times the
                            ' horizontal arm and the horizontal component times the vertical arm.
                            MtotZ = (FYtot * (Xbariz - X_Sez_Ant(0)) + FZtot * (Ybariz - YYg_Sez_Ant))

                            ' SCRIVE IL RECORD
                            CVP = " -Tratto n." & Format(ns, "00              ")
                            CPS = "Perm. Strutt.      "
                            CC = "Fav  "
                            BRACCIO_x = Xbariz - XX2_Sez_Ant
                            BRACCIO_y = Ybariz - YYg_Sez_Ant
                            ' PESO is the resultant of the two components; components 3 and 4 give
                            ' 5.
                            PESO = Sqrt((FYtot ^ 2 + FZtot ^ 2))
                            FORZA = FYtot
                            FORZA1 = FZtot
                            MOM_ORARIO_z = MtotZ

                            'Scrive il record
                            risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                            Nro_righe_scritta += 1
                            'Aggiorna le grandezze caratteristiche al piede
                            STOT = STOT + FORZA
                            TTOT = TTOT + FORZA1
                            MTOT = MTOT + MOM_ORARIO_z

                        ElseIf y1loc <= Y1_Sez_Ant(0) + Tolleranza And y2loc >= Y2_Sez_Ant(0) - Tolleranza Then
                            ' The stress varies linearly from HHb at y1loc to HHa at y2loc, and
                            ' BBa and BBb are its values at the upper and lower ends of the
                            ' section. For example, HHa 2, HHb 6, segment 0 to 4 and section 1 to
                            ' 3 give a slope of 1, BBa 3 and BBb 5. A segment with zero height
                            ' makes these values non-finite.
                            BBa = HHa + (HHb - HHa) / (y2loc - y1loc) * (y2loc - Y2_Sez_Ant(0))
                            BBb = HHa + (HHb - HHa) / (y2loc - y1loc) * (y2loc - Y1_Sez_Ant(0))
                            ' The clipped resultant is the trapezoid area: in the example (5 + 3)
                            ' / 2 * 2 = 8.
                            FZtot = (BBb + BBa) / 2 * (Y2_Sez_Ant(0) - Y1_Sez_Ant(0))
                            ' Ybariz becomes the centroid height above the lower edge: a rectangle
                            ' BBa * h at h/2 plus a triangle (BBb - BBa) * h / 2 at h/3. In the
                            ' example this is (6 + 1.333) / 8 = 0.917.
                            Ybariz = BBa * (Y2_Sez_Ant(0) - Y1_Sez_Ant(0)) * (Y2_Sez_Ant(0) - Y1_Sez_Ant(0)) / 2
                            Ybariz = Ybariz + (BBb - BBa) * (Y2_Sez_Ant(0) - Y1_Sez_Ant(0)) / 2 * (Y2_Sez_Ant(0) - Y1_Sez_Ant(0)) / 3
                            Ybariz = Ybariz / (BBa * (Y2_Sez_Ant(0) - Y1_Sez_Ant(0)) + (BBb - BBa) * (Y2_Sez_Ant(0) - Y1_Sez_Ant(0)) / 2)
                            ' The clipped resultant is split in the same proportions as the whole
                            ' segment's components SY3/SY1 and SY2/SY1; with SY2/SY1 = 0.75, FZtot
                            ' becomes 6.
                            FYtot = FZtot * (SY3 / SY1)
                            FZtot = FZtot * (SY2 / SY1)
                            MtotZ = (FYtot * (Xbariz - X_Sez_Ant(0)) + FZtot * (Ybariz - YYg_Sez_Ant))

                            ' SCRIVE IL RECORD
                            CVP = " -Tratto n." & Format(ns, "00              ")
                            CPS = "Perm. Strutt.      "
                            CC = "Fav  "
                            BRACCIO_x = Xbariz - XX2_Sez_Ant
                            BRACCIO_y = Ybariz - YYg_Sez_Ant
                            PESO = Sqrt((FYtot ^ 2 + FZtot ^ 2))
                            FORZA = FYtot
                            FORZA1 = FZtot
                            MOM_ORARIO_z = MtotZ

                            'Scrive il record
                            risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                            Nro_righe_scritta += 1
                            'Aggiorna le grandezze caratteristiche al piede
                            STOT = STOT + FORZA
                            TTOT = TTOT + FORZA1
                            MTOT = MTOT + MOM_ORARIO_z

                        ElseIf y1loc < Y1_Sez_Ant(0) - Tolleranza And y2loc < Y2_Sez_Ant(0) - Tolleranza Then
                            ' A segment starting below the section and ending inside it keeps its
                            ' top stress HHa and is cut at the section bottom; the strip height is
                            ' y2loc - Y1_Sez_Ant(0).
                            BBa = HHa
                            BBb = HHa + (HHb - HHa) / (y2loc - y1loc) * (y2loc - Y1_Sez_Ant(0))
                            Area = (BBb + BBa) / 2 * (y2loc - Y1_Sez_Ant(0))
                            Ybariz = BBa * (y2loc - Y1_Sez_Ant(0)) * (y2loc - Y1_Sez_Ant(0)) / 2
                            Ybariz = Ybariz + (BBb - BBa) * (y2loc - Y1_Sez_Ant(0)) / 2 * (y2loc - Y1_Sez_Ant(0)) / 3
                            Ybariz = Ybariz / (BBa * (y2loc - Y1_Sez_Ant(0)) + (BBb - BBa) * (y2loc - Y1_Sez_Ant(0)) / 2)
                            ' SY1F and Area hold the vertical and horizontal shares of the clipped
                            ' strip; adding them to the zero-reset totals makes FYtot and FZtot
                            ' equal those shares.
                            SY1F = Area * (SY3 / SY1)
                            Area = Area * (SY2 / SY1)

                            FYtot = FYtot + SY1F
                            FZtot = FZtot + Area
                            MtotZ = (FYtot * (Xbariz - X_Sez_Ant(0)) + FZtot * (Ybariz - YYg_Sez_Ant))

                            ' SCRIVE IL RECORD
                            CVP = " -Tratto n." & Format(ns, "00              ")
                            CPS = "Perm. Strutt.      "
                            CC = "Fav  "
                            BRACCIO_x = Xbariz - XX2_Sez_Ant
                            BRACCIO_y = Ybariz - YYg_Sez_Ant
                            PESO = Sqrt((FYtot ^ 2 + FZtot ^ 2))
                            FORZA = FYtot
                            FORZA1 = FZtot
                            MOM_ORARIO_z = MtotZ

                            'Scrive il record
                            risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                            Nro_righe_scritta += 1
                            'Aggiorna le grandezze caratteristiche al piede
                            STOT = STOT + FORZA
                            TTOT = TTOT + FORZA1
                            MTOT = MTOT + MOM_ORARIO_z

                        ElseIf y1loc > Y1_Sez_Ant(0) + Tolleranza And y2loc > Y2_Sez_Ant(0) + Tolleranza Then
                            ' A segment starting inside the section and ending above it keeps its
                            ' bottom stress HHb and is cut at the section top; the strip height is
                            ' Y2_Sez_Ant(0) - y1loc.
                            BBb = HHb
                            BBa = HHa + (HHb - HHa) / (y2loc - y1loc) * (y2loc - Y2_Sez_Ant(0))
                            Area = (BBb + BBa) / 2 * (Y2_Sez_Ant(0) - y1loc)
                            Ybariz = BBa * (Y2_Sez_Ant(0) - y1loc) * (Y2_Sez_Ant(0) - y1loc) / 2
                            Ybariz = Ybariz + (BBb - BBa) * (Y2_Sez_Ant(0) - y1loc) / 2 * (Y2_Sez_Ant(0) - y1loc) / 3
                            Ybariz = Ybariz / (BBa * (Y2_Sez_Ant(0) - y1loc) + (BBb - BBa) * (Y2_Sez_Ant(0) - y1loc) / 2)
                            SY1F = Area * (SY3 / SY1)
                            Area = Area * (SY2 / SY1)

                            FYtot = FYtot + SY1F
                            FZtot = FZtot + Area
                            MtotZ = (FYtot * (Xbariz - X_Sez_Ant(0)) + FZtot * (Ybariz - YYg_Sez_Ant))

                            ' SCRIVE IL RECORD
                            CVP = " -Tratto n." & Format(ns, "00              ")
                            CPS = "Perm. Strutt.      "
                            CC = "Fav  "
                            BRACCIO_x = Xbariz - XX2_Sez_Ant
                            BRACCIO_y = Ybariz - YYg_Sez_Ant
                            PESO = Sqrt((FYtot ^ 2 + FZtot ^ 2))
                            FORZA = FYtot
                            FORZA1 = FZtot
                            MOM_ORARIO_z = MtotZ

                            'Scrive il record
                            risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                            Nro_righe_scritta += 1
                            'Aggiorna le grandezze caratteristiche al piede
                            STOT = STOT + FORZA
                            TTOT = TTOT + FORZA1
                            MTOT = MTOT + MOM_ORARIO_z

                        Else
                            ' il segmento si trova tutto sopra la base del muro
                        End If
                    Next
                End If
            End If

            '   RAMO RIEPILOGATIVO DELLA NRO_SEZIONE_TROVATA
            If nro_sezione_trovata > 0 Then
                ' For a section other than 0, the range is widened to cover both section 0 and
                ' section i before clipping, so the thrust is taken over the union of their
                ' heights.
                If Y1_Sez_Ant(i) < ytot_min Then ytot_min = Y1_Sez_Ant(i)
                If Y2_Sez_Ant(i) > ytot_max Then ytot_max = Y2_Sez_Ant(i)
                ' Same classification and clipping as the section-0 loop, with ytot_min and
                ' ytot_max in place of that section's two ordinates.
                For ns = 1 To Nro_SegmA
                    FZtot = 0 : FYtot = 0 : MtotZ = 0
                    y1loc = y1_SegmA(ns) : y2loc = y2_SegmA(ns)

                    ' valori della forza nell'ipotesi di svuotamento a valle
                    If NC <= 3 Then
                        HHb = SigmaVR_Stat_ris1(NC, ns)
                        HHa = SigmaVR_Stat_ris2(NC, ns)
                        SY1 = SV_Stat_FT(NC, ns)
                        SY2 = SV_Stat_FX(NC, ns)
                        SY3 = SV_Stat_FY(NC, ns)
                        Xbariz = XminMuro
                        Ybariz = SV_Stat_Py(NC, ns)
                    ElseIf NC >= 4 And NC <= 7 Then
                        HHb = SigmaVR_Sism_ris1(NC, ns)
                        HHa = SigmaVR_Sism_ris2(NC, ns)
                        SY1 = SV_Sism_FT(NC, ns)
                        SY2 = SV_Sism_FX(NC, ns)
                        SY3 = SV_Sism_FY(NC, ns)
                        Xbariz = XminMuro
                        Ybariz = SV_Sism_Py(NC, ns)
                    ElseIf NC >= 8 And NC <= 9 Then
                        HHb = RIB_SigmaVR_Sism_ris1(NC, ns)
                        HHa = RIB_SigmaVR_Sism_ris2(NC, ns)
                        SY1 = RIB_SV_Sism_FT(NC, ns)
                        SY2 = RIB_SV_Sism_FX(NC, ns)
                        SY3 = RIB_SV_Sism_FY(NC, ns)
                        Xbariz = XminMuro
                        Ybariz = RIB_SV_Sism_Py(NC, ns)
                    End If

                    If y2loc <= ytot_min + Tolleranza Then
                        Continue For
                    ElseIf y1loc >= ytot_max - Tolleranza Then
                        Continue For
                    ElseIf y1loc >= ytot_min - Tolleranza And y2loc <= ytot_max + Tolleranza Then
                        FZtot = SY2
                        FYtot = SY3
                        ' Here the horizontal arm is measured from X_Sez_Ant(i), which is the same
                        ' abscissa as XX2_Sez_Ant.
                        MtotZ = (FYtot * (Xbariz - X_Sez_Ant(i)) + FZtot * (Ybariz - YYg_Sez_Ant))

                        ' SCRIVE IL RECORD
                        CVP = " -Tratto n." & Format(ns, "00              ")
                        CPS = "Perm. Strutt.      "
                        CC = "Fav  "
                        BRACCIO_x = Xbariz - XX2_Sez_Ant
                        BRACCIO_y = Ybariz - YYg_Sez_Ant
                        PESO = Sqrt((FYtot ^ 2 + FZtot ^ 2))
                        FORZA = FYtot
                        FORZA1 = FZtot
                        MOM_ORARIO_z = MtotZ

                        'Scrive il record
                        risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                        Nro_righe_scritta += 1
                        'Aggiorna le grandezze caratteristiche al piede
                        STOT = STOT + FORZA
                        TTOT = TTOT + FORZA1
                        MTOT = MTOT + MOM_ORARIO_z

                    ElseIf y1loc <= ytot_min + Tolleranza And y2loc >= ytot_max - Tolleranza Then
                        ' Interpolates the stress at the top and bottom of the widened range, as
                        ' in the section-0 case.
                        BBa = HHa + (HHb - HHa) / (y2loc - y1loc) * (y2loc - ytot_max)
                        BBb = HHa + (HHb - HHa) / (y2loc - y1loc) * (y2loc - ytot_min)
                        FZtot = (BBb + BBa) / 2 * (ytot_max - ytot_min)
                        Ybariz = BBa * (ytot_max - ytot_min) * (ytot_max - ytot_min) / 2
                        Ybariz = Ybariz + (BBb - BBa) * (ytot_max - ytot_min) / 2 * (ytot_max - ytot_min) / 3
                        Ybariz = Ybariz / (BBa * (ytot_max - ytot_min) + (BBb - BBa) * (ytot_max - ytot_min) / 2)
                        FYtot = FZtot * (SY3 / SY1)
                        FZtot = FZtot * (SY2 / SY1)
                        MtotZ = (FYtot * (Xbariz - X_Sez_Ant(i)) + FZtot * (Ybariz - YYg_Sez_Ant))

                        ' SCRIVE IL RECORD
                        CVP = " -Tratto n." & Format(ns, "00              ")
                        CPS = "Perm. Strutt.      "
                        CC = "Fav  "
                        BRACCIO_x = Xbariz - XX2_Sez_Ant
                        BRACCIO_y = Ybariz - YYg_Sez_Ant
                        PESO = Sqrt((FYtot ^ 2 + FZtot ^ 2))
                        FORZA = FYtot
                        FORZA1 = FZtot
                        MOM_ORARIO_z = MtotZ

                        'Scrive il record
                        risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                        Nro_righe_scritta += 1
                        'Aggiorna le grandezze caratteristiche al piede
                        STOT = STOT + FORZA
                        TTOT = TTOT + FORZA1
                        MTOT = MTOT + MOM_ORARIO_z

                    ElseIf y1loc < ytot_min - Tolleranza And y2loc < ytot_max - Tolleranza Then
                        ' Partial overlap at the bottom of the widened range, handled like the
                        ' section-0 case.
                        BBa = HHa
                        BBb = HHa + (HHb - HHa) / (y2loc - y1loc) * (y2loc - ytot_min)
                        Area = (BBb + BBa) / 2 * (y2loc - ytot_min)
                        Ybariz = BBa * (y2loc - ytot_min) * (y2loc - ytot_min) / 2
                        Ybariz = Ybariz + (BBb - BBa) * (y2loc - ytot_min) / 2 * (y2loc - ytot_min) / 3
                        Ybariz = Ybariz / (BBa * (y2loc - ytot_min) + (BBb - BBa) * (y2loc - ytot_min) / 2)
                        SY1F = Area * (SY3 / SY1)
                        Area = Area * (SY2 / SY1)

                        FYtot = FYtot + SY1F
                        FZtot = FZtot + Area
                        MtotZ = (FYtot * (Xbariz - X_Sez_Ant(i)) + FZtot * (Ybariz - YYg_Sez_Ant))

                        ' SCRIVE IL RECORD
                        CVP = " -Tratto n." & Format(ns, "00              ")
                        CPS = "Perm. Strutt.      "
                        CC = "Fav  "
                        BRACCIO_x = Xbariz - XX2_Sez_Ant
                        BRACCIO_y = Ybariz - YYg_Sez_Ant
                        PESO = Sqrt((FYtot ^ 2 + FZtot ^ 2))
                        FORZA = FYtot
                        FORZA1 = FZtot
                        MOM_ORARIO_z = MtotZ

                        'Scrive il record
                        risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                        Nro_righe_scritta += 1
                        'Aggiorna le grandezze caratteristiche al piede
                        STOT = STOT + FORZA
                        TTOT = TTOT + FORZA1
                        MTOT = MTOT + MOM_ORARIO_z

                    ElseIf y1loc > ytot_min + Tolleranza And y2loc > ytot_max + Tolleranza Then
                        ' Partial overlap at the top of the widened range, handled like the
                        ' section-0 case.
                        BBb = HHb
                        BBa = HHa + (HHb - HHa) / (y2loc - y1loc) * (y2loc - ytot_max)
                        Area = (BBb + BBa) / 2 * (ytot_max - y1loc)
                        Ybariz = BBa * (ytot_max - y1loc) * (ytot_max - y1loc) / 2
                        Ybariz = Ybariz + (BBb - BBa) * (ytot_max - y1loc) / 2 * (ytot_max - y1loc) / 3
                        Ybariz = Ybariz / (BBa * (ytot_max - y1loc) + (BBb - BBa) * (ytot_max - y1loc) / 2)
                        SY1F = Area * (SY3 / SY1)
                        Area = Area * (SY2 / SY1)

                        FYtot = FYtot + SY1F
                        FZtot = FZtot + Area
                        MtotZ = (FYtot * (Xbariz - X_Sez_Ant(i)) + FZtot * (Ybariz - YYg_Sez_Ant))

                        ' SCRIVE IL RECORD
                        CVP = " -Tratto n." & Format(ns, "00              ")
                        CPS = "Perm. Strutt.      "
                        CC = "Fav  "
                        BRACCIO_x = Xbariz - XX2_Sez_Ant
                        BRACCIO_y = Ybariz - YYg_Sez_Ant
                        PESO = Sqrt((FYtot ^ 2 + FZtot ^ 2))
                        FORZA = FYtot
                        FORZA1 = FZtot
                        MOM_ORARIO_z = MtotZ

                        'Scrive il record
                        risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                        Nro_righe_scritta += 1
                        'Aggiorna le grandezze caratteristiche al piede
                        STOT = STOT + FORZA
                        TTOT = TTOT + FORZA1
                        MTOT = MTOT + MOM_ORARIO_z

                    Else
                        ' il segmento si trova tutto sopra la base del muro
                    End If
                Next
            End If


        End If

        ' When the section's abscissa does not exceed X(1, 1) plus Tolleranza, no support
        ' reactions are listed and water uplift is also skipped.
        If XX2_Sez_Ant <= X(1, 1) + Tolleranza Then GoTo dopo_micropali

        ' With i_micro = 0 the support is the foundation soil: one vertical and one horizontal
        ' reaction row, taken from ART_V and ART_H for section i and combination NC with COEF 1.
        If i_micro = 0 Then
            CVP = "Reaz. V  terreno di fond.  "
            CPS = "                   "
            CC = "     "
            COEF = 1
            ' Both reaction rows share the abscissa AX_RTV and act at height 0, so the vertical
            ' arm is -YYg_Sez_Ant.
            BRACCIO_x = AX_RTV(i, NC) - XX2_Sez_Ant
            BRACCIO_y = -YYg_Sez_Ant
            PESO = ART_V(i, NC)
            FORZA = (ART_V(i, NC)) * COEF
            FORZA1 = 0
            MOM_ORARIO_z = -FORZA * BRACCIO_x

            'Scrive il record
            risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
            'Aggiorna le grandezze caratteristiche al piede
            STOT = STOT + FORZA
            TTOT = TTOT + FORZA1
            MTOT = MTOT + MOM_ORARIO_z

            CVP = "Reaz. H  terreno di fond.  "
            CPS = "                   "
            CC = "     "
            COEF = 1
            BRACCIO_x = AX_RTV(i, NC) - XX2_Sez_Ant
            BRACCIO_y = -YYg_Sez_Ant
            PESO = ART_H(i, NC)
            FORZA = 0
            FORZA1 = (ART_H(i, NC)) * COEF
            ' With COEF 1, PESO * BRACCIO_y equals FORZA1 * BRACCIO_y, the horizontal moment rule
            ' used elsewhere.
            MOM_ORARIO_z = PESO * BRACCIO_y

            'Scrive il record
            risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
            'Aggiorna le grandezze caratteristiche al piede
            STOT = STOT + FORZA
            TTOT = TTOT + FORZA1
            MTOT = MTOT + MOM_ORARIO_z
        End If
        If i_micro = 1 Then
            ' With i_micro = 1 each row of piles counts only when its abscissa lies strictly
            ' before the section; piles at or beyond it belong to the other side.
            If xv_Micro < XX2_Sez_Ant Then
                CVP = "Reaz. V. Pali valle        "
                CPS = "                   "
                CC = "     "
                COEF = 1
                BRACCIO_x = xv_Micro - XX2_Sez_Ant
                BRACCIO_y = -YYg_Sez_Ant
                PESO = ARP_VV(i, NC)
                FORZA = (ARP_VV(i, NC)) * COEF
                FORZA1 = 0
                MOM_ORARIO_z = -FORZA * BRACCIO_x

                'Scrive il record
                risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                'Aggiorna le grandezze caratteristiche al piede
                STOT = STOT + FORZA
                TTOT = TTOT + FORZA1
                MTOT = MTOT + MOM_ORARIO_z

                CVP = "Reaz. H. Pali valle        "
                CPS = "                   "
                CC = "     "
                COEF = 1
                BRACCIO_x = xv_Micro - XX2_Sez_Ant
                BRACCIO_y = -YYg_Sez_Ant
                PESO = ARP_HV(i, NC)
                FORZA = 0
                FORZA1 = (ARP_HV(i, NC)) * COEF
                MOM_ORARIO_z = PESO * BRACCIO_y

                'Scrive il record
                risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                'Aggiorna le grandezze caratteristiche al piede
                STOT = STOT + FORZA
                TTOT = TTOT + FORZA1
                MTOT = MTOT + MOM_ORARIO_z
            End If

            ' The second pile row at xm_Micro is handled the same way with ARP_V and ARP_H.
            If xm_Micro < XX2_Sez_Ant Then
                CVP = "Reaz. V. Pali monte        "
                CPS = "                   "
                CC = "     "
                COEF = 1
                BRACCIO_x = xm_Micro - XX2_Sez_Ant
                BRACCIO_y = -YYg_Sez_Ant
                PESO = ARP_V(i, NC)
                FORZA = (ARP_V(i, NC)) * COEF
                FORZA1 = 0
                MOM_ORARIO_z = -FORZA * BRACCIO_x

                'Scrive il record
                risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                'Aggiorna le grandezze caratteristiche al piede
                STOT = STOT + FORZA
                TTOT = TTOT + FORZA1
                MTOT = MTOT + MOM_ORARIO_z

                CVP = "Reaz. H. Pali monte        "
                CPS = "                   "
                CC = "     "
                COEF = 1
                BRACCIO_x = xm_Micro - XX2_Sez_Ant
                BRACCIO_y = -YYg_Sez_Ant
                PESO = ARP_H(i, NC)
                FORZA = 0
                FORZA1 = (ARP_H(i, NC)) * COEF
                MOM_ORARIO_z = PESO * BRACCIO_y

                'Scrive il record
                risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                'Aggiorna le grandezze caratteristiche al piede
                STOT = STOT + FORZA
                TTOT = TTOT + FORZA1
                MTOT = MTOT + MOM_ORARIO_z
            End If
        End If

        ''''''' SOTTOSPINTA RISORSE IDRICHE''''''''''''
dopo_micropali:
        ' The uplift row requires some water height, the Considera_Sottospinta flag at 1, and a
        ' section beyond X(1, 1) plus Tolleranza.
        If Hw > 0 Or HwA > 0 Then
            If Considera_Sottospinta = 1 Then
                If XX2_Sez_Ant > X(1, 1) + Tolleranza Then
                    '       in caso essa sia presente a monte
                    CVP = "Sottospinta Idrostatica    "
                    CPS = "Perm. Strutt.      "
                    CC = "Fav  "

                    ' Picks the permanent coefficient by NC, only to show it and to recover the
                    ' unfactored value below; ARW_V already holds the factored force.
                    If NC = 1 Then COEF = A1_1
                    If NC = 2 Then COEF = A2_1
                    If NC = 3 Then COEF = EQU_1
                    If NC > 3 Then COEF = CSI2(1)

                    ' AX_RW is used as the arm as stored, without subtracting the section
                    ' abscissa, and the moment is +FORZA * BRACCIO_x.
                    BRACCIO_x = AX_RW(i, NC)
                    BRACCIO_y = -YYg_Sez_Ant
                    ' Dividing the factored value by COEF recovers the printed magnitude; a zero
                    ' COEF would make PESO non-finite.
                    PESO = ARW_V(i, NC) / COEF
                    FORZA = ARW_V(i, NC)
                    FORZA1 = 0
                    MOM_ORARIO_z = FORZA * BRACCIO_x

                    'Scrive il record
                    risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                    'Aggiorna le grandezze caratteristiche al piede
                    STOT = STOT + FORZA
                    TTOT = TTOT + FORZA1
                    MTOT = MTOT + MOM_ORARIO_z
                End If
            End If
        End If
        ' The downstream water row appears only when the water level HwA lies above the bottom of
        ' the selected section by more than Tolleranza.
        If HwA > Y1_Sez_Ant(i) + Tolleranza Then
            ' The wetted range is rebuilt from section 0 and section i because the thrust block
            ' above may have left other values in ytot_min and ytot_max.
            ytot_min = Y1_Sez_Ant(0) : ytot_max = Y2_Sez_Ant(0)
            If Y1_Sez_Ant(i) < ytot_min Then ytot_min = Y1_Sez_Ant(i)
            If Y2_Sez_Ant(i) > ytot_max Then ytot_max = Y2_Sez_Ant(i)

            ' Ha is the depth at the bottom of the range and Hb the depth at its top, clamped to 0
            ' when the water is below the top.
            Ha = HwA - ytot_min
            Hb = HwA - ytot_max
            If Hb < 0 Then Hb = 0
            Ba = Gw * Ha
            Bb = Gw * Hb
            ' The pressure diagram is split into a rectangle of height Bb and a triangle of height
            ' Ba - Bb, both over the wetted height Ha - Hb.
            Pxx1 = Bb * (Ha - Hb)
            Pxx = (Ba - Bb) * (Ha - Hb) / 2
            Area_Sez_Ant = Pxx1 + Pxx
            ' Xg_Sez_Ant accumulates each part's area times its centroid height relative to
            ' YYg_Sez_Ant. For Gw 10, HwA 3, range 0 to 2 and YYg 1, the parts are 20 and 20, the
            ' sum is 20 * 0 + 20 * (-0.333) = -6.67, and the arm is -0.167.
            Xg_Sez_Ant = Pxx1 * (ytot_min + (Ha - Hb) / 2 - YYg_Sez_Ant)
            Xg_Sez_Ant = Xg_Sez_Ant + Pxx * (ytot_min + (Ha - Hb) / 3 - YYg_Sez_Ant)
            ' Seismic combinations scale both the force and its moment by the same factor, so the
            ' arm is unchanged; NC 4, 6 and 8 reduce them and NC 5, 7 and 9 increase them.
            If NC = 4 Or NC = 6 Then
                Area_Sez_Ant = Area_Sez_Ant * (1 - k_sism_V)
                Xg_Sez_Ant = Xg_Sez_Ant * (1 - k_sism_V)
            End If
            If NC = 5 Or NC = 7 Then
                Area_Sez_Ant = Area_Sez_Ant * (1 + k_sism_V)
                Xg_Sez_Ant = Xg_Sez_Ant * (1 + k_sism_V)
            End If
            If NC = 8 Then
                Area_Sez_Ant = Area_Sez_Ant * (1 - RIB_k_sism_V)
                Xg_Sez_Ant = Xg_Sez_Ant * (1 - RIB_k_sism_V)
            End If
            If NC = 9 Then
                Area_Sez_Ant = Area_Sez_Ant * (1 + RIB_k_sism_V)
                Xg_Sez_Ant = Xg_Sez_Ant * (1 + RIB_k_sism_V)
            End If
            If NC = 1 Then COEF = A1_1
            If NC = 2 Then COEF = A2_1
            If NC = 3 Then COEF = EQU_1

            If NC > 3 Then COEF = CSI2(1)

            CVP = "Spinta IdroSTATICA VALLE   "
            CPS = "Perm. Strutt.      "
            CC = "Fav  "
            '   se essa è posizionata a valle

            BRACCIO_x = X_Sez_Ant(0) - XX2_Sez_Ant
            ' The arm is the moment sum divided by the resultant; a zero wetted height leaves
            ' Area_Sez_Ant at 0 and the arm non-finite.
            BRACCIO_y = Xg_Sez_Ant / Area_Sez_Ant
            PESO = Area_Sez_Ant
            FORZA = 0
            ' The water thrust is horizontal and factored by COEF, so it adds to TTOT and MTOT but
            ' not to STOT.
            FORZA1 = Area_Sez_Ant * COEF
            MOM_ORARIO_z = FORZA1 * BRACCIO_y

            'Scrive il record
            risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
            Nro_righe_scritta += 1
            'Aggiorna le grandezze caratteristiche al piede
            STOT = STOT + FORZA
            TTOT = TTOT + FORZA1
            MTOT = MTOT + MOM_ORARIO_z
        End If

' User-defined forces and couples are collected only inside a box around the front sections,
' widened by 0.01 on each side.
Calcolo_forze_combinate:
        ' CALCOLO LE FORZE-SPINTE-PESI IN CIASCUNA SEZIONE
        Xmin = X_Sez_Ant(0) - 0.01
        Xmax = X_Sez_Ant(N_Sezioni_Ant) + 0.01
        ' The vertical bounds start at 0, so the box always includes y = 0 even when all sections
        ' lie above or below it.
        Ymin = 0 : Ymax = 0
        For i = 0 To N_Sezioni_Ant
            If Y1_Sez_Ant(i) < Ymin Then Ymin = Y1_Sez_Ant(i)
            If Y2_Sez_Ant(i) > Ymax Then Ymax = Y2_Sez_Ant(i)
        Next
        Ymin = Ymin - 0.01
        Ymax = Ymax + 0.01

        ' FX2 and FY2 are reused: for horizontal forces they hold the force and its height, for
        ' vertical forces the force and its abscissa, and for couples only FX2 is used.
        Dim FX2 As Single, FY2 As Single
        '     FORZE ORIZZONTALI
        If Num_FX > 0 Then
            For i = 1 To Num_FX
                ' Horizontal forces are accepted anywhere within the full section range, while
                ' vertical forces and couples below are limited to abscissas up to the section.
                If x_FX(i) >= Xmin And x_FX(i) <= Xmax Then
                    If y_FX(i) >= Ymin And y_FX(i) <= Ymax Then
                        FX2 = FX(i)
                        FY2 = y_FX(i)
                        ' This provisional moment, using the absolute height, only decides which
                        ' coefficient applies. A negative value, or zero with a negative force, is
                        ' Sfav; a positive one is Fav.
                        MOM_ORARIO_z = FX2 * FY2
                        ' For NC 1 to 3 the matched Tipo_Forza entry selects an even coefficient
                        ' when unfavourable and an odd one when favourable. A force of exactly
                        ' zero matches neither test and keeps the A1_6, A2_6 or EQU_6 default.
                        Select Case NC
                            Case 1
                                COEF = A1_6
                                If MOM_ORARIO_z < 0 Or (MOM_ORARIO_z = 0 And FX2 < 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then COEF = A1_2
                                    If Tipo_FX(i) = Tipo_Forza(2) Then COEF = A1_4
                                    If Tipo_FX(i) = Tipo_Forza(3) Then COEF = A1_6
                                    If Tipo_FX(i) = Tipo_Forza(4) Then COEF = A1_8
                                    CC = "Sfav "
                                End If
                                If MOM_ORARIO_z > 0 Or (MOM_ORARIO_z = 0 And FX2 > 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then COEF = A1_1
                                    If Tipo_FX(i) = Tipo_Forza(2) Then COEF = A1_3
                                    If Tipo_FX(i) = Tipo_Forza(3) Then COEF = A1_5
                                    If Tipo_FX(i) = Tipo_Forza(4) Then COEF = A1_7
                                    CC = "Fav  "
                                End If
                            Case 2
                                COEF = A2_6
                                If MOM_ORARIO_z < 0 Or (MOM_ORARIO_z = 0 And FX2 < 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then COEF = A2_2
                                    If Tipo_FX(i) = Tipo_Forza(2) Then COEF = A2_4
                                    If Tipo_FX(i) = Tipo_Forza(3) Then COEF = A2_6
                                    If Tipo_FX(i) = Tipo_Forza(4) Then COEF = A2_8
                                    CC = "Sfav "
                                End If
                                If MOM_ORARIO_z > 0 Or (MOM_ORARIO_z = 0 And FX2 > 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then COEF = A2_1
                                    If Tipo_FX(i) = Tipo_Forza(2) Then COEF = A2_3
                                    If Tipo_FX(i) = Tipo_Forza(3) Then COEF = A2_5
                                    If Tipo_FX(i) = Tipo_Forza(4) Then COEF = A2_7
                                    CC = "Fav  "
                                End If
                            Case 3
                                COEF = EQU_6
                                If MOM_ORARIO_z < 0 Or (MOM_ORARIO_z = 0 And FX2 < 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then COEF = EQU_2
                                    If Tipo_FX(i) = Tipo_Forza(2) Then COEF = EQU_4
                                    If Tipo_FX(i) = Tipo_Forza(3) Then COEF = EQU_6
                                    If Tipo_FX(i) = Tipo_Forza(4) Then COEF = EQU_8
                                    CC = "Sfav "
                                End If
                                If MOM_ORARIO_z > 0 Or (MOM_ORARIO_z = 0 And FX2 > 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then COEF = EQU_1
                                    If Tipo_FX(i) = Tipo_Forza(2) Then COEF = EQU_3
                                    If Tipo_FX(i) = Tipo_Forza(3) Then COEF = EQU_5
                                    If Tipo_FX(i) = Tipo_Forza(4) Then COEF = EQU_7
                                    CC = "Fav  "
                                End If
                            ' Seismic combinations use the force's own Csi2_FX(i), except a
                            ' favourable force of type Tipo_Forza(3), which gets 0; unmatched
                            ' types keep CSI2(3).
                            Case Is > 3
                                COEF = CSI2(3)
                                If MOM_ORARIO_z < 0 Or (MOM_ORARIO_z = 0 And FX2 < 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then COEF = Csi2_FX(i)
                                    If Tipo_FX(i) = Tipo_Forza(2) Then COEF = Csi2_FX(i)
                                    If Tipo_FX(i) = Tipo_Forza(3) Then COEF = Csi2_FX(i)
                                    If Tipo_FX(i) = Tipo_Forza(4) Then COEF = Csi2_FX(i)
                                    CC = "Sfav "
                                End If
                                If MOM_ORARIO_z > 0 Or (MOM_ORARIO_z = 0 And FX2 > 0) Then
                                    If Tipo_FX(i) = Tipo_Forza(1) Then COEF = Csi2_FX(i)
                                    If Tipo_FX(i) = Tipo_Forza(2) Then COEF = Csi2_FX(i)
                                    If Tipo_FX(i) = Tipo_Forza(3) Then COEF = 0
                                    If Tipo_FX(i) = Tipo_Forza(4) Then COEF = Csi2_FX(i)
                                    CC = "Fav  "
                                End If
                        End Select
                        ' The real moment uses the height measured from the section's reference
                        ' point, then gets factored by COEF. For example FX 5 at y 2, with YYg 1
                        ' and COEF 1.5, gives a moment of 7.5.
                        FY2 = y_FX(i) - YYg_Sez_Ant
                        MOM_ORARIO_z = FX2 * FY2
                        '
                        CVP = "Forza orizz. Fx n. " & Format(i, "00") & "      "
                        CPS = Tipo_FX(i)
                        BRACCIO_x = x_FX(i) - XX2_Sez_Ant
                        BRACCIO_y = y_FX(i) - YYg_Sez_Ant
                        PESO = FX2
                        FORZA = 0
                        ' A horizontal force changes only TTOT and MTOT; FORZA stays 0 so STOT is
                        ' untouched.
                        FORZA1 = PESO * COEF
                        MOM_ORARIO_z = MOM_ORARIO_z * COEF

                        'Scrive il record
                        risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                        'Aggiorna le grandezze caratteristiche al piede
                        TTOT = TTOT + FORZA1
                        MTOT = MTOT + MOM_ORARIO_z
                    End If
                End If
            Next i
        End If

        ' CALCOLO LE FORZE VERTICALI
        If Num_FY > 0 Then
            For i = 1 To Num_FY
                ' Vertical forces are taken only up to the section abscissa, since only loads on
                ' the portion before the section act on it.
                If x_FY(i) >= Xmin And x_FY(i) <= XX2_Sez_Ant Then
                    If y_FY(i) >= Ymin And y_FY(i) <= Ymax Then
                        FX2 = FY(i)
                        FY2 = x_FY(i)
                        ' The classifying moment is FY times its absolute abscissa, and the sign
                        ' test is reversed relative to horizontal forces: a positive product, or
                        ' zero with a downward force, is Sfav.
                        MOM_ORARIO_z = FX2 * FY2
                        Select Case NC
                            Case 1
                                COEF = A1_6
                                If MOM_ORARIO_z > 0 Or (MOM_ORARIO_z = 0 And FX2 < 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then COEF = A1_2
                                    If Tipo_FY(i) = Tipo_Forza(2) Then COEF = A1_4
                                    If Tipo_FY(i) = Tipo_Forza(3) Then COEF = A1_6
                                    If Tipo_FY(i) = Tipo_Forza(4) Then COEF = A1_8
                                    CC = "Sfav "
                                End If
                                If MOM_ORARIO_z < 0 Or (MOM_ORARIO_z = 0 And FX2 > 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then COEF = A1_1
                                    If Tipo_FY(i) = Tipo_Forza(2) Then COEF = A1_3
                                    If Tipo_FY(i) = Tipo_Forza(3) Then COEF = A1_5
                                    If Tipo_FY(i) = Tipo_Forza(4) Then COEF = A1_7
                                    CC = "Fav  "
                                End If
                            Case 2
                                COEF = A2_6
                                If MOM_ORARIO_z > 0 Or (MOM_ORARIO_z = 0 And FX2 < 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then COEF = A2_2
                                    If Tipo_FY(i) = Tipo_Forza(2) Then COEF = A2_4
                                    If Tipo_FY(i) = Tipo_Forza(3) Then COEF = A2_6
                                    If Tipo_FY(i) = Tipo_Forza(4) Then COEF = A2_8
                                    CC = "Sfav "
                                End If
                                If MOM_ORARIO_z < 0 Or (MOM_ORARIO_z = 0 And FX2 > 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then COEF = A2_1
                                    If Tipo_FY(i) = Tipo_Forza(2) Then COEF = A2_3
                                    If Tipo_FY(i) = Tipo_Forza(3) Then COEF = A2_5
                                    If Tipo_FY(i) = Tipo_Forza(4) Then COEF = A2_7
                                    CC = "Fav  "
                                End If
                            Case 3
                                COEF = EQU_6
                                If MOM_ORARIO_z > 0 Or (MOM_ORARIO_z = 0 And FX2 < 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then COEF = EQU_2
                                    If Tipo_FY(i) = Tipo_Forza(2) Then COEF = EQU_4
                                    If Tipo_FY(i) = Tipo_Forza(3) Then COEF = EQU_6
                                    If Tipo_FY(i) = Tipo_Forza(4) Then COEF = EQU_8
                                    CC = "Sfav "
                                End If
                                If MOM_ORARIO_z < 0 Or (MOM_ORARIO_z = 0 And FX2 > 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then COEF = EQU_1
                                    If Tipo_FY(i) = Tipo_Forza(2) Then COEF = EQU_3
                                    If Tipo_FY(i) = Tipo_Forza(3) Then COEF = EQU_5
                                    If Tipo_FY(i) = Tipo_Forza(4) Then COEF = EQU_7
                                    CC = "Fav  "
                                End If
                            Case Is > 3
                                COEF = CSI2(3)
                                If MOM_ORARIO_z > 0 Or (MOM_ORARIO_z = 0 And FX2 < 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then COEF = Csi2_FY(i)
                                    If Tipo_FY(i) = Tipo_Forza(2) Then COEF = Csi2_FY(i)
                                    If Tipo_FY(i) = Tipo_Forza(3) Then COEF = Csi2_FY(i)
                                    If Tipo_FY(i) = Tipo_Forza(4) Then COEF = Csi2_FY(i)
                                    CC = "Sfav "
                                End If
                                If MOM_ORARIO_z < 0 Or (MOM_ORARIO_z = 0 And FX2 > 0) Then
                                    If Tipo_FY(i) = Tipo_Forza(1) Then COEF = Csi2_FY(i)
                                    If Tipo_FY(i) = Tipo_Forza(2) Then COEF = Csi2_FY(i)
                                    If Tipo_FY(i) = Tipo_Forza(3) Then COEF = 0
                                    If Tipo_FY(i) = Tipo_Forza(4) Then COEF = Csi2_FY(i)
                                    CC = "Fav  "
                                End If
                        End Select
                        ' The real arm is measured from the section, and the moment follows the
                        ' -force * arm rule. For example FY -10 at x 1 with the section at 2 gives
                        ' -(-10) * (-1) = -10 before COEF.
                        FY2 = x_FY(i) - XX2_Sez_Ant
                        '
                        MOM_ORARIO_z = -FX2 * FY2
                        '
                        CVP = "Forza vertic.Fy n. " & Format(i, "00") & "      "
                        CPS = Tipo_FY(i)
                        BRACCIO_x = x_FY(i) - XX2_Sez_Ant
                        BRACCIO_y = y_FY(i) - YYg_Sez_Ant
                        PESO = FX2
                        FORZA = PESO * COEF
                        FORZA1 = 0
                        MOM_ORARIO_z = MOM_ORARIO_z * COEF

                        'Scrive il record
                        risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, FORZA, FORZA1, BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                        'Aggiorna le grandezze caratteristiche al piede
                        STOT = STOT + FORZA
                        MTOT = MTOT + MOM_ORARIO_z
                    End If
                End If
            Next i
        End If

        '  CALCOLO LE COPPIE
        If Num_Ce > 0 Then
            For i = 1 To Num_Ce
                ' Zero couples are skipped entirely, so they produce no row.
                If Ce(i) = 0 Then GoTo nxt_Ce
                If x_Ce(i) >= Xmin And x_Ce(i) <= XX2_Sez_Ant Then
                    If y_Ce(i) >= Ymin And y_Ce(i) <= Ymax Then
                        ' Couples are classified by their own sign: negative ones are Sfav and
                        ' positive ones Fav, with the same coefficient tables as the forces.
                        FX2 = Ce(i)
                        Select Case NC
                            Case 1
                                COEF = A1_6
                                If FX2 < 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then COEF = A1_2
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then COEF = A1_4
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then COEF = A1_6
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then COEF = A1_8
                                    CC = "Sfav "
                                End If
                                If FX2 > 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then COEF = A1_1
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then COEF = A1_3
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then COEF = A1_5
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then COEF = A1_7
                                    CC = "Fav  "
                                End If
                            Case 2
                                COEF = A2_6
                                If FX2 < 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then COEF = A2_2
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then COEF = A2_4
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then COEF = A2_6
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then COEF = A2_8
                                    CC = "Sfav "
                                End If
                                If FX2 > 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then COEF = A2_1
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then COEF = A2_3
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then COEF = A2_5
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then COEF = A2_7
                                    CC = "Fav  "
                                End If
                            Case 3
                                COEF = EQU_6
                                If FX2 < 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then COEF = EQU_2
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then COEF = EQU_4
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then COEF = EQU_6
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then COEF = EQU_8
                                    CC = "Sfav "
                                End If
                                If FX2 > 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then COEF = EQU_1
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then COEF = EQU_3
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then COEF = EQU_5
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then COEF = EQU_7
                                    CC = "Fav  "
                                End If
                            Case Is > 3
                                COEF = CSI2(3)
                                If FX2 < 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then COEF = Csi2_Ce(i)
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then COEF = Csi2_Ce(i)
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then COEF = Csi2_Ce(i)
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then COEF = Csi2_Ce(i)
                                    CC = "Sfav "
                                End If
                                If FX2 > 0 Then
                                    If Tipo_Ce(i) = Tipo_Forza(1) Then COEF = Csi2_Ce(i)
                                    If Tipo_Ce(i) = Tipo_Forza(2) Then COEF = Csi2_Ce(i)
                                    If Tipo_Ce(i) = Tipo_Forza(3) Then COEF = 0
                                    If Tipo_Ce(i) = Tipo_Forza(4) Then COEF = Csi2_Ce(i)
                                    CC = "Fav  "
                                End If
                        End Select
                        ' The factored couple goes straight into the moment column; it has no
                        ' force components and no arm effect.
                        FX2 = FX2 * COEF
                        CVP = "Coppia       Ce n. " & Format(i, "00") & "      "
                        CPS = Tipo_Ce(i)
                        BRACCIO_x = x_Ce(i) - XX2_Sez_Ant
                        BRACCIO_y = y_Ce(i) - YYg_Sez_Ant
                        PESO = Ce(i)
                        FORZA = 0
                        FORZA1 = 0
                        ' Putting FORZA and FORZA1 in parentheses passes them as evaluated
                        ' expressions, so even a ByRef parameter in Scrivi_Record1 cannot change
                        ' the locals.
                        MOM_ORARIO_z = FX2

                        'Scrive il record
                        risultato = risultato & Scrivi_Record1(CVP, CPS, CC, PESO, COEF, (FORZA), (FORZA1), BRACCIO_x, BRACCIO_y, MOM_ORARIO_z)
                        'Aggiorna le grandezze caratteristiche al piede
                        MTOT = MTOT + MOM_ORARIO_z
                    End If
                End If
nxt_Ce:
            Next i
        End If


        ' The totals row puts STOT, TTOT and MTOT under their columns, separated by fixed-width
        ' padding.
        risultato = risultato & "===============================================================================================================" & vbCrLf
        risultato = risultato & "Totali:                                                           "
        ' Format uses the current culture's decimal separator, so each number is left-padded to
        ' its width and the third character from the end is forced to a dot. For example "-12,50"
        ' becomes "    -12.50".
        C = Format(STOT, "######0.00")
        If Len(C) < 10 Then C = StrDup(10 - Len(C), " ") & C
        Mid(C, Len(C) - 2, 1) = "."
        risultato = risultato & C

        ' TTOT uses a 9-character field instead of 10 so it lines up with the narrower Fh column.
        C = Format(TTOT, "#####0.00")
        If Len(C) < 9 Then C = StrDup(9 - Len(C), " ") & C
        Mid(C, Len(C) - 2, 1) = "."
        risultato = risultato & C

        ' These spaces skip the x and y columns so the moment lands under M.
        risultato = risultato & "              "

        C = Format(MTOT, "######0.00")
        If Len(C) < 10 Then C = StrDup(10 - Len(C), " ") & C
        Mid(C, Len(C) - 2, 1) = "."
        risultato = risultato & C
        risultato = risultato & vbCrLf

        ' The moment is formatted again for the summary line, this time with a unit suffix chosen
        ' by Units.
        C = Format(MTOT, "######0.00")
        If Len(C) < 10 Then C = StrDup(10 - Len(C), " ") & C
        Mid(C, Len(C) - 2, 1) = "."

        If Units = 3 Then C = C & "   kNm"
        If Units = 2 Then C = C & "   kgm"
        If Units = 1 Then C = C & "    tm"

        risultato = risultato & "Momento Flettente:  M =  " & C
        ' A moment of exactly 0 is reported with the ">0" wording.
        If MTOT >= 0 Then
            risultato = risultato & " (>0 ribalta verso l'alto)" & vbCrLf
        End If
        If MTOT < 0 Then
            risultato = risultato & " (<0 ribalta verso il basso)" & vbCrLf
        End If

        C = Format(TTOT, "######0.00")
        If Len(C) < 10 Then C = StrDup(10 - Len(C), " ") & C
        Mid(C, Len(C) - 2, 1) = "."
        If Units = 3 Then C = C & "   kN"
        If Units = 2 Then C = C & "   kg"
        If Units = 1 Then C = C & "    t"
        ' TTOT, the sum of horizontal components, is printed as the axial force N; positive is
        ' labelled compression.
        risultato = risultato & "Forza Assiale:      N =  " & C
        If TTOT >= 0 Then
            risultato = risultato & "  (>0 compressione)" & vbCrLf
        End If
        If TTOT < 0 Then
            risultato = risultato & "  (<0 trazione)" & vbCrLf
        End If

        C = Format(STOT, "######0.00")
        If Len(C) < 10 Then C = StrDup(10 - Len(C), " ") & C
        Mid(C, Len(C) - 2, 1) = "."
        If Units = 3 Then C = C & "   kN"
        If Units = 2 Then C = C & "   kg"
        If Units = 1 Then C = C & "    t"
        ' STOT, the sum of vertical components, is printed as the shear force T; positive means
        ' upward.
        risultato = risultato & "Forza di Taglio:    T =  " & C
        If STOT >= 0 Then
            risultato = risultato & "  (>0 verso l'alto)" & vbCrLf
        End If
        If STOT < 0 Then
            risultato = risultato & "  (<0 verso il basso)" & vbCrLf
        End If

        ' Returns the whole table, including the header, every row and the three summary lines, as
        ' a single string with CRLF line breaks.
        Return risultato
    End Function

End Module
