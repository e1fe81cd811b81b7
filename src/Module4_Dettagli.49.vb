' Builds a fixed-width text report of the overturning moment about the centre (X_Centro, Y_Centro)
' of curve (i, j), and stores the four partial sums in the module-level Mrib_1 to Mrib_4. Rows are
' written in four groups in a fixed order: slice strips, surface surcharge on slices, wall
' materials with soil and surcharge on the wall, and the FX, FY and Ce entries. Each row's Fv*dx +
' Fh*dy is added to a running sum, which is written as a SOMMA line and copied into Mr_1 to Mr_4.
' The seismic factors kV and kH are set once from NC and applied to each row of the first three
' groups. Numeric fields are left-padded to fixed widths and get a forced dot separator so the
' columns line up. GoTo jumps skip the surcharge table when Sovra is 0 and the external-action
' table when all of Num_FX, Num_FY and Num_Ce are 0, which leaves Mr_2 or Mr_4 at zero.
Option Explicit On
Partial Module Module4_Dettagli

    ''' <summary>
    ''' Returns the whole report as one string, grown by appending to the function name. i and j
    ''' select the curve whose centre is the pivot for every lever arm. NC is passed into the load
    ''' arrays and picks the factor set for FX, FY and Ce. As a side effect the call overwrites
    ''' Mrib_1 to Mrib_4.
    ''' </summary>
    Function Scrivi_MRIB(ByVal i As Int32, ByVal j As Int32, ByVal NC As Integer) As String
        Dim RigaSx, RigaDx As String
        Dim kV, kH As Single

        ' kV and kH start from the module-level values and are adjusted by NC just below. Both
        ' then stay fixed for the whole report, so every kv and kh column shows the same number.
        kV = kV_GSTAB
        kH = kH_GSTAB
        ' Both statements after Then belong to the single-line If. For NC below 4 both factors
        ' become 0, so Fv equals the weight and Fh is 0 in every row of the first three groups;
        ' for example, a 20 t strip gives Fv = 20 and Fh = 0.
        If NC < 4 Then kV = 0 : kH = 0
        ' For NC equal to 4 or 6 the vertical factor is negated. Fv = W*(1 + kV) then becomes W*(1
        ' - kV_GSTAB); for example, W = 100 and kV_GSTAB = 0.05 give Fv = 95 instead of 105.
        If NC = 4 Or NC = 6 Then kV = -kV

        ' The report starts as an empty string. The banner and legend lines are fixed text that
        ' does not depend on any input.
        Scrivi_MRIB = ""
        Scrivi_MRIB += "===================================================================" & vbCrLf
        Scrivi_MRIB += "             DETTAGLIO CALCOLO FATTORE DI SICUREZZA                " & vbCrLf
        Scrivi_MRIB += "===================================================================" & vbCrLf
        Scrivi_MRIB += vbCrLf
        Scrivi_MRIB += vbCrLf

        Scrivi_MRIB += "CALCOLO MOMENTO RIBALTANTE" & vbCrLf
        Scrivi_MRIB += "=====================================================================" & vbCrLf
        Scrivi_MRIB += vbCrLf
        Scrivi_MRIB += vbCrLf
        Scrivi_MRIB += "PESI PROPRI DEI CONCI DI SUDDIVISIONE DELLA MASSA SCIVOLANTE" & vbCrLf
        Scrivi_MRIB += "-------------------------------------------------------------------" & vbCrLf
        Scrivi_MRIB += "Legenda:" & vbCrLf
        Scrivi_MRIB += " TR    = Tratto di suddivisione verticale del concio" & vbCrLf
        Scrivi_MRIB += " xg    = Ascissa baricentro tratto" & vbCrLf
        Scrivi_MRIB += " yg    = Ordin.  baricentro tratto" & vbCrLf
        Scrivi_MRIB += " kv    = Coeff. sism. verticale" & vbCrLf
        Scrivi_MRIB += " kh    = Coeff. sism. orizzontale" & vbCrLf
        Scrivi_MRIB += " Fv    = Componente verticale" & vbCrLf
        Scrivi_MRIB += " Fh    = Componente orizzontale" & vbCrLf
        Scrivi_MRIB += " dx    = distanza orizz.  di Fv dal centro curva" & vbCrLf
        Scrivi_MRIB += " dy    = distanza vertic. di Fh dal centro curva" & vbCrLf
        Scrivi_MRIB += " Mrib  = Momento (Azione) Ribaltante rispetto al centro della curva" & vbCrLf
        Scrivi_MRIB += " Mrib  = Fv*dx + Fh*dy" & vbCrLf
        Scrivi_MRIB += vbCrLf
        Scrivi_MRIB += "Concio  TR      Xg       Yg      Peso      kv       kh       Fv       dx       Fh       dy     Mrib " & vbCrLf
        ' Only Units 1, 2 and 3 produce a unit row; any other value leaves the column headings
        ' without units. The same three-way choice recurs in each table and on the final total
        ' line.
        If Units = 1 Then
            Scrivi_MRIB += "  n.    n.      [m]      [m]      [t]      [-]      [-]      [t]      [m]      [t]      [m]     [tm]" & vbCrLf
        End If
        If Units = 2 Then
            Scrivi_MRIB += "  n.    n.      [m]      [m]     [kg]      [-]      [-]     [kg]      [m]     [kg]      [m]    [kgm]" & vbCrLf
        End If
        If Units = 3 Then
            Scrivi_MRIB += "  n.    n.      [m]      [m]     [kN]      [-]      [-]     [kN]      [m]     [kN]      [m]    [kNm]" & vbCrLf
        End If
        Scrivi_MRIB += "----------------------------------------------------------------------------------------------------" & vbCrLf

        ' Fh, Fv and m are reused by every row of every group. In each row m is first assigned
        ' Fv*dx and only then incremented by Fh*dy, so that order must be kept. Otherwise the
        ' previous row's moment would leak into the next one.
        Dim Fh, Fv, m, Mr_tot As Single
        Mr_tot = 0
        ' Mrib_Conci is the running sum of the current group. It is reset to 0 at the start of the
        ' surcharge, wall and external-action groups, and copied into one of Mr_1 to Mr_4 after
        ' each SOMMA line.
        Dim Mrib_Conci As Single
        Mrib_Conci = 0
        Dim X, Y As Single
        ' Slices run from 1 to NCONCI(i, j), and strips from 1 to Ntratti_Concio for each slice.
        ' With zero slices or zero strips the loops do not run and Mr_1 stays 0.
        For i_concio = 1 To NCONCI(i, j)
            For j_tratto = 1 To Ntratti_Concio(i, j, i_concio)

                ' Each row begins with the slice number as three digits after a space and the
                ' strip number as two digits after four spaces; slice 7, strip 3 gives " 007
                ' 03".
                RigaDx = Format(i_concio, " 000")
                RigaDx += Format(j_tratto, "    00")
                Scrivi_MRIB += RigaDx

                'Ascissa XG del baricentro del tratto j del concio i
                RigaDx = Format(XG_Tratto(i, j, i_concio, j_tratto), "#####0.00")
                ' Format follows the current culture and may return fewer characters than the
                ' column holds. Left padding to 9 characters right-aligns the value. A value that
                ' needs more than 9 characters is left unpadded and widens its row.
                If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                ' With a two-decimal pattern the decimal separator is always three characters from
                ' the end. Overwriting it with a dot gives dot output even under a comma culture;
                ' for example, 12.5 formats as "12,50", is padded to "    12,50" and becomes "
                ' 12.50".
                Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                Scrivi_MRIB += RigaDx

                'Ordinata YG del baricentro del tratto j del concio i
                RigaDx = Format(YG_Tratto(i, j, i_concio, j_tratto), "#####0.00")
                If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                Scrivi_MRIB += RigaDx

                'Peso proprio del tratto j del concio i 
                RigaDx = Format(Peso_Tratto(i, j, i_concio, j_tratto), "#####0.00")
                If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                Scrivi_MRIB += RigaDx

                'Coefficiente sismico verticale
                RigaDx = Format(kV, "###0.0000")
                If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                ' With the four-decimal pattern the separator sits five characters from the end,
                ' hence Len - 4. For example, kV = -0.05 formats as "-0,0500", is padded to "
                ' -0,0500" and becomes "  -0.0500".
                Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."
                Scrivi_MRIB += RigaDx

                'Coefficiente sismico orizzontale
                RigaDx = Format(kH, "###0.0000")
                If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."
                Scrivi_MRIB += RigaDx

                'Calcolo della componente verticale Fv del peso del tratto j del concio i 
                Fv = Peso_Tratto(i, j, i_concio, j_tratto) * (1 + kV)
                RigaDx = Format(Fv, "#####0.00")
                If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                Scrivi_MRIB += RigaDx

                'Calcolo della distanza orizzontale dal centro di Fv 
                X = XG_Tratto(i, j, i_concio, j_tratto) - X_Centro(i, j)

                'Calcolo del momento ribaltante del tratto j del concio i per effetto della componente verticale del peso (Fv)
                m = Fv * X


                ' Before this field is written, X = XG - X_Centro is computed and m is set to
                ' Fv*X, so m holds only the vertical term here. For example, Fv = 10 at XG = 5
                ' with X_Centro = 2 gives X = 3 and m = 30.
                RigaDx = Format(X, "#####0.00")
                If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                Scrivi_MRIB += RigaDx

                'Calcolo della componente orizzontale Fh del peso del tratto j del concio i 
                Fh = Peso_Tratto(i, j, i_concio, j_tratto) * kH
                ' Fh = W*kH is zero whenever kH is zero. For NC below 4 this column and the Fh*dy
                ' term therefore vanish.
                RigaDx = Format(Fh, "#####0.00")
                If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                Scrivi_MRIB += RigaDx

                'Calcolo della distanza verticale dal centro di Fh 
                Y = Y_Centro(i, j) - YG_Tratto(i, j, i_concio, j_tratto)

                'Calcolo del momento ribaltante del tratto j del concio i per effetto della componente orizzontale del peso (Fh)
                m = m + Fh * Y

                ' Y is measured as Y_Centro - YG, so it is positive for strips below the centre,
                ' and m now holds the full strip moment. Continuing the example, Fh = 2 with the
                ' centroid 4 below the centre gives m = 30 + 2*4 = 38.
                RigaDx = Format(Y, "#####0.00")
                If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                Scrivi_MRIB += RigaDx

                ' The moment field uses the same 9-character layout as the other columns.
                RigaDx = Format(m, "#####0.00")
                If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                ' When Versione_DEMO is 1, the value is replaced by a dash of the same 9-character
                ' width. The layout is kept while the number is hidden, and the running sum still
                ' receives the real m.
                If Versione_DEMO = 1 Then RigaDx = "      -  "
                Scrivi_MRIB += RigaDx

                ' Each strip row ends with CRLF. Its m is then added to Mrib_Conci, whose final
                ' value becomes Mr_1.
                Scrivi_MRIB += vbCrLf

                'Sommatoria dei momenti ribaltanti dei tratti del concio 
                Mrib_Conci += m

            Next j_tratto
        Next i_concio

        ' The SOMMA text is padded with spaces so the total falls under the Mrib column. Widening
        ' any field in the row format requires lengthening this padding as well.
        Scrivi_MRIB += "----------------------------------------------------------------------------------------------------" & vbCrLf
        Scrivi_MRIB += "SOMMA:                                                                                     "

        'Sommatoria dei momenti ribaltanti dei tratti del concio 
        RigaDx = Format(Mrib_Conci, "#####0.00")
        ' The slice total is formatted after the loop, so it includes every strip, including those
        ' whose row values were masked in demo mode.
        If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        If Versione_DEMO = 1 Then RigaDx = "      -  "
        Scrivi_MRIB += RigaDx

        Scrivi_MRIB += vbCrLf

        ' Mr_1 to Mr_4 are locals that default to 0. A group skipped by GoTo therefore contributes
        ' nothing to the total and prints 0.00 in the summary.
        Dim Mr_1, Mr_2, Mr_3, Mr_4 As Single

        ' Mr_1 is captured here because Mrib_Conci is reset when the next table starts.
        Mr_1 = Mrib_Conci

        ' Without a surface surcharge (Sovra = 0) the whole slice-surcharge table is skipped and
        ' Mr_2 stays 0. The jump lands just before the wall table.
        If Sovra = 0 Then GoTo 398
        Scrivi_MRIB += vbCrLf
        Scrivi_MRIB += vbCrLf
        Scrivi_MRIB += "SOVRACCARICO SULLA SUPERFICIE" & vbCrLf
        Scrivi_MRIB += "-------------------------------------------------------------------" & vbCrLf
        Scrivi_MRIB += "Legenda:" & vbCrLf
        Scrivi_MRIB += " DX    = larghezza del concio" & vbCrLf
        Scrivi_MRIB += " Q     = q*DX  sovraccarico complessivo" & vbCrLf
        Scrivi_MRIB += " kv    = Coeff. sism. verticale" & vbCrLf
        Scrivi_MRIB += " kh    = Coeff. sism. orizzontale" & vbCrLf
        Scrivi_MRIB += " Fv    = Componente verticale" & vbCrLf
        Scrivi_MRIB += " Fh    = Componente orizzontale" & vbCrLf
        Scrivi_MRIB += " dx    = distanza orizz.  di Fv dal centro curva" & vbCrLf
        Scrivi_MRIB += " dy    = distanza vertic. di Fh dal centro curva" & vbCrLf
        Scrivi_MRIB += " Mrib  = Momento (Azione) Ribaltante rispetto al centro della curva" & vbCrLf
        Scrivi_MRIB += " Mrib  = Fv*dx + Fh*dy" & vbCrLf
        Scrivi_MRIB += vbCrLf
        ' This table has no strip column; each row covers a whole slice.
        Scrivi_MRIB += "Concio      DX       Q        kv       kh       Fv       dx       Fh       dy     Mrib " & vbCrLf
        If Units = 1 Then
            Scrivi_MRIB += "  n.        [m]      [t]      [-]      [-]      [t]      [m]      [t]      [m]     [tm]" & vbCrLf
        End If
        If Units = 2 Then
            Scrivi_MRIB += "  n.        [m]     [kg]      [-]      [-]     [kg]      [m]     [kg]      [m]    [kgm]" & vbCrLf
        End If
        If Units = 3 Then
            Scrivi_MRIB += "  n.        [m]     [kN]      [-]      [-]     [kN]      [m]     [kN]      [m]    [kNm]" & vbCrLf
        End If
        Scrivi_MRIB += "---------------------------------------------------------------------------------------" & vbCrLf

        ' Reset so that this table sums only its own rows; Mr_1 already holds the previous total.
        Mrib_Conci = 0
        ' The loop visits every slice but writes rows only for the slices that pass the position
        ' test below.
        For i_concio = 1 To NCONCI(i, j)
            ' A slice gets a row only when its left edge XCONCI(i, j, i_concio - 1) lies at or
            ' right of x2_Segm(N_Segmenti) within Tolleranza; other slices jump to Next. For
            ' example, with the segment end at 10 and Tolleranza = 0.01, a slice starting at 9.995
            ' is included and one starting at 9.5 is skipped. The first slice reads XCONCI at
            ' index 0.
            If XCONCI(i, j, i_concio - 1) < x2_Segm(N_Segmenti) - Tolleranza Then GoTo 388
            Dim DX As Single
            RigaDx = Format(i_concio, " 000")
            Scrivi_MRIB += RigaDx

            'Larghezza del concio
            DX = XCONCI(i, j, i_concio) - XCONCI(i, j, i_concio - 1)
            ' The slice width is the right edge minus the left edge, written in an 11-character
            ' column; edges at 12.0 and 13.5 give 1.50.
            RigaDx = Format(DX, "#######0.00")
            If Len(RigaDx) < 11 Then RigaDx = StrDup(11 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            'Sovraccarico verticale x la larghezza DX del concio
            RigaDx = Format(Q_Conci(i, j, i_concio, NC), "#####0.00")
            ' Q_Conci(i, j, i_concio, NC) is printed as the total surcharge on the slice. The same
            ' value is the load for both components below.
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            'Coefficiente sismico verticale
            RigaDx = Format(kV, "###0.0000")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."
            Scrivi_MRIB += RigaDx

            'Coefficiente sismico orizzontale
            RigaDx = Format(kH, "###0.0000")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."

            Scrivi_MRIB += RigaDx
            'Calcolo della componente verticale Fv 
            Fv = Q_Conci(i, j, i_concio, NC) * (1 + kV)

            'Scrittura della componente verticale Fv  
            RigaDx = Format(Fv, "#####0.00")
            ' Fv = Q*(1 + kV) applies the same rule as the strip rows, here to the slice
            ' surcharge.
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx


            'Calcolo della distanza orizzontale dal centro di Fv 
            'Applicata al punto medio del tratto considerato

            X = (XCONCI(i, j, i_concio - 1) + XCONCI(i, j, i_concio)) / 2 - X_Centro(i, j)

            'Calcolo del momento ribaltante del concio per effetto della componente verticale (Fv)
            m = Fv * X

            'Scrittura della distanza orizzontale dal centro di Fv
            RigaDx = Format(X, "#####0.00")
            ' The vertical component acts at the slice's horizontal midpoint, so dx = (left +
            ' right)/2 - X_Centro. For example, edges at 12 and 14 with X_Centro = 10 give dx = 3
            ' and m = 3*Fv.
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            'Calcolo della componente orizzontale Fh
            Fh = Q_Conci(i, j, i_concio, NC) * kH

            'Scrittura della componente orizzontale Fh  
            RigaDx = Format(Fh, "#####0.00")
            ' Fh = Q*kH, which is zero whenever kH is zero.
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            'Calcolo della distanza verticale dal centro di Fh 
            Y = Y_Centro(i, j) - (Y2CONCI(i, j, i_concio) + Y2CONCI(i, j, i_concio - 1)) / 2

            'Calcolo del momento ribaltante del concio per effetto della componente orizzontale (Fh)
            m = m + Fh * Y

            'Scrittura della distanza verticale dal centro di Fh e del momento parziale
            RigaDx = Format(Y, "#####0.00")
            ' dy is Y_Centro minus the mean of Y2CONCI at the two slice edges. It is positive when
            ' that mean point lies below the centre, and m then holds Fv*dx + Fh*dy for the slice.
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            RigaDx = Format(m, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            ' Demo mode hides the slice moment in the same way as in the strip table.
            If Versione_DEMO = 1 Then RigaDx = "      -  "
            Scrivi_MRIB += RigaDx

            Scrivi_MRIB += vbCrLf

            ' Only slices that passed the position test reach this line, so skipped slices add
            ' nothing to Mr_2.
            Mrib_Conci += m
388:
        Next

        ' The surcharge SOMMA padding is shorter than in the first table because this table has
        ' fewer columns.
        Scrivi_MRIB += "---------------------------------------------------------------------------------------" & vbCrLf
        Scrivi_MRIB += "SOMMA:                                                                        "
        RigaDx = Format(Mrib_Conci, "#####0.00")
        If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        If Versione_DEMO = 1 Then RigaDx = "      -  "
        Scrivi_MRIB += RigaDx

        Scrivi_MRIB += vbCrLf

        ' Mr_2 is assigned only on this path. When the table is skipped it keeps its default of 0.
        Mr_2 = Mrib_Conci
398:

        ' Label 398 lands just above, so the wall table is written whether or not the surcharge
        ' table was.
        Scrivi_MRIB += vbCrLf
        Scrivi_MRIB += vbCrLf


        Scrivi_MRIB += "PESI PROPRI MURO, TERRENO SU MURO ED EVENTUALE SOVRACCARICO SU MURO" & vbCrLf
        Scrivi_MRIB += "-------------------------------------------------------------------" & vbCrLf
        Scrivi_MRIB += "Legenda:" & vbCrLf
        Scrivi_MRIB += " F     = Valore dell'azione" & vbCrLf
        Scrivi_MRIB += " kv    = Coeff. sism. verticale" & vbCrLf
        Scrivi_MRIB += " kh    = Coeff. sism. orizzontale" & vbCrLf
        Scrivi_MRIB += " Fv    = Componente verticale" & vbCrLf
        Scrivi_MRIB += " Fh    = Componente orizzontale" & vbCrLf
        Scrivi_MRIB += " dx    = distanza orizz.  di Fv dal centro curva" & vbCrLf
        Scrivi_MRIB += " dy    = distanza vertic. di Fh dal centro curva" & vbCrLf
        Scrivi_MRIB += " Mrib  = Momento (Azione) Ribaltante rispetto al centro della curva" & vbCrLf
        Scrivi_MRIB += " Mrib  = Fv*dx + Fh*dy" & vbCrLf
        Scrivi_MRIB += vbCrLf
        ' In this table each row label is 25 characters wide and the F column is 10 characters,
        ' one more than the 9-character fields that follow.
        Scrivi_MRIB += "                                 F        kv       kh      Fv       dx       Fh       dy      Mrib " & vbCrLf
        If Units = 1 Then
            Scrivi_MRIB += "Componente                      [t]      [-]      [-]      [t]      [m]      [t]      [m]     [tm] " & vbCrLf
        End If
        If Units = 2 Then
            Scrivi_MRIB += "Componente                     [kg]      [-]      [-]     [kg]      [m]     [kg]      [m]    [kgm] " & vbCrLf
        End If
        If Units = 3 Then
            Scrivi_MRIB += "Componente                     [kN]      [-]      [-]     [kN]      [m]     [kN]      [m]    [kNm] " & vbCrLf
        End If
        Scrivi_MRIB += "---------------------------------------------------------------------------------------------------" & vbCrLf
        ' This group sums wall materials, rear soil areas, optional front soil areas and the
        ' surcharge on the wall into a single total, Mr_3.
        Mrib_Conci = 0
        ' One row per material, from 1 to Nummat; Xg_mat and Yg_mat give the point where both
        ' components act.
        For i_muro = 1 To Nummat
            ' The label is 25 characters as long as the material number has two digits, which
            ' keeps the F column aligned with the rows that follow.
            RigaSx = "Muro:           Mat. n." & Format(i_muro, "00")
            Scrivi_MRIB += RigaSx

            ' Calcolo del peso proprio del muro i-esimo 
            Fv = P_Muro(i, j, i_muro, NC)

            'Scrittura peso proprio del muro 
            RigaDx = Format(Fv, "######0.00")
            ' Fv temporarily holds the unfactored P_Muro for the F column. It is overwritten with
            ' the factored value a few steps below.
            If Len(RigaDx) < 10 Then RigaDx = StrDup(10 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            'Coefficiente sismico verticale
            RigaDx = Format(kV, "###0.0000")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."
            Scrivi_MRIB += RigaDx

            'Coefficiente sismico orizzontale
            RigaDx = Format(kH, "###0.0000")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."

            Scrivi_MRIB += RigaDx

            ' The factored vertical component uses the same rule as the slices: P*(1 + kV).
            Fv = P_Muro(i, j, i_muro, NC) * (1 + kV)

            RigaDx = Format(Fv, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            ' dx = Xg_mat - X_Centro. m is restarted from Fv*dx for each material, discarding the
            ' previous row's value.
            X = Xg_mat(i_muro) - X_Centro(i, j)

            m = Fv * X

            RigaDx = Format(X, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            ' Fh = P*kH acts at the material centroid.
            Fh = P_Muro(i, j, i_muro, NC) * kH

            RigaDx = Format(Fh, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            ' dy = Y_Centro - Yg_mat. With kH > 0, a centroid below the centre adds a positive
            ' Fh*dy.
            Y = Y_Centro(i, j) - Yg_mat(i_muro)

            m += Fh * Y

            RigaDx = Format(Y, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            RigaDx = Format(m, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            If Versione_DEMO = 1 Then RigaDx = "      -  "
            Scrivi_MRIB += RigaDx

            Scrivi_MRIB += vbCrLf

            ' Each material moment goes into the same Mrib_Conci that later receives the soil and
            ' surcharge rows.
            Mrib_Conci += m

        Next

        ' Rear soil areas, Massa_Terreno from 1 to Num_Aree_Terreno, are handled like the
        ' materials but use their own centroids. The loop reuses i_muro as its counter.
        For i_muro = 1 To Num_Aree_Terreno

            RigaSx = "Terr. su muro:  Area n." & Format(i_muro, "00")
            Scrivi_MRIB += RigaSx

            'Calcolo della risultante F_Y 
            Fv = Massa_Terreno(i_muro)

            'Scrittura della forza F_Y 
            RigaDx = Format(Fv, "######0.00")
            ' The raw soil value fills the 10-character F column before Fv is replaced by the
            ' factored value.
            If Len(RigaDx) < 10 Then RigaDx = StrDup(10 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            'Coefficiente sismico verticale
            RigaDx = Format(kV, "###0.0000")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."
            Scrivi_MRIB += RigaDx

            'Coefficiente sismico orizzontale
            RigaDx = Format(kH, "###0.0000")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."

            Scrivi_MRIB += RigaDx

            ' The factored vertical component of the soil area is W*(1 + kV).
            Fv = Massa_Terreno(i_muro) * (1 + kV)

            RigaDx = Format(Fv, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            ' dx is measured from the soil-area centroid; Xg_massa_Terreno = 6 with X_Centro = 4
            ' gives dx = 2.
            X = Xg_massa_Terreno(i_muro) - X_Centro(i, j)

            m = Fv * X

            RigaDx = Format(X, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            ' Fh = W*kH for the soil area.
            Fh = Massa_Terreno(i_muro) * kH

            RigaDx = Format(Fh, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            ' dy uses Yg_Massa_Terreno, and the row moment is completed as Fv*dx + Fh*dy.
            Y = Y_Centro(i, j) - Yg_Massa_Terreno(i_muro)

            m += Fh * Y

            RigaDx = Format(Y, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            RigaDx = Format(m, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            If Versione_DEMO = 1 Then RigaDx = "      -  "
            Scrivi_MRIB += RigaDx

            Scrivi_MRIB += vbCrLf

            ' Soil moments add to the same group sum as the materials.
            Mrib_Conci += m

        Next

        ' Front soil areas are included only when both Considera_Terreno_Anteriore and
        ' Considera_Terreno_Su_Fondazione are True. Otherwise the jump to label 399 skips only
        ' this loop, and control still reaches the wall-surcharge check.
        If Considera_Terreno_Anteriore = False Then GoTo 399
        If Considera_Terreno_Su_Fondazione = False Then GoTo 399

        ' The counter restarts at 1 for the front areas; only the printed area number is offset.
        For i_muro = 1 To Num_Aree_TerrenoA

            ' Front areas are numbered after the rear ones so the Area column keeps counting; with
            ' Num_Aree_Terreno = 3, the first front area prints as "Area n.04".
            RigaSx = "Terr. su muro:  Area n." & Format(i_muro + Num_Aree_Terreno, "00")
            Scrivi_MRIB += RigaSx

            'Calcolo della risultante F_Y 
            Fv = Massa_TerrenoA(i_muro)

            'Scrittura della forza F_Y 
            RigaDx = Format(Fv, "######0.00")
            If Len(RigaDx) < 10 Then RigaDx = StrDup(10 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            'Coefficiente sismico verticale
            RigaDx = Format(kV, "###0.0000")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."
            Scrivi_MRIB += RigaDx

            'Coefficiente sismico orizzontale
            RigaDx = Format(kH, "###0.0000")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."

            Scrivi_MRIB += RigaDx

            ' These rows use the same factoring and lever-arm rules as the rear areas, applied to
            ' Massa_TerrenoA and its centroid arrays.
            Fv = Massa_TerrenoA(i_muro) * (1 + kV)

            RigaDx = Format(Fv, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            ' dx = Xg_massa_TerrenoA - X_Centro, which starts m for the front area.
            X = Xg_massa_TerrenoA(i_muro) - X_Centro(i, j)

            m = Fv * X

            RigaDx = Format(X, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            Fh = Massa_TerrenoA(i_muro) * kH

            RigaDx = Format(Fh, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            ' dy = Y_Centro - Yg_Massa_TerrenoA completes the front-area moment.
            Y = Y_Centro(i, j) - Yg_Massa_TerrenoA(i_muro)

            m += Fh * Y

            RigaDx = Format(Y, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            RigaDx = Format(m, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            If Versione_DEMO = 1 Then RigaDx = "      -  "
            Scrivi_MRIB += RigaDx

            Scrivi_MRIB += vbCrLf

            ' Front-area moments add to the same group sum, Mr_3.
            Mrib_Conci += m

        Next
399:

        ' The wall-surcharge rows exist only when Sovra is not 0; otherwise control goes straight
        ' to the group total at label 397.
        If Sovra = 0 Then GoTo 397
        'Peso proprio dei terreni su muro in trapezio (sovraccarico a p.c.)  

        Dim x_SX, x_DX As Single
        ' The loaded strip on the wall runs from the left end of the last layer,
        ' Estremo_SX_Strato(Numstrati), to the end of the last segment.
        x_SX = Estremo_SX_Strato(Numstrati).X
        x_DX = x2_Segm(N_Segmenti)
        ' A strip narrower than Tolleranza produces no row; for example, x_SX = 5.000 and x_DX =
        ' 5.004 with Tolleranza = 0.01 count as one point.
        If System.Math.Abs(x_SX - x_DX) <= Tolleranza Then GoTo 397
        ' One row is written below if the strip starts at or right of the centre, or ends at or
        ' left of it, within Tolleranza. Otherwise it straddles the centre and control jumps to
        ' label 390, where the strip is split in two. For example, with X_Centro = 4, the strip 2
        ' to 6 jumps, while 5 to 8 gives one row.
        If Not (x_SX >= X_Centro(i, j) - Tolleranza Or x_DX <= X_Centro(i, j) + Tolleranza) Then GoTo 390

        ' The single row acts at the strip midpoint; x_SX = 5, x_DX = 8 and X_Centro = 4 give dx =
        ' 2.5.
        X = (x_DX + x_SX) / 2 - X_Centro(i, j)
        ' Its dy uses the mean of the two end elevations; ends at 10 and 12 with Y_Centro = 20
        ' give dy = 9.
        Y = Y_Centro(i, j) - (Estremo_SX_Strato(Numstrati).Y + y2_Segm(N_Segmenti)) / 2

        ' The label is 25 characters long so the F column lines up with the material and soil
        ' rows.
        RigaSx = "Sovracc. su muro:        "
        Scrivi_MRIB += RigaSx

        ' Calcolo del peso proprio del Sovraccarico 
        Fv = Q1_Muro(i, j, NC)

        'Scrittura peso proprio del Sovraccarico
        RigaDx = Format(Fv, "######0.00")
        ' In this case the whole strip is loaded with Q1_Muro(i, j, NC).
        If Len(RigaDx) < 10 Then RigaDx = StrDup(10 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        Scrivi_MRIB += RigaDx

        'Coefficiente sismico verticale
        RigaDx = Format(kV, "###0.0000")
        If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."
        Scrivi_MRIB += RigaDx

        'Coefficiente sismico orizzontale
        RigaDx = Format(kH, "###0.0000")
        If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."
        Scrivi_MRIB += RigaDx

        ' The factored vertical component is Q1_Muro*(1 + kV).
        Fv = Q1_Muro(i, j, NC) * (1 + kV)

        RigaDx = Format(Fv, "#####0.00")
        If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        Scrivi_MRIB += RigaDx

        ' X and Y keep the midpoint offsets computed before the label was written.
        X = X

        m = Fv * X

        RigaDx = Format(X, "#####0.00")
        If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        Scrivi_MRIB += RigaDx

        ' Fh = Q1_Muro*kH acts at the same midpoint.
        Fh = Q1_Muro(i, j, NC) * kH

        RigaDx = Format(Fh, "#####0.00")
        If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        Scrivi_MRIB += RigaDx

        Y = Y

        m += Fh * Y

        RigaDx = Format(Y, "#####0.00")
        If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        Scrivi_MRIB += RigaDx

        RigaDx = Format(m, "#####0.00")
        If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        If Versione_DEMO = 1 Then RigaDx = "      -  "
        Scrivi_MRIB += RigaDx

        Scrivi_MRIB += vbCrLf

        ' This adds the single row. The test after label 390 is the exact negation of the test
        ' that allowed this row, so the split rows are not written as well.
        Mrib_Conci += m

390:    ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' Caso in cui solo una parte del muro è interessata dalla presenza del sovraccarico (strato sovrapposto)
        ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        If x_SX < X_Centro(i, j) - Tolleranza And x_DX > X_Centro(i, j) + Tolleranza Then

            'Parte sinistra
            X = (X_Centro(i, j) + x_SX) / 2 - X_Centro(i, j)
            ' In the split case, the left half runs from x_SX to X_Centro, so dx = (x_SX -
            ' X_Centro)/2, which is negative. The elevation at the centre is found by extending
            ' the last layer from its left end at slope Alpha_Strato degrees: y_left + (X_Centro -
            ' x_SX)*tan(alpha). For example, x_SX = 2, X_Centro = 4 and alpha = 45 give a rise of
            ' 2.
            Y = Estremo_SX_Strato(Numstrati).Y + (X_Centro(i, j) - x_SX) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)
            ' The left half acts at the mean of its left-end elevation and the elevation at the
            ' centre.
            Y = (Y + Estremo_SX_Strato(Numstrati).Y) / 2
            ' dy is Y_Centro minus that mean elevation.
            Y = Y_Centro(i, j) - Y

            RigaSx = "Sovracc. su muro (SX):   "
            Scrivi_MRIB += RigaSx

            ' Calcolo del peso proprio del Sovraccarico 
            Fv = Q1_Muro(i, j, NC)

            'Scrittura peso proprio del Sovraccarico
            RigaDx = Format(Fv, "######0.00")
            If Len(RigaDx) < 10 Then RigaDx = StrDup(10 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            'Coefficiente sismico verticale
            RigaDx = Format(kV, "###0.0000")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."
            Scrivi_MRIB += RigaDx

            'Coefficiente sismico orizzontale
            RigaDx = Format(kH, "###0.0000")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."
            Scrivi_MRIB += RigaDx

            ' The left half is loaded with Q1_Muro, factored as in the other rows.
            Fv = Q1_Muro(i, j, NC) * (1 + kV)

            RigaDx = Format(Fv, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            X = X

            ' m starts from Fv times a negative dx, so with a positive Fv the left half lowers the
            ' group total.
            m = Fv * X

            RigaDx = Format(X, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            Fh = Q1_Muro(i, j, NC) * kH

            RigaDx = Format(Fh, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            Y = Y

            m += Fh * Y

            RigaDx = Format(Y, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            RigaDx = Format(m, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            If Versione_DEMO = 1 Then RigaDx = "      -  "
            Scrivi_MRIB += RigaDx

            Scrivi_MRIB += vbCrLf

            ' The left-half moment is added before the right half is computed; X, Y, Fv, Fh and m
            ' are then all reassigned.
            Mrib_Conci += m

            'Parte destra
            X = (X_Centro(i, j) + x_DX) / 2 - X_Centro(i, j)
            ' The right half runs from X_Centro to x_DX, so dx = (x_DX - X_Centro)/2, which is
            ' positive; x_DX = 6 and X_Centro = 4 give dx = 1.
            Y = Estremo_SX_Strato(Numstrati).Y + (X_Centro(i, j) - x_SX) * Math.Tan(Alpha_Strato(Numstrati) * Math.PI / 180)
            ' The centre elevation is recomputed from the last layer's left end and slope, giving
            ' the same value as for the left half. It is averaged with y2_Segm(N_Segmenti) at the
            ' right end.
            Y = (Y + y2_Segm(N_Segmenti)) / 2
            Y = Y_Centro(i, j) - Y

            ' The right half is loaded with Q2_Muro instead of Q1_Muro.
            RigaSx = "Sovracc. su muro (DX):   "
            Scrivi_MRIB += RigaSx

            ' Calcolo del peso proprio del Sovraccarico 
            Fv = Q2_Muro(i, j, NC)

            'Scrittura peso proprio del Sovraccarico
            RigaDx = Format(Fv, "######0.00")
            If Len(RigaDx) < 10 Then RigaDx = StrDup(10 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            'Coefficiente sismico verticale
            RigaDx = Format(kV, "###0.0000")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."
            Scrivi_MRIB += RigaDx

            'Coefficiente sismico orizzontale
            RigaDx = Format(kH, "###0.0000")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 4, 1) = "."
            Scrivi_MRIB += RigaDx

            ' Factored vertical component of the right half: Q2_Muro*(1 + kV).
            Fv = Q2_Muro(i, j, NC) * (1 + kV)

            RigaDx = Format(Fv, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            X = X

            m = Fv * X

            RigaDx = Format(X, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            ' Fh = Q2_Muro*kH acts at the right-half midpoint.
            Fh = Q2_Muro(i, j, NC) * kH

            RigaDx = Format(Fh, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            Y = Y

            m += Fh * Y

            RigaDx = Format(Y, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            Scrivi_MRIB += RigaDx

            RigaDx = Format(m, "#####0.00")
            If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
            Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
            If Versione_DEMO = 1 Then RigaDx = "      -  "
            Scrivi_MRIB += RigaDx

            Scrivi_MRIB += vbCrLf

            ' Both halves add to the same sum. With Q1_Muro equal to Q2_Muro and the centre at the
            ' strip midpoint, their Fv*dx terms cancel.
            Mrib_Conci += m

        End If
397:
        ' Label 397 collects every path that skips the wall surcharge, so this SOMMA line and Mr_3
        ' are always written.
        Scrivi_MRIB += "---------------------------------------------------------------------------------------------------" & vbCrLf
        Scrivi_MRIB += "SOMMA:                                                                                   "
        RigaDx = Format(Mrib_Conci, "#####0.00")
        If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        If Versione_DEMO = 1 Then RigaDx = "      -  "
        Scrivi_MRIB += RigaDx

        Scrivi_MRIB += vbCrLf

        ' Mr_3 holds walls, soil areas and the surcharge on the wall.
        Mr_3 = Mrib_Conci

        ' With no FX, FY or Ce entries the table is omitted, Mr_4 stays 0, and control goes
        ' straight to the final summary.
        If Num_FX = 0 And Num_FY = 0 And Num_Ce = 0 Then GoTo 395
        Scrivi_MRIB += vbCrLf
        Scrivi_MRIB += vbCrLf
        Scrivi_MRIB += "FORZE e COPPIE ESTERNE" & vbCrLf
        Scrivi_MRIB += "------------------------------------------------------------------" & vbCrLf
        Scrivi_MRIB += "Legenda:" & vbCrLf
        Scrivi_MRIB += " Fx    = Forza orizzontale" & vbCrLf
        Scrivi_MRIB += " Fy    = Forza verticale" & vbCrLf
        Scrivi_MRIB += " Ce    = Coppia" & vbCrLf
        Scrivi_MRIB += " F     = Valore dell'azione" & vbCrLf
        Scrivi_MRIB += " Fv    = Componente verticale" & vbCrLf
        Scrivi_MRIB += " Fh    = Componente orizzontale" & vbCrLf
        Scrivi_MRIB += " dx    = distanza orizz.  di Fv dal centro curva" & vbCrLf
        Scrivi_MRIB += " dy    = distanza vertic. di Fh dal centro curva" & vbCrLf
        Scrivi_MRIB += " Mrib  = Momento (Azione) Ribaltante rispetto al centro della curva" & vbCrLf
        Scrivi_MRIB += " Mrib  = Fv*dx + Fh*dy +Ce" & vbCrLf
        Scrivi_MRIB += vbCrLf
        Scrivi_MRIB += "                  F       Fv       dx       Fh       dy      Mrib " & vbCrLf
        If Units = 1 Then
            Scrivi_MRIB += "Componente       [t]      [t]      [m]      [t]      [m]     [tm] " & vbCrLf
        End If
        If Units = 2 Then
            Scrivi_MRIB += "Componente      [kg]     [kg]      [m]     [kg]      [m]    [kgm] " & vbCrLf
        End If
        If Units = 3 Then
            Scrivi_MRIB += "Componente      [kN]     [kN]      [m]     [kN]      [m]    [kNm] " & vbCrLf
        End If
        Scrivi_MRIB += "------------------------------------------------------------------" & vbCrLf

        ' m is cleared as well, because stabilising entries never assign it.
        Mrib_Conci = 0
        m = 0
        ' Arm is the factor applied to each overturning entry. It is chosen per entry from NC and
        ' the entry's type.
        Dim Arm As Single
        ' Calcolo Momento ribaltante Forza Orizzontale applicata nel punto (X1,Y1)
        If Num_FX > 0 Then

            ' Each FX entry is classed by the sign of FX*dy before any factor is chosen.
            For i_forza = 1 To Num_FX

                ' Offsets are taken from the entry's application point (x_FX, y_FX); only dy
                ' enters the moment.
                Y = Y_Centro(i, j) - y_FX(i_forza)
                X = x_FX(i_forza) - X_Centro(i, j)

                ' An entry with FX*dy > 0 is reported as stabilising: its value is printed, the
                ' other fields are dashes, and it adds nothing to the sum. For example, FX = 10
                ' with dy = 2 gives 20, which is stabilising; dy = -2 or dy = 0 leads to the
                ' overturning branch.
                If FX(i_forza) * Y > 0 Then
                    'Forza di natura stabilizzante (la forza agisce verso l'interno e solleva il punto di applicazione)
                    RigaSx = "Fx n. " & Format(i_forza, "00")
                    Scrivi_MRIB += RigaSx

                    RigaDx = Format(FX(i_forza), "########0.00")
                    If Len(RigaDx) < 12 Then RigaDx = StrDup(12 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    ' The five dash fields, 9 characters each, fill the Fv, dx, Fh, dy and Mrib
                    ' columns, so the note falls after the table.
                    Scrivi_MRIB += "     ----     ----     ----     ----     ---- (Azione Stabilizzante)" & vbCrLf

                Else
                    '	Forza di natura ribaltante			

                    If NC = 1 Then
                        ' For NC = 1 the _6 value is the default. It is replaced by _2, _4, _6 or
                        ' _8 when Tipo_FX matches Tipo_Forza(1) to (4), in that order.
                        Arm = A1_6
                        If Tipo_FX(i_forza) = Tipo_Forza(1) Then Arm = A1_2
                        If Tipo_FX(i_forza) = Tipo_Forza(2) Then Arm = A1_4
                        If Tipo_FX(i_forza) = Tipo_Forza(3) Then Arm = A1_6
                        If Tipo_FX(i_forza) = Tipo_Forza(4) Then Arm = A1_8
                    End If

                    ' NC = 2 repeats the lookup with the A2_ values.
                    If NC = 2 Then
                        Arm = A2_6
                        If Tipo_FX(i_forza) = Tipo_Forza(1) Then Arm = A2_2
                        If Tipo_FX(i_forza) = Tipo_Forza(2) Then Arm = A2_4
                        If Tipo_FX(i_forza) = Tipo_Forza(3) Then Arm = A2_6
                        If Tipo_FX(i_forza) = Tipo_Forza(4) Then Arm = A2_8
                    End If

                    ' NC = 3 repeats the lookup with the EQU_ values.
                    If NC = 3 Then
                        Arm = EQU_6
                        If Tipo_FX(i_forza) = Tipo_Forza(1) Then Arm = EQU_2
                        If Tipo_FX(i_forza) = Tipo_Forza(2) Then Arm = EQU_4
                        If Tipo_FX(i_forza) = Tipo_Forza(3) Then Arm = EQU_6
                        If Tipo_FX(i_forza) = Tipo_Forza(4) Then Arm = EQU_8
                    End If

                    ' For NC above 3, the entry's own Csi2_FX value replaces the type-based
                    ' lookup.
                    If NC > 3 Then Arm = Csi2_FX(i_forza)

                    RigaSx = "Fx n. " & Format(i_forza, "00")
                    Scrivi_MRIB += RigaSx

                    ' The F column shows the factored value FX*Arm, not the raw value shown on
                    ' stabilising rows.
                    RigaDx = Format(FX(i_forza) * Arm, "########0.00")
                    If Len(RigaDx) < 12 Then RigaDx = StrDup(12 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    ' An FX entry yields only a horizontal component here, so Fv prints as 0 and
                    ' dx is shown for information only.
                    Fv = 0
                    'Forza verticale
                    RigaDx = Format(Fv, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    'distanza orizzontale dal centro
                    RigaDx = Format(X, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    ' Fh is the same factored value shown in the F column.
                    Fh = FX(i_forza) * Arm
                    'Forza orizzontale
                    RigaDx = Format(Fh, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx


                    'distanza verticale dal centro
                    RigaDx = Format(Y, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    'Momento ribaltante	
                    m = Math.Abs(FX(i_forza) * Y) * Arm

                    ' The moment is |FX*dy|*Arm, so the sign of FX*dy is dropped; FX = 10, dy = -2
                    ' and a factor of 1.5 give m = 30.
                    RigaDx = Format(m, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    If Versione_DEMO = 1 Then RigaDx = "      -  "
                    Scrivi_MRIB += RigaDx

                    Scrivi_MRIB += vbCrLf

                    'Sommatoria dei momenti ribaltanti 
                    Mrib_Conci += m

                End If

            Next i_forza

        End If

        ' Calcolo Momento ribaltante Forza Verticale applicata nel punto (X2,Y2)
        If Num_FY > 0 Then
            ' FY entries are classed by the sign of FY*dx instead.
            For i_forza = 1 To Num_FY

                ' dx = x_FY - X_Centro drives the moment; dy is computed only to fill the table.
                X = x_FY(i_forza) - X_Centro(i, j)
                Y = Y_Centro(i, j) - y_FY(i_forza)

                ' FY*dx > 0 marks a stabilising entry, which is excluded from the sum. For
                ' example, FY = -5 at dx = 3 gives -15, so the entry is overturning.
                If FY(i_forza) * X > 0 Then
                    'forza di natura stabilizzante (la forza tira giù il punto di applicazione)

                    RigaSx = "Fy n. " & Format(i_forza, "00")
                    Scrivi_MRIB += RigaSx

                    RigaDx = Format(FY(i_forza), "########0.00")
                    If Len(RigaDx) < 12 Then RigaDx = StrDup(12 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    Scrivi_MRIB += "     ----     ----     ----     ----     ---- (Azione Stabilizzante)" & vbCrLf

                Else
                    '	Forza di natura ribaltante			
                    If NC = 1 Then
                        ' Same NC-and-type lookup as for FX, keyed on Tipo_FY.
                        Arm = A1_6
                        If Tipo_FY(i_forza) = Tipo_Forza(1) Then Arm = A1_2
                        If Tipo_FY(i_forza) = Tipo_Forza(2) Then Arm = A1_4
                        If Tipo_FY(i_forza) = Tipo_Forza(3) Then Arm = A1_6
                        If Tipo_FY(i_forza) = Tipo_Forza(4) Then Arm = A1_8
                    End If

                    If NC = 2 Then
                        Arm = A2_6
                        If Tipo_FY(i_forza) = Tipo_Forza(1) Then Arm = A2_2
                        If Tipo_FY(i_forza) = Tipo_Forza(2) Then Arm = A2_4
                        If Tipo_FY(i_forza) = Tipo_Forza(3) Then Arm = A2_6
                        If Tipo_FY(i_forza) = Tipo_Forza(4) Then Arm = A2_8
                    End If

                    If NC = 3 Then
                        Arm = EQU_6
                        If Tipo_FY(i_forza) = Tipo_Forza(1) Then Arm = EQU_2
                        If Tipo_FY(i_forza) = Tipo_Forza(2) Then Arm = EQU_4
                        If Tipo_FY(i_forza) = Tipo_Forza(3) Then Arm = EQU_6
                        If Tipo_FY(i_forza) = Tipo_Forza(4) Then Arm = EQU_8
                    End If

                    ' For NC above 3 the factor comes from Csi2_FY.
                    If NC > 3 Then Arm = Csi2_FY(i_forza)

                    RigaSx = "Fy n. " & Format(i_forza, "00")
                    Scrivi_MRIB += RigaSx

                    RigaDx = Format(FY(i_forza) * Arm, "########0.00")
                    If Len(RigaDx) < 12 Then RigaDx = StrDup(12 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    ' Here the factored value is the vertical component and Fh is 0, the mirror of
                    ' the FX rows.
                    Fv = FY(i_forza) * Arm
                    ' Scrittura del Momento Ribaltante dovuto ad FY(i_forza)
                    'Forza Verticale
                    RigaDx = Format(Fv, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    'distanza orizz.
                    RigaDx = Format(X, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    'Forza orizzontale
                    Fh = 0
                    RigaDx = Format(Fh, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    'distanza vertic.
                    RigaDx = Format(Y, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    'Momento ribaltante			
                    m = Math.Abs(FY(i_forza) * X) * Arm

                    ' The moment is |FY*dx|*Arm; FY = -5, dx = 3 and a factor of 1.2 give m = 18.
                    RigaDx = Format(m, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    If Versione_DEMO = 1 Then RigaDx = "      -  "
                    Scrivi_MRIB += RigaDx

                    Scrivi_MRIB += vbCrLf

                    ' Only overturning FY rows reach this sum.
                    Mrib_Conci += m
                End If

            Next i_forza

        End If


        'Calcolo Momento ribaltante coppie 		
        If Num_Ce > 0 Then
            ' For Ce entries, dx and dy are computed from x_Ce and y_Ce only to fill the table;
            ' they do not enter the moment.
            For i_forza = 1 To Num_Ce

                X = x_Ce(i_forza) - X_Centro(i, j)
                Y = Y_Centro(i, j) - y_Ce(i_forza)

                ' A negative Ce value is reported as stabilising and excluded. Zero or positive
                ' values are overturning, so Math.Abs below leaves them unchanged.
                If Ce(i_forza) < 0 Then
                    'coppia di natura stabilizzante

                    RigaSx = "Ce n. " & Format(i_forza, "00")
                    Scrivi_MRIB += RigaSx

                    RigaDx = Format(Ce(i_forza), "########0.00")
                    If Len(RigaDx) < 12 Then RigaDx = StrDup(12 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    ' The stabilising row uses the same five-dash layout as the FX and FY rows.
                    Scrivi_MRIB += "     ----     ----     ----     ----     ---- (Azione Stabilizzante)" & vbCrLf

                Else
                    '	Coppia di natura ribaltante			
                    If NC = 1 Then
                        ' The factor is looked up as for FX and FY, keyed on Tipo_Ce; for NC above
                        ' 3 Csi2_Ce is used instead.
                        Arm = A1_6
                        If Tipo_Ce(i_forza) = Tipo_Forza(1) Then Arm = A1_2
                        If Tipo_Ce(i_forza) = Tipo_Forza(2) Then Arm = A1_4
                        If Tipo_Ce(i_forza) = Tipo_Forza(3) Then Arm = A1_6
                        If Tipo_Ce(i_forza) = Tipo_Forza(4) Then Arm = A1_8
                    End If

                    If NC = 2 Then
                        Arm = A2_6
                        If Tipo_Ce(i_forza) = Tipo_Forza(1) Then Arm = A2_2
                        If Tipo_Ce(i_forza) = Tipo_Forza(2) Then Arm = A2_4
                        If Tipo_Ce(i_forza) = Tipo_Forza(3) Then Arm = A2_6
                        If Tipo_Ce(i_forza) = Tipo_Forza(4) Then Arm = A2_8
                    End If

                    If NC = 3 Then
                        Arm = EQU_6
                        If Tipo_Ce(i_forza) = Tipo_Forza(1) Then Arm = EQU_2
                        If Tipo_Ce(i_forza) = Tipo_Forza(2) Then Arm = EQU_4
                        If Tipo_Ce(i_forza) = Tipo_Forza(3) Then Arm = EQU_6
                        If Tipo_Ce(i_forza) = Tipo_Forza(4) Then Arm = EQU_8
                    End If

                    If NC > 3 Then Arm = Csi2_Ce(i_forza)

                    RigaSx = "Ce n. " & Format(i_forza, "00")
                    Scrivi_MRIB += RigaSx

                    ' The F column shows Ce times the chosen factor.
                    RigaDx = Format(Ce(i_forza) * Arm, "########0.00")
                    If Len(RigaDx) < 12 Then RigaDx = StrDup(12 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    ' Scrittura del Momento Ribaltante dovuto ad Ce(i_forza)
                    'Forza Verticale
                    Fv = 0
                    ' Both components print as 0 because a Ce row adds its value directly rather
                    ' than through a lever arm.
                    RigaDx = Format(Fv, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    'distanza orizz.
                    RigaDx = Format(X, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    'Forza orizzontale
                    Fh = 0
                    RigaDx = Format(Fh, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx

                    'distanza vertic.
                    RigaDx = Format(Y, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    Scrivi_MRIB += RigaDx


                    'Momento ribaltante			
                    m = Math.Abs(Ce(i_forza)) * Arm

                    ' The moment is |Ce|*Arm; Ce = 8 with a factor of 1.5 adds 12.
                    RigaDx = Format(m, "#####0.00")
                    If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
                    Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
                    If Versione_DEMO = 1 Then RigaDx = "      -  "
                    Scrivi_MRIB += RigaDx

                    Scrivi_MRIB += vbCrLf

                    'Sommatoria dei momenti ribaltanti 
                    Mrib_Conci += m
                End If
            Next i_forza
        End If

        ' The SOMMA of the overturning FX, FY and Ce rows becomes Mr_4.
        Scrivi_MRIB += "------------------------------------------------------------------" & vbCrLf
        Scrivi_MRIB += "SOMMA:                                                  "
        RigaDx = Format(Mrib_Conci, "#####0.00")
        If Len(RigaDx) < 9 Then RigaDx = StrDup(9 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        If Versione_DEMO = 1 Then RigaDx = "      -  "
        Scrivi_MRIB += RigaDx

        Scrivi_MRIB += vbCrLf

        ' Mr_4 is assigned only when this table is written; otherwise it keeps its default of 0.
        Mr_4 = Mrib_Conci
395:
        ' Label 395 is reached on every path. The four partial moments are copied to Mrib_1 to
        ' Mrib_4 even when some tables were omitted, in which case those copies are 0.
        Mrib_1 = Mr_1
        Mrib_2 = Mr_2
        Mrib_3 = Mr_3
        Mrib_4 = Mr_4
        ' The total is the plain sum of the four group totals; for example, 120 + 0 + 45.5 + 30 =
        ' 195.5 when Sovra is 0.
        Mr_tot = Mr_1 + Mr_2 + Mr_3 + Mr_4
        Scrivi_MRIB += vbCrLf
        Scrivi_MRIB += vbCrLf
        Scrivi_MRIB += "CALCOLO MOMENTO RIBALTANTE TOTALE:" & vbCrLf
        Scrivi_MRIB += "-----------------------------------------------------------" & vbCrLf
        ' Each summary line names one group and uses a 12-character field, with the same dot
        ' substitution at Len - 2.
        Scrivi_MRIB += "PESI PROPRI DEI CONCI .....................    "
        RigaDx = Format(Mr_1, "########0.00")
        If Len(RigaDx) < 12 Then RigaDx = StrDup(12 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        ' The demo dash is widened to 12 characters to match the summary column.
        If Versione_DEMO = 1 Then RigaDx = "         -  "
        Scrivi_MRIB += RigaDx & vbCrLf

        Scrivi_MRIB += "SOVRACCARICO SULLA SUPERFICIE .............    "
        RigaDx = Format(Mr_2, "########0.00")
        If Len(RigaDx) < 12 Then RigaDx = StrDup(12 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        If Versione_DEMO = 1 Then RigaDx = "         -  "
        Scrivi_MRIB += RigaDx & vbCrLf

        Scrivi_MRIB += "P.P. MURO, TERRENO E SOVRACC. SU MURO .....    "
        RigaDx = Format(Mr_3, "########0.00")
        If Len(RigaDx) < 12 Then RigaDx = StrDup(12 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        If Versione_DEMO = 1 Then RigaDx = "         -  "
        Scrivi_MRIB += RigaDx & vbCrLf

        Scrivi_MRIB += "FORZE E COPPIE ESTERNE ....................    "
        RigaDx = Format(Mr_4, "########0.00")
        If Len(RigaDx) < 12 Then RigaDx = StrDup(12 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        If Versione_DEMO = 1 Then RigaDx = "         -  "
        Scrivi_MRIB += RigaDx & vbCrLf

        Scrivi_MRIB += "-----------------------------------------------------------" & vbCrLf
        Scrivi_MRIB += "MOMENTO RIBALTANTE TOTALE:                     "
        ' Mr_tot is formatted like the group lines and can be masked in demo mode.
        RigaDx = Format(Mr_tot, "########0.00")
        If Len(RigaDx) < 12 Then RigaDx = StrDup(12 - Len(RigaDx), " ") & RigaDx
        Mid$(RigaDx, Len(RigaDx) - 2, 1) = "."
        If Versione_DEMO = 1 Then RigaDx = "         -  "
        ' The unit suffix is appended after the optional demo mask, so it appears even in demo
        ' mode, and only for Units 1 to 3.
        If Units = 1 Then RigaDx &= " [tm]"
        If Units = 2 Then RigaDx &= " [kgm]"
        If Units = 3 Then RigaDx &= " [kNm]"
        Scrivi_MRIB += RigaDx & vbCrLf


    End Function

End Module
