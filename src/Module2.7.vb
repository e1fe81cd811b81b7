' Writes the whole current input of the wall calculation to a text file in a fixed line-by-line
' layout. Every value comes from variables declared outside Salva_Dati. The method opens the given
' path on file number 2 and writes, in a set order, a header, geometry, materials, soil layers,
' loads, seismic data, anchoring data and slip-circle data, then closes the file. Decimal values
' are formatted in the current culture, and their separator is then overwritten with a period, so
' the file reads the same under any regional setting. Variable-length sections start with their
' count, and optional sections depend on a flag or on Normativa, so a reader of the file must
' follow exactly the same order and conditions.
Partial Module Module2

    ''' <summary>
    ''' The order of the PrintLine calls is the file format. Adding, removing or reordering any
    ''' write changes what a matching reader finds on every later line. FileOpen raises an error if
    ''' file number 2 is already open, and OpenMode.Output creates the file or empties an existing
    ''' one.
    ''' </summary>
    Sub Salva_Dati(ByVal FILENAME As String)


        ' s_Y is one reusable buffer in which each multi-value line is built before it is printed.
        Dim s_Y As String

        'INPUT DATI
        'Apertura del file di ingresso
        FileOpen(2, FILENAME, OpenMode.Output)

        ' The first line pairs a fixed program tag with Versione_Programma, ahead of the four
        ' title lines.
        PrintLine(2, "MB_Muro " + Versione_Programma)

        PrintLine(2, Titolo1)
        PrintLine(2, Titolo2)
        PrintLine(2, Titolo3)
        PrintLine(2, Titolo4)

        ' When PrintLine gets several items, it places them in successive print zones on the same
        ' line, so these fields are not joined by the code.
        PrintLine(2, Units, Spinte_ko, Approccio_Calcolo)
        PrintLine(2, Considera_Idrodinamica, Considera_Sottospinta)

        ' The "######0" pattern has no decimals, so Tipologia and Numero_Materiali are written as
        ' whole numbers.
        s_Y = Format(Tipologia, "######0")
        s_Y = s_Y + "   " + Format(Numero_Materiali, "######0")
        PrintLine(2, s_Y)

        ' Format follows the current culture, so under a comma locale 12.5 becomes "12,50". With
        ' two decimals the separator is always the third character from the end (1-based position
        ' Len - 2), and overwriting it gives "12.50". Each value is appended and then fixed at
        ' once, because Len(s_Y) only points into the newest value.
        s_Y = "   " + Format(B_Fond, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        s_Y = s_Y + "   " + Format(H_Fond, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        s_Y = s_Y + "   " + Format(S_Dente, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        s_Y = s_Y + "   " + Format(S_DenteM, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "   " + Format(H_elev, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        ' Four decimals move the separator to Len - 4. For example, "0,2500" has length 6, so
        ' position 2 is replaced, giving "0.2500".
        s_Y = s_Y + "   " + Format(i_Elev, "######0.0000") : Mid$(s_Y, Len(s_Y) - 4, 1) = "."
        s_Y = s_Y + "   " + Format(S_Testa, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        s_Y = s_Y + "   " + Format(i_Post, "######0.0000") : Mid$(s_Y, Len(s_Y) - 4, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "   " + Format(H_Gradone, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        s_Y = s_Y + "   " + Format(S_Gradone, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "   " + Format(H_Nervatura, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        s_Y = s_Y + "   " + Format(St_Nervatura, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        s_Y = s_Y + "   " + Format(Sb_Nervatura, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        s_Y = s_Y + "   " + Format(Inter_Nervatura, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        s_Y = s_Y + "   " + Format(SL_Nervatura, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        PrintLine(2, s_Y)


        s_Y = "   " + Format(Gamma_Materiale, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        s_Y = s_Y + "   " + Format(Gamma_Nervatura, "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
        PrintLine(2, s_Y)

        ' Three decimals put the separator at Len - 3. For example, "0,600" becomes "0.600".
        s_Y = "   " + Format(f_attr_V, "######0.000") : Mid$(s_Y, Len(s_Y) - 3, 1) = "."
        s_Y = s_Y + "   " + Format(f_attr_B, "######0.000") : Mid$(s_Y, Len(s_Y) - 3, 1) = "."
        s_Y = s_Y + "   " + Format(f_Coe_B, "######0.000") : Mid$(s_Y, Len(s_Y) - 3, 1) = "."
        PrintLine(2, s_Y)


        'Contributi particolari (EQU)
        s_Y = "      " + Format(EQU_1, "0.00   ") + Format(A1_1, "0.00    ") + Format(A2_1, "0.00")
        ' Six leading spaces put the first value at columns 7-10. The three trailing spaces of
        ' "0.00   " put the second value at 14-17, and the four of "0.00    " put the third at
        ' 22-25. This places the separators at 8, 15 and 23. For example, 1.35, 1.5 and 1 give "
        ' 1,35   1,50    1,00" before the fix. These fixed columns hold only while each value has
        ' one integer digit and no sign.
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "." : Mid$(s_Y, 23, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "      " + Format(EQU_2, "0.00   ") + Format(A1_2, "0.00    ") + Format(A2_2, "0.00")
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "." : Mid$(s_Y, 23, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "      " + Format(EQU_3, "0.00   ") + Format(A1_3, "0.00    ") + Format(A2_3, "0.00")
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "." : Mid$(s_Y, 23, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "      " + Format(EQU_4, "0.00   ") + Format(A1_4, "0.00    ") + Format(A2_4, "0.00")
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "." : Mid$(s_Y, 23, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "      " + Format(EQU_5, "0.00   ") + Format(A1_5, "0.00    ") + Format(A2_5, "0.00")
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "." : Mid$(s_Y, 23, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "      " + Format(EQU_6, "0.00   ") + Format(A1_6, "0.00    ") + Format(A2_6, "0.00")
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "." : Mid$(s_Y, 23, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "      " + Format(EQU_7, "0.00   ") + Format(A1_7, "0.00    ") + Format(A2_7, "0.00")
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "." : Mid$(s_Y, 23, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "      " + Format(EQU_8, "0.00   ") + Format(A1_8, "0.00    ") + Format(A2_8, "0.00")
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "." : Mid$(s_Y, 23, 1) = "."
        PrintLine(2, s_Y)

        ' The M rows carry only two values. The second format's trailing spaces still pad the
        ' line, and only the separators at columns 8 and 15 are patched.
        s_Y = "      " + Format(M1_1, "0.00   ") + Format(M2_1, "0.00    ")
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "      " + Format(M1_2, "0.00   ") + Format(M2_2, "0.00    ")
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "      " + Format(M1_3, "0.00   ") + Format(M2_3, "0.00    ")
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "      " + Format(M1_4, "0.00   ") + Format(M2_4, "0.00    ")
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "."
        PrintLine(2, s_Y)

        ' The CapP, Sciv and Rib rows reuse the three-column EQU layout, with the separators at 8,
        ' 15 and 23.
        s_Y = "      " + Format(R1_CapP, "0.00   ") + Format(R2_CapP, "0.00    ") + Format(R3_CapP, "0.00")
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "." : Mid$(s_Y, 23, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "      " + Format(R1_Sciv, "0.00   ") + Format(R2_Sciv, "0.00    ") + Format(R3_Sciv, "0.00")
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "." : Mid$(s_Y, 23, 1) = "."
        PrintLine(2, s_Y)

        s_Y = "      " + Format(R1_Rib, "0.00   ") + Format(R2_Rib, "0.00    ") + Format(R3_Rib, "0.00")
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "." : Mid$(s_Y, 23, 1) = "."
        PrintLine(2, s_Y)


        ' The material count comes first so that a reader knows how many blocks follow. Each block
        ' is a point count Numnp(i) followed by one X,Y pair per line. Arrays are read from index
        ' 1, so index 0 is never written.
        PrintLine(2, Nummat)

        Dim i As Integer
        ' If Nummat is zero, the loop body does not run and only the count line appears.
        For i = 1 To Nummat
            PrintLine(2, Numnp(i))
            Dim j As Integer
            For j = 1 To Numnp(i)
                s_Y = Format(X(i, j), "######0.00") : Mid$(s_Y, Len(s_Y) - 2, 1) = "."
                Dim s_X As String = Format(Y(i, j), "######0.00") : Mid$(s_X, Len(s_X) - 2, 1) = "."
                PrintLine(2, "     " + s_Y + "     " + s_X)

            Next j
        Next i

        Dim APPOGGIO As String
        For i = 1 To Nummat
            ' The "######.00" pattern forces no integer digit, so 0.5 becomes ",50". The separator
            ' is still at Len - 2, and the fix gives ".50".
            Dim APPOGGIO_H As String = Format(Gamma_Mat(i), "######.00") : Mid$(APPOGGIO_H, Len(APPOGGIO_H) - 2, 1) = "."
            Dim j As Integer
            ' This linear search turns the material's force type into its 1-based position in
            ' Tipo_Forza. Exit For keeps the matching j. With no match, the For loop ends with j =
            ' N_tipologie + 1, and that number is written as is.
            For j = 1 To N_tipologie
                If Tipo_Mat(i) = Tipo_Forza(j) Then Exit For
            Next j
            APPOGGIO = "     " + APPOGGIO_H + "     " + j.ToString
            ' Print leaves the line open, and the argument-free PrintLine that follows ends it.
            ' Together they give one line holding the weight and the type index.
            Print(2, APPOGGIO)
            PrintLine(2)
        Next i

        ' The layer count is followed by one line per layer with five values in fixed order: H,
        ' Gamma, Coe, Phi, Alpha.
        PrintLine(2, Numstrati)
        For i = 1 To Numstrati
            Dim H_APPOGGIO As String = Format(H_Strato(i), "######0.00")
            Dim Gamma_APPOGGIO As String = Format(Gamma_Strato(i), "######0.00")
            Dim Coe_APPOGGIO As String = Format(Coe_Strato(i), "######0.00")
            Dim Phi_APPOGGIO As String = Format(Phi_Strato(i), "######0.00")
            Dim Alpha_APPOGGIO As String = Format(Alpha_Strato(i), "######0.00")
            ' Formatting and the separator fix are separate steps here because each field has its
            ' own variable. Each value is the whole string, so Len - 2 is its separator.
            Mid$(H_APPOGGIO, Len(H_APPOGGIO) - 2, 1) = "."
            Mid$(Gamma_APPOGGIO, Len(Gamma_APPOGGIO) - 2, 1) = "."
            Mid$(Coe_APPOGGIO, Len(Coe_APPOGGIO) - 2, 1) = "."
            Mid$(Phi_APPOGGIO, Len(Phi_APPOGGIO) - 2, 1) = "."
            Mid$(Alpha_APPOGGIO, Len(Alpha_APPOGGIO) - 2, 1) = "."
            PrintLine(2, "     " + H_APPOGGIO + "     " + Gamma_APPOGGIO + "     " + Coe_APPOGGIO + "     " + Phi_APPOGGIO + "     " + Alpha_APPOGGIO)

        Next i

        ' The base soil is a single line with no count, always written after the layers.
        Dim Gamma_APPOGGIO2 As String = Format(Gamma_Base, "######0.00")
        Dim Coe_APPOGGIO2 As String = Format(Coe_Base, "######0.00")
        Dim Phi_APPOGGIO2 As String = Format(Phi_Base, "######0.00")
        Mid$(Gamma_APPOGGIO2, Len(Gamma_APPOGGIO2) - 2, 1) = "."
        Mid$(Coe_APPOGGIO2, Len(Coe_APPOGGIO2) - 2, 1) = "."
        Mid$(Phi_APPOGGIO2, Len(Phi_APPOGGIO2) - 2, 1) = "."
        PrintLine(2, "     " + Gamma_APPOGGIO2 + "     " + Coe_APPOGGIO2 + "     " + Phi_APPOGGIO2)


        ' Hw and Gw share one line.
        Dim APPOGGIO_H1 As String = Format(Hw, "######0.00") : Mid$(APPOGGIO_H1, Len(APPOGGIO_H1) - 2, 1) = "."
        Dim APPOGGIO_G1 As String = Format(Gw, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        PrintLine(2, "     " + APPOGGIO_H1 + "     " + APPOGGIO_G1)


        ' The surcharge line is built by appending and patching each of the four values in turn.
        ' Its force-type index is added at the end.
        APPOGGIO_G1 = "     " + Format(x1_Sovra, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        APPOGGIO_G1 = APPOGGIO_G1 + "     " + Format(x2_Sovra, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        APPOGGIO_G1 = APPOGGIO_G1 + "     " + Format(Sovra, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        APPOGGIO_G1 = APPOGGIO_G1 + "     " + Format(Csi2_Sovra, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        Dim j2 As Integer
        ' This is the same search as for materials. A surcharge type missing from Tipo_Forza
        ' writes N_tipologie + 1.
        For j2 = 1 To N_tipologie
            If Tipo_Sovra = Tipo_Forza(j2) Then Exit For
        Next j2
        APPOGGIO_G1 = APPOGGIO_G1 + "     " + j2.ToString
        PrintLine(2, APPOGGIO_G1)

        ' The count is followed by one line per horizontal force: x, y, value, Csi2 factor and
        ' type index. The FY and Ce blocks below use the same five-column layout.
        PrintLine(2, Num_FX)
        For i = 1 To Num_FX
            APPOGGIO_H1 = Format(x_FX(i), "######0.00") : Mid$(APPOGGIO_H1, Len(APPOGGIO_H1) - 2, 1) = "."
            APPOGGIO_G1 = Format(y_FX(i), "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
            Dim s_X As String = Format(FX(i), "######0.00") : Mid$(s_X, Len(s_X) - 2, 1) = "."
            Dim s_N As String = Format(Csi2_FX(i), "######0.00") : Mid$(s_N, Len(s_N) - 2, 1) = "."
            Dim j As Integer
            For j = 1 To N_tipologie
                If Tipo_FX(i) = Tipo_Forza(j) Then Exit For
            Next j
            PrintLine(2, "     " + APPOGGIO_H1 + "     " + APPOGGIO_G1 + "     " + s_X + "     " + s_N + "     " + j.ToString)
        Next i


        ' This is the same layout as the FX block, with the type index from Tipo_FY.
        PrintLine(2, Num_FY)
        For i = 1 To Num_FY
            APPOGGIO_H1 = Format(x_FY(i), "######0.00") : Mid$(APPOGGIO_H1, Len(APPOGGIO_H1) - 2, 1) = "."
            APPOGGIO_G1 = Format(y_FY(i), "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
            Dim s_X As String = Format(FY(i), "######0.00") : Mid$(s_X, Len(s_X) - 2, 1) = "."
            Dim s_N As String = Format(Csi2_FY(i), "######0.00") : Mid$(s_N, Len(s_N) - 2, 1) = "."
            Dim j As Integer
            For j = 1 To N_tipologie
                If Tipo_FY(i) = Tipo_Forza(j) Then Exit For
            Next j
            PrintLine(2, "     " + APPOGGIO_H1 + "     " + APPOGGIO_G1 + "     " + s_X + "     " + s_N + "     " + j.ToString)
        Next i

        ' This is the same layout again for the Ce entries, with the type index from Tipo_Ce.
        PrintLine(2, Num_Ce)
        For i = 1 To Num_Ce
            APPOGGIO_H1 = Format(x_Ce(i), "######0.00") : Mid$(APPOGGIO_H1, Len(APPOGGIO_H1) - 2, 1) = "."
            APPOGGIO_G1 = Format(y_Ce(i), "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
            Dim s_X As String = Format(Ce(i), "######0.00") : Mid$(s_X, Len(s_X) - 2, 1) = "."
            Dim s_N As String = Format(Csi2_Ce(i), "######0.00") : Mid$(s_N, Len(s_N) - 2, 1) = "."
            Dim j As Integer
            For j = 1 To N_tipologie
                If Tipo_Ce(i) = Tipo_Forza(j) Then Exit For
            Next j
            PrintLine(2, "     " + APPOGGIO_H1 + "     " + APPOGGIO_G1 + "     " + s_X + "     " + s_N + "     " + j.ToString)
        Next i


        ' Ag_su_G and the two seismic coefficients use four decimals (separator at Len - 4). Ss
        ' and St use two.
        APPOGGIO_G1 = Format(Ag_su_G, "######0.0000") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 4, 1) = "."
        PrintLine(2, "     " + APPOGGIO_G1)

        APPOGGIO_G1 = Format(Ss, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        PrintLine(2, "     " + APPOGGIO_G1)

        APPOGGIO_G1 = Format(St, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        PrintLine(2, "     " + APPOGGIO_G1)

        ' Categoria_Suolo is already text, so it is written without formatting or a separator fix.
        APPOGGIO_G1 = Categoria_Suolo
        PrintLine(2, "     " + APPOGGIO_G1)

        APPOGGIO_G1 = Format(k_sism_H, "######0.0000") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 4, 1) = "."
        PrintLine(2, "     " + APPOGGIO_G1)
        APPOGGIO_G1 = Format(k_sism_V, "######0.0000") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 4, 1) = "."
        PrintLine(2, "     " + APPOGGIO_G1)

        'Esistono questi punti di misura delle pressioni sulsisterma di ancoraggio?
        PrintLine(2, i_micro)

        ' i_micro is always written, but the pile block follows only when it is non-zero. A reader
        ' must test the same value before reading these lines.
        If (i_micro <> 0) Then

            APPOGGIO_G1 = Format(xv_Micro, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
            APPOGGIO_H1 = Format(iv_Micro, "######0.00") : Mid$(APPOGGIO_H1, Len(APPOGGIO_H1) - 2, 1) = "."

            PrintLine(2, "     " + APPOGGIO_G1 + "     " + APPOGGIO_H1)

            APPOGGIO_G1 = Format(xm_Micro, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
            APPOGGIO_H1 = Format(im_Micro, "######0.00") : Mid$(APPOGGIO_H1, Len(APPOGGIO_H1) - 2, 1) = "."
            PrintLine(2, "     " + APPOGGIO_G1 + "     " + APPOGGIO_H1)

            'Dati del palo...
            If (TIPOLOGIA_PALI = Tipologie_Pali(1)) Then PrintLine(2, 1)
            ' The pile type is stored as its position 1, 2 or 3 in Tipologie_Pali rather than as
            ' text. The three tests are independent, so a value matching none of them writes no
            ' line, and every following value moves up one line.
            If (TIPOLOGIA_PALI = Tipologie_Pali(2)) Then PrintLine(2, 2)
            If (TIPOLOGIA_PALI = Tipologie_Pali(3)) Then PrintLine(2, 3)
            ' Coeff_X is written on its own line.
            APPOGGIO_G1 = Format(Coeff_X, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
            PrintLine(2, "     " + APPOGGIO_G1)

            ' Each resistance row holds the Later, Base and Taglio values. The Rcal rows come
            ' first, the _Valle set then the _Monte set, followed by the Rk rows in the same
            ' order.
            APPOGGIO_G1 = Format(Rcal_Later_Palo_Valle, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
            APPOGGIO_H1 = Format(Rcal_Base_Palo_Valle, "######0.00") : Mid$(APPOGGIO_H1, Len(APPOGGIO_H1) - 2, 1) = "."
            Dim APPOGGIO_L1 As String = Format(Rcal_Taglio_Palo_Valle, "######0.00") : Mid$(APPOGGIO_L1, Len(APPOGGIO_L1) - 2, 1) = "."
            PrintLine(2, "     " + APPOGGIO_G1 + "     " + APPOGGIO_H1 + "     " + APPOGGIO_L1)

            APPOGGIO_G1 = Format(Rcal_Later_Palo_Monte, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
            APPOGGIO_H1 = Format(Rcal_Base_Palo_Monte, "######0.00") : Mid$(APPOGGIO_H1, Len(APPOGGIO_H1) - 2, 1) = "."
            APPOGGIO_L1 = Format(Rcal_Taglio_Palo_Monte, "######0.00") : Mid$(APPOGGIO_L1, Len(APPOGGIO_L1) - 2, 1) = "."
            PrintLine(2, "     " + APPOGGIO_G1 + "     " + APPOGGIO_H1 + "     " + APPOGGIO_L1)

            APPOGGIO_G1 = Format(Rk_Later_Palo_Valle, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
            APPOGGIO_H1 = Format(Rk_Base_Palo_Valle, "######0.00") : Mid$(APPOGGIO_H1, Len(APPOGGIO_H1) - 2, 1) = "."
            APPOGGIO_L1 = Format(Rk_Taglio_Palo_Valle, "######0.00") : Mid$(APPOGGIO_L1, Len(APPOGGIO_L1) - 2, 1) = "."
            PrintLine(2, "     " + APPOGGIO_G1 + "     " + APPOGGIO_H1 + "     " + APPOGGIO_L1)

            APPOGGIO_G1 = Format(Rk_Later_Palo_Monte, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
            APPOGGIO_H1 = Format(Rk_Base_Palo_Monte, "######0.00") : Mid$(APPOGGIO_H1, Len(APPOGGIO_H1) - 2, 1) = "."
            APPOGGIO_L1 = Format(Rk_Taglio_Palo_Monte, "######0.00") : Mid$(APPOGGIO_L1, Len(APPOGGIO_L1) - 2, 1) = "."
            PrintLine(2, "     " + APPOGGIO_G1 + "     " + APPOGGIO_H1 + "     " + APPOGGIO_L1)

        End If 'Fine apertura if iniziale - Ci sono punti di misura del sistema di ancoraggio? 

        'Esistono questi punti di misura delle pressioni sulsisterma di ancoraggio?
        PrintLine(2, i_tiranti)

        Dim APPOGGIO_M1 As String
        ' As with i_micro, this block is present only when the count written just above is
        ' non-zero. Its first line holds five values: xo, yo, alpha, int and To.
        If (i_tiranti <> 0) Then

            APPOGGIO_G1 = Format(xo_Tir, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
            APPOGGIO_H1 = Format(yo_Tir, "######0.00") : Mid$(APPOGGIO_H1, Len(APPOGGIO_H1) - 2, 1) = "."
            APPOGGIO_M1 = Format(alpha_Tir, "######0.00") : Mid$(APPOGGIO_M1, Len(APPOGGIO_M1) - 2, 1) = "."
            Dim APPOGGIO_L1 As String = Format(int_Tir, "######0.00") : Mid$(APPOGGIO_L1, Len(APPOGGIO_L1) - 2, 1) = "."
            Dim APPOGGIO_N1 As String = Format(To_Tir, "######0.00") : Mid$(APPOGGIO_N1, Len(APPOGGIO_N1) - 2, 1) = "."
            PrintLine(2, "     " + APPOGGIO_G1 + "     " + APPOGGIO_H1 + "     " + APPOGGIO_M1 + "     " + APPOGGIO_L1 + "     " + APPOGGIO_N1)

            'Dati del tirante...
            If (TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1)) Then PrintLine(2, 1)
            ' Only two tie-rod types are recognised, written as 1 or 2. A value matching neither
            ' writes no line, which shifts the lines that follow.
            If (TIPOLOGIA_TIRANTE = Tipologie_Tiranti(2)) Then PrintLine(2, 2)

            APPOGGIO_G1 = Format(Coeff_XT, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
            PrintLine(2, "     " + APPOGGIO_G1)

            ' Rcal_Tirante and Rk_Tirante each take a separate line after Coeff_XT.
            APPOGGIO_G1 = Format(Rcal_Tirante, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
            PrintLine(2, "     " + APPOGGIO_G1)

            APPOGGIO_G1 = Format(Rk_Tirante, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
            PrintLine(2, "     " + APPOGGIO_G1)

        End If 'Fine apertura if iniziale - Ci sono tiranti? 


        ' From here on, every value is written regardless of the micropile and tie-rod flags, one
        ' value per line.
        APPOGGIO_G1 = Format(Coeff_Beta, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        PrintLine(2, "     " + APPOGGIO_G1)

        APPOGGIO_G1 = Format(Coeff_Beta_GSTAB, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        PrintLine(2, "     " + APPOGGIO_G1)

        ' kH_GSTAB and kV_GSTAB use four decimals, so the separator is at Len - 4.
        APPOGGIO_G1 = Format(kH_GSTAB, "######0.0000") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 4, 1) = "."
        PrintLine(2, "     " + APPOGGIO_G1)

        APPOGGIO_G1 = Format(kV_GSTAB, "######0.0000") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 4, 1) = "."
        PrintLine(2, "     " + APPOGGIO_G1)

        APPOGGIO_G1 = Format(Fs_Gstab, "######0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        PrintLine(2, "     " + APPOGGIO_G1)

        'Dati circolare...
        APPOGGIO_G1 = "    " + Format(Nro_Centri_X, "###") + "    " + Format(Nro_Centri_Y, "###")
        ' The "###" pattern forces no digit, so a count of zero formats to nothing and leaves only
        ' spaces. Whole numbers need no separator fix.
        PrintLine(2, APPOGGIO_G1)


        ' Passo is padded with four spaces. Its separator is still at Len - 2, since "#0.00"
        ' always yields two decimals.
        APPOGGIO_G1 = "    " + Format(Passo, "#0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        PrintLine(2, APPOGGIO_G1)

        ' Both coordinates of Origine_Maglia share one line. Each is patched immediately after it
        ' is appended.
        APPOGGIO_G1 = "    " + Format(Origine_Maglia.X, "###0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        APPOGGIO_G1 = APPOGGIO_G1 + "    " + Format(Origine_Maglia.Y, "###0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        PrintLine(2, APPOGGIO_G1)


        ' Punto_Base_1 and Punto_Base_2 each get their own X,Y line in the same layout.
        APPOGGIO_G1 = "    " + Format(Punto_Base_1.X, "###0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        APPOGGIO_G1 = APPOGGIO_G1 + "    " + Format(Punto_Base_1.Y, "###0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        PrintLine(2, APPOGGIO_G1)

        APPOGGIO_G1 = "    " + Format(Punto_Base_2.X, "###0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        APPOGGIO_G1 = APPOGGIO_G1 + "    " + Format(Punto_Base_2.Y, "###0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        PrintLine(2, APPOGGIO_G1)

        ' Larghezza_Conci uses the same "#0.00" pattern as Passo.
        APPOGGIO_G1 = "    " + Format(Larghezza_Conci, "#0.00") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 2, 1) = "."
        PrintLine(2, APPOGGIO_G1)

        ' QValle and its Csi2 factor are patched in turn. The force-type index is then appended by
        ' the usual search, which gives N_tipologie + 1 when there is no match.
        APPOGGIO_H1 = Format(QValle, "######0.00") : Mid$(APPOGGIO_H1, Len(APPOGGIO_H1) - 2, 1) = "."
        APPOGGIO_H1 = APPOGGIO_H1 + "     " + Format(Csi2_QValle, "######0.00") : Mid$(APPOGGIO_H1, Len(APPOGGIO_H1) - 2, 1) = "."
        Dim j1 As Integer
        For j1 = 1 To N_tipologie
            If Tipo_QValle = Tipo_Forza(j1) Then Exit For
        Next j1
        APPOGGIO_H1 = APPOGGIO_H1 + "     " + j1.ToString
        PrintLine(2, APPOGGIO_H1)

        ' HwA and the two base angles are written one value per line, with two decimals each.
        APPOGGIO_M1 = Format(HwA, "######0.00") : Mid$(APPOGGIO_M1, Len(APPOGGIO_M1) - 2, 1) = "."
        PrintLine(2, APPOGGIO_M1)

        APPOGGIO_M1 = Format(Alpha_Valle_Base, "######0.00") : Mid$(APPOGGIO_M1, Len(APPOGGIO_M1) - 2, 1) = "."
        PrintLine(2, APPOGGIO_M1)

        APPOGGIO_M1 = Format(Alpha_Monte_Base, "######0.00") : Mid$(APPOGGIO_M1, Len(APPOGGIO_M1) - 2, 1) = "."
        PrintLine(2, APPOGGIO_M1)

        ' Two flags come first, then the count of front layers.
        PrintLine(2, Considera_Terreno_Anteriore)
        PrintLine(2, Considera_Terreno_Su_Fondazione)
        PrintLine(2, Numstrati_Ant)

        ' The front layers use the same five-column layout as the main layers.
        For i = 1 To Numstrati_Ant
            Dim H_APPOGGIO As String = Format(H_Strato_Ant(i), "######0.00")
            Dim Gamma_APPOGGIO As String = Format(Gamma_Strato_Ant(i), "######0.00")
            Dim Coe_APPOGGIO As String = Format(Coe_Strato_Ant(i), "######0.00")
            Dim Phi_APPOGGIO As String = Format(Phi_Strato_Ant(i), "######0.00")
            Dim Alpha_APPOGGIO As String = Format(Alpha_Strato_Ant(i), "######0.00")
            Mid$(H_APPOGGIO, Len(H_APPOGGIO) - 2, 1) = "."
            Mid$(Gamma_APPOGGIO, Len(Gamma_APPOGGIO) - 2, 1) = "."
            Mid$(Coe_APPOGGIO, Len(Coe_APPOGGIO) - 2, 1) = "."
            Mid$(Phi_APPOGGIO, Len(Phi_APPOGGIO) - 2, 1) = "."
            Mid$(Alpha_APPOGGIO, Len(Alpha_APPOGGIO) - 2, 1) = "."
            PrintLine(2, "     " + H_APPOGGIO + "     " + Gamma_APPOGGIO + "     " + Coe_APPOGGIO + "     " + Phi_APPOGGIO + "     " + Alpha_APPOGGIO)

        Next i


        'Riduzione resistenze passive
        s_Y = "      " + Format(R1_Rp, "0.00   ") + Format(R2_Rp, "0.00    ") + Format(R3_Rp, "0.00")
        ' The Rp reduction row reuses the three-column EQU layout, with the separators at 8, 15
        ' and 23.
        Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "." : Mid$(s_Y, 23, 1) = "."
        PrintLine(2, s_Y)

        PrintLine(2, Considera_Resistenza_Passiva)
        ' f_Rp uses three decimals, so the separator is at Len - 3.
        APPOGGIO_G1 = Format(f_Rp, "######0.000") : Mid$(APPOGGIO_G1, Len(APPOGGIO_G1) - 3, 1) = "."
        PrintLine(2, APPOGGIO_G1)

        ' Normativa is written as text. A reader needs it before the next line because it decides
        ' whether the final block exists.
        APPOGGIO_G1 = Normativa
        PrintLine(2, APPOGGIO_G1)

        'Altri contributi particolari (EQU)
        If (Normativa = "NTC18") Then
            ' This line has four values with the same column spacing as before. The fourth value
            ' sits at columns 30-33, so the separators are at 8, 15, 23 and 31.
            s_Y = "      " + Format(R4_CapP, "0.00   ") + Format(R4_Sciv, "0.00    ") + Format(R4_Rib, "0.00    ") + Format(R4_Rp, "0.00")
            Mid$(s_Y, 8, 1) = "." : Mid$(s_Y, 15, 1) = "." : Mid$(s_Y, 23, 1) = "." : Mid$(s_Y, 31, 1) = "."
            PrintLine(2, s_Y)

            ' The "00" pattern pads to at least two digits, so 5 becomes "05", and a whole number
            ' needs no separator fix.
            s_Y = Format(Incr_Coeff_Betam, "00")
            PrintLine(2, s_Y)

        End If


        'Chiusura file di output
        FileClose(2)

    End Sub
End Module
