''' <summary>
''' Reads a fixed-layout text file named by File_ini into shared module-level settings, then calls
''' Imposta_Coeff_Parziali_di_Norma once every field is loaded. Most lines are consumed in strict
''' order. Values come either from the last characters of a line or from fixed column slices, so
''' adding, removing or reordering a line in the file shifts every later field. A missing or empty
''' file leaves all settings unchanged.
''' </summary>
Module Module2

    Sub Leggi_File_ini()
        Dim A As String
        Dim B As Integer

        '*********************************************************************
        '23costA
        'Legge se esiste il File File_ini (per lettura variabili di ingresso)
        '*********************************************************************
        FileOpen(5, File_ini, OpenMode.Append)
        ' Opening in Append mode creates the file if it does not exist, so a length of zero covers
        ' both a missing file and an empty one; in that case nothing is read.
        If LOF(5) = 0 Then
            FileClose(5)
        Else

            ' The Append handle must be closed before the same file is reopened for Input on
            ' another file number.
            FileClose(5)
            '*************************************************************************
            '29costA
            'Legge file inizializzazione e sovrascrive quello creato dal Begin_Calcolo
            '*************************************************************************
            FileOpen(1, File_ini, OpenMode.Input)
            ' Finally closes file 1 even if a read fails, for example on a file with fewer lines
            ' than expected. There is no Catch, so the error still reaches the caller, and
            ' Imposta_Coeff_Parziali_di_Norma is skipped.
            Try
            A = LineInput(1)
            ' Only the final character counts, so a line ending in "2" sets Units to 2; a
            ' non-numeric final character makes Val return 0.
            Units = Val(Microsoft.VisualBasic.Right(A, 1))
            A = LineInput(1)
            Spinte_ko = Val(Microsoft.VisualBasic.Right(A, 1))
            A = LineInput(1)
            Approccio_Calcolo = Val(Microsoft.VisualBasic.Right(A, 1))
            A = LineInput(1)
            ' Val skips the leading spaces in the five-character tail, so a tail of " 25.5" gives
            ' 25.5.
            f_attr_V = Val(Microsoft.VisualBasic.Right(A, 5))
            ' The t_ copy starts equal to the f_ value read from the file.
            t_attr_V = f_attr_V
            A = LineInput(1)
            f_attr_B = Val(Microsoft.VisualBasic.Right(A, 5))
            t_attr_B = f_attr_B
            A = LineInput(1)
            f_Coe_B = Val(Microsoft.VisualBasic.Right(A, 5))
            t_Coe_B = f_Coe_B                                                                                                       'Inserito 26-01-03
            ' This line and the next are read and discarded; the first data row of the first block
            ' is the third line.
            A = LineInput(1)
            A = LineInput(1)
            A = LineInput(1)
            ' Each field is six characters starting at columns 36, 43 and 51. If a line is too
            ' short, Mid returns a shorter or empty string and Val yields 0 instead of raising an
            ' error.
            NTC08_EQU_1 = Val(Mid(A, 36, 6))
            NTC08_A1_1 = Val(Mid(A, 43, 6))
            NTC08_A2_1 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC08_EQU_2 = Val(Mid(A, 36, 6))
            NTC08_A1_2 = Val(Mid(A, 43, 6))
            NTC08_A2_2 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC08_EQU_3 = Val(Mid(A, 36, 6))
            NTC08_A1_3 = Val(Mid(A, 43, 6))
            NTC08_A2_3 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC08_EQU_4 = Val(Mid(A, 36, 6))
            NTC08_A1_4 = Val(Mid(A, 43, 6))
            NTC08_A2_4 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC08_EQU_5 = Val(Mid(A, 36, 6))
            NTC08_A1_5 = Val(Mid(A, 43, 6))
            NTC08_A2_5 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC08_EQU_6 = Val(Mid(A, 36, 6))
            NTC08_A1_6 = Val(Mid(A, 43, 6))
            NTC08_A2_6 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC08_EQU_7 = Val(Mid(A, 36, 6))
            NTC08_A1_7 = Val(Mid(A, 43, 6))
            NTC08_A2_7 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC08_EQU_8 = Val(Mid(A, 36, 6))
            NTC08_A1_8 = Val(Mid(A, 43, 6))
            NTC08_A2_8 = Val(Mid(A, 51, 6))
            ' One line is skipped before this block. Its second value starts at column 44, not 43.
            A = LineInput(1)
            A = LineInput(1)
            NTC08_M1_1 = Val(Mid(A, 36, 6))
            NTC08_M2_1 = Val(Mid(A, 44, 6))
            A = LineInput(1)
            NTC08_M1_2 = Val(Mid(A, 36, 6))
            NTC08_M2_2 = Val(Mid(A, 44, 6))
            A = LineInput(1)
            NTC08_M1_3 = Val(Mid(A, 36, 6))
            NTC08_M2_3 = Val(Mid(A, 44, 6))
            A = LineInput(1)
            NTC08_M1_4 = Val(Mid(A, 36, 6))
            NTC08_M2_4 = Val(Mid(A, 44, 6))
            A = LineInput(1)
            ' The line read just before this one is discarded.
            A = LineInput(1)
            NTC08_R1_CapP = Val(Mid(A, 36, 6))
            NTC08_R2_CapP = Val(Mid(A, 43, 6))
            NTC08_R3_CapP = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC08_R1_Sciv = Val(Mid(A, 36, 6))
            NTC08_R2_Sciv = Val(Mid(A, 43, 6))
            NTC08_R3_Sciv = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC08_R1_Rib = Val(Mid(A, 36, 6))
            NTC08_R2_Rib = Val(Mid(A, 43, 6))
            NTC08_R3_Rib = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC08_R1_Rp = Val(Mid(A, 36, 6))
            NTC08_R2_Rp = Val(Mid(A, 43, 6))
            NTC08_R3_Rp = Val(Mid(A, 51, 6))
            A = LineInput(1)
            ' This row carries a single value at column 43.
            NTC08_Fs_Gstab = Val(Mid(A, 43, 6))
            ' Two lines are skipped, and the third starts the second block, which has the same
            ' column layout as the first.
            A = LineInput(1)
            A = LineInput(1)
            A = LineInput(1)
            NTC18_EQU_1 = Val(Mid(A, 36, 6))
            NTC18_A1_1 = Val(Mid(A, 43, 6))
            NTC18_A2_1 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC18_EQU_2 = Val(Mid(A, 36, 6))
            NTC18_A1_2 = Val(Mid(A, 43, 6))
            NTC18_A2_2 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC18_EQU_3 = Val(Mid(A, 36, 6))
            NTC18_A1_3 = Val(Mid(A, 43, 6))
            NTC18_A2_3 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC18_EQU_4 = Val(Mid(A, 36, 6))
            NTC18_A1_4 = Val(Mid(A, 43, 6))
            NTC18_A2_4 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC18_EQU_5 = Val(Mid(A, 36, 6))
            NTC18_A1_5 = Val(Mid(A, 43, 6))
            NTC18_A2_5 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC18_EQU_6 = Val(Mid(A, 36, 6))
            NTC18_A1_6 = Val(Mid(A, 43, 6))
            NTC18_A2_6 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC18_EQU_7 = Val(Mid(A, 36, 6))
            NTC18_A1_7 = Val(Mid(A, 43, 6))
            NTC18_A2_7 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC18_EQU_8 = Val(Mid(A, 36, 6))
            NTC18_A1_8 = Val(Mid(A, 43, 6))
            NTC18_A2_8 = Val(Mid(A, 51, 6))
            A = LineInput(1)
            A = LineInput(1)
            NTC18_M1_1 = Val(Mid(A, 36, 6))
            NTC18_M2_1 = Val(Mid(A, 44, 6))
            A = LineInput(1)
            NTC18_M1_2 = Val(Mid(A, 36, 6))
            NTC18_M2_2 = Val(Mid(A, 44, 6))
            A = LineInput(1)
            NTC18_M1_3 = Val(Mid(A, 36, 6))
            NTC18_M2_3 = Val(Mid(A, 44, 6))
            A = LineInput(1)
            NTC18_M1_4 = Val(Mid(A, 36, 6))
            NTC18_M2_4 = Val(Mid(A, 44, 6))
            A = LineInput(1)
            A = LineInput(1)
            NTC18_R1_CapP = Val(Mid(A, 36, 6))
            NTC18_R2_CapP = Val(Mid(A, 43, 6))
            NTC18_R3_CapP = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC18_R1_Sciv = Val(Mid(A, 36, 6))
            NTC18_R2_Sciv = Val(Mid(A, 43, 6))
            NTC18_R3_Sciv = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC18_R1_Rib = Val(Mid(A, 36, 6))
            NTC18_R2_Rib = Val(Mid(A, 43, 6))
            NTC18_R3_Rib = Val(Mid(A, 51, 6))
            A = LineInput(1)
            NTC18_R1_Rp = Val(Mid(A, 36, 6))
            NTC18_R2_Rp = Val(Mid(A, 43, 6))
            NTC18_R3_Rp = Val(Mid(A, 51, 6))
            A = LineInput(1)
            ' The line read just before this one is discarded. Each of the next four rows holds
            ' one value at column 36.
            A = LineInput(1)
            NTC18_R4_CapP = Val(Mid(A, 36, 6))
            A = LineInput(1)
            NTC18_R4_Sciv = Val(Mid(A, 36, 6))
            A = LineInput(1)
            NTC18_R4_Rib = Val(Mid(A, 36, 6))
            A = LineInput(1)
            NTC18_R4_Rp = Val(Mid(A, 36, 6))
            A = LineInput(1)
            NTC18_Fs_Gstab = Val(Mid(A, 43, 6))
            A = LineInput(1)
            ' Input reads one delimited value rather than a whole line. It gives the count of
            ' entries in the list that follows.
            Input(1, N_tipologie)
            ' Both arrays get upper bound N_tipologie, and index 0 is left unused. With a count of
            ' 0, the loop below does not run.
            ReDim Tipo_Forza(N_tipologie)
            ReDim CSI2(N_tipologie)
            For B = 1 To N_tipologie
                ' Each entry is a pair read in order: first the CSI2 value, then the Tipo_Forza
                ' value.
                Input(1, CSI2(B))
                Input(1, Tipo_Forza(B))
            Next B
            A = LineInput(1)
            f_Rp = Val(Microsoft.VisualBasic.Right(A, 5))      'inserito 04-12-06
            t_Rp = f_Rp                                        'inserito 04-12-06
            A = LineInput(1)
            ' Normativa keeps the last five characters as text, without numeric conversion.
            Normativa = Microsoft.VisualBasic.Right(A, 5)
            ' This call comes last, so it sees every value loaded above, including Normativa.
            Imposta_Coeff_Parziali_di_Norma()
            Finally
            FileClose(1)
            End Try

        End If

    End Sub

End Module
