' Copies the partial safety coefficients for the building code named in Normativa ("NTC08" or
' "NTC18") into module-level variables, and reads two ini files into module-level tables. The
' first sub fills both the working coefficients and their t-prefixed copies, while the second
' refreshes only the t copies. Both readers use the same legacy-file idiom: open in Append mode to
' create or measure the file, then reopen it for Input only if it is not empty. Reads are strictly
' sequential, so each count must be read before the loops that use it, and N_Comb and
' N_Comb_Totali must be set before Leggi_File_CB_ini runs.
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports System.Math

Partial Module Module2

#Region "sub"

    ' ==============================================================
    Sub Imposta_Coeff_Parziali_di_Norma()

        ' These three f_ values come from their t_ counterparts before any code check, so they are
        ' set even when Normativa matches neither branch.
        f_attr_V = t_attr_V
        f_attr_B = t_attr_B
        f_Coe_B = t_Coe_B

        ' Only these two exact strings select a coefficient set. Any other value leaves every EQU,
        ' A, M, R and Gstab variable as it was.
        If Normativa = "NTC08" Then

            ' Each working coefficient is set first and then copied into its t-prefixed twin, so
            ' after this sub the two sets start out equal.
            EQU_1 = NTC08_EQU_1
            tEQU_1 = EQU_1

            EQU_2 = NTC08_EQU_2
            tEQU_2 = EQU_2

            EQU_3 = NTC08_EQU_3
            tEQU_3 = EQU_3

            EQU_4 = NTC08_EQU_4
            tEQU_4 = EQU_4

            EQU_5 = NTC08_EQU_5
            tEQU_5 = EQU_5
            EQU_6 = NTC08_EQU_6
            tEQU_6 = EQU_6
            EQU_7 = NTC08_EQU_7
            tEQU_7 = EQU_7
            EQU_8 = NTC08_EQU_8
            tEQU_8 = EQU_8


            A1_1 = NTC08_A1_1
            tA1_1 = A1_1
            A1_2 = NTC08_A1_2
            tA1_2 = A1_2
            A1_3 = NTC08_A1_3
            tA1_3 = A1_3
            A1_4 = NTC08_A1_4
            tA1_4 = A1_4
            A1_5 = NTC08_A1_5
            tA1_5 = A1_5

            A1_6 = NTC08_A1_6
            tA1_6 = A1_6
            A1_7 = NTC08_A1_7
            tA1_7 = A1_7
            A1_8 = NTC08_A1_8
            tA1_8 = A1_8

            A2_1 = NTC08_A2_1
            tA2_1 = A2_1
            A2_2 = NTC08_A2_2
            tA2_2 = A2_2
            A2_3 = NTC08_A2_3
            tA2_3 = A2_3
            A2_4 = NTC08_A2_4
            tA2_4 = A2_4
            A2_5 = NTC08_A2_5
            tA2_5 = A2_5
            A2_6 = NTC08_A2_6
            tA2_6 = A2_6
            A2_7 = NTC08_A2_7
            tA2_7 = A2_7
            A2_8 = NTC08_A2_8
            tA2_8 = A2_8

            M1_1 = NTC08_M1_1
            tM1_1 = M1_1
            M1_2 = NTC08_M1_2
            tM1_2 = M1_2
            M1_3 = NTC08_M1_3
            tM1_3 = M1_3
            M1_4 = NTC08_M1_4
            tM1_4 = M1_4

            M2_1 = NTC08_M2_1
            tM2_1 = M2_1
            M2_2 = NTC08_M2_2
            tM2_2 = M2_2
            M2_3 = NTC08_M2_3
            tM2_3 = M2_3
            M2_4 = NTC08_M2_4
            tM2_4 = M2_4

            R1_CapP = NTC08_R1_CapP
            tR1_CapP = R1_CapP
            R2_CapP = NTC08_R2_CapP
            tR2_CapP = R2_CapP
            R3_CapP = NTC08_R3_CapP
            tR3_CapP = R3_CapP

            R1_Sciv = NTC08_R1_Sciv
            tR1_Sciv = R1_Sciv
            R2_Sciv = NTC08_R2_Sciv
            tR2_Sciv = R2_Sciv
            R3_Sciv = NTC08_R3_Sciv
            tR3_Sciv = R3_Sciv

            R1_Rib = NTC08_R1_Rib
            tR1_Rib = R1_Rib
            R2_Rib = NTC08_R2_Rib
            tR2_Rib = R2_Rib
            R3_Rib = NTC08_R3_Rib
            tR3_Rib = R3_Rib


            R1_Rp = NTC08_R1_Rp
            tR1_Rp = R1_Rp
            R2_Rp = NTC08_R2_Rp
            tR2_Rp = R2_Rp
            R3_Rp = NTC08_R3_Rp
            tR3_Rp = R3_Rp

            ' The stability factor is stored as Fs_Gstab, but its copy goes into tR2_Gstab, not
            ' into a name that matches it.
            Fs_Gstab = NTC08_Fs_Gstab
            tR2_Gstab = Fs_Gstab

        End If

        ' This branch adds the R4 group, which the NTC08 branch never touches. After an NTC08
        ' load, R4_* and tR4_* keep whatever values they held before.
        If Normativa = "NTC18" Then

            EQU_1 = NTC18_EQU_1
            tEQU_1 = EQU_1

            EQU_2 = NTC18_EQU_2
            tEQU_2 = EQU_2
            EQU_3 = NTC18_EQU_3
            tEQU_3 = EQU_3
            EQU_4 = NTC18_EQU_4
            tEQU_4 = EQU_4
            EQU_5 = NTC18_EQU_5
            tEQU_5 = EQU_5
            EQU_6 = NTC18_EQU_6
            tEQU_6 = EQU_6
            EQU_7 = NTC18_EQU_7
            tEQU_7 = EQU_7
            EQU_8 = NTC18_EQU_8
            tEQU_8 = EQU_8

            A1_1 = NTC18_A1_1
            tA1_1 = A1_1
            A1_2 = NTC18_A1_2
            tA1_2 = A1_2
            A1_3 = NTC18_A1_3
            tA1_3 = A1_3
            A1_4 = NTC18_A1_4
            tA1_4 = A1_4
            A1_5 = NTC18_A1_5
            tA1_5 = A1_5

            A1_6 = NTC18_A1_6
            tA1_6 = A1_6
            A1_7 = NTC18_A1_7
            tA1_7 = A1_7
            A1_8 = NTC18_A1_8
            tA1_8 = A1_8


            A2_1 = NTC18_A2_1
            tA2_1 = A2_1
            A2_2 = NTC18_A2_2
            tA2_2 = A2_2
            A2_3 = NTC18_A2_3
            tA2_3 = A2_3
            A2_4 = NTC18_A2_4
            tA2_4 = A2_4
            A2_5 = NTC18_A2_5
            tA2_5 = A2_5
            A2_6 = NTC18_A2_6
            tA2_6 = A2_6
            A2_7 = NTC18_A2_7
            tA2_7 = A2_7
            A2_8 = NTC18_A2_8
            tA2_8 = A2_8

            M1_1 = NTC18_M1_1
            tM1_1 = M1_1
            M1_2 = NTC18_M1_2
            tM1_2 = M1_2
            M1_3 = NTC18_M1_3
            tM1_3 = M1_3
            M1_4 = NTC18_M1_4
            tM1_4 = M1_4

            M2_1 = NTC18_M2_1
            tM2_1 = M2_1
            M2_2 = NTC18_M2_2
            tM2_2 = M2_2
            M2_3 = NTC18_M2_3
            tM2_3 = M2_3
            M2_4 = NTC18_M2_4
            tM2_4 = M2_4

            R1_CapP = NTC18_R1_CapP
            tR1_CapP = R1_CapP
            R2_CapP = NTC18_R2_CapP
            tR2_CapP = R2_CapP
            R3_CapP = NTC18_R3_CapP
            tR3_CapP = R3_CapP

            R1_Sciv = NTC18_R1_Sciv
            tR1_Sciv = R1_Sciv
            R2_Sciv = NTC18_R2_Sciv
            tR2_Sciv = R2_Sciv
            R3_Sciv = NTC18_R3_Sciv
            tR3_Sciv = R3_Sciv

            R1_Rib = NTC18_R1_Rib
            tR1_Rib = R1_Rib
            R2_Rib = NTC18_R2_Rib
            tR2_Rib = R2_Rib
            R3_Rib = NTC18_R3_Rib
            tR3_Rib = R3_Rib

            R1_Rp = NTC18_R1_Rp
            tR1_Rp = R1_Rp
            R2_Rp = NTC18_R2_Rp
            tR2_Rp = R2_Rp
            R3_Rp = NTC18_R3_Rp
            tR3_Rp = R3_Rp

            R4_CapP = NTC18_R4_CapP
            tR4_CapP = R4_CapP
            R4_Sciv = NTC18_R4_Sciv
            tR4_Sciv = R4_Sciv
            R4_Rib = NTC18_R4_Rib
            tR4_Rib = R4_Rib
            R4_Rp = NTC18_R4_Rp
            tR4_Rp = R4_Rp

            Fs_Gstab = NTC18_Fs_Gstab
            tR2_Gstab = Fs_Gstab

        End If

    End Sub
    ' ==============================================================
    Sub Carica_Coeff_Parziali_di_Norma()

        ' Unlike Imposta_Coeff_Parziali_di_Norma, this sub writes only the t-prefixed copies. The
        ' working coefficients and the f_ values stay unchanged, so the t set can be reset to the
        ' code defaults without disturbing the values in use.
        If Normativa = "NTC08" Then

            tEQU_1 = NTC08_EQU_1
            tEQU_2 = NTC08_EQU_2
            tEQU_3 = NTC08_EQU_3
            tEQU_4 = NTC08_EQU_4
            tEQU_5 = NTC08_EQU_5
            tEQU_6 = NTC08_EQU_6
            tEQU_7 = NTC08_EQU_7
            tEQU_8 = NTC08_EQU_8

            tA1_1 = NTC08_A1_1
            tA1_2 = NTC08_A1_2
            tA1_3 = NTC08_A1_3
            tA1_4 = NTC08_A1_4
            tA1_5 = NTC08_A1_5

            tA1_6 = NTC08_A1_6
            tA1_7 = NTC08_A1_7
            tA1_8 = NTC08_A1_8

            tA2_1 = NTC08_A2_1
            tA2_2 = NTC08_A2_2
            tA2_3 = NTC08_A2_3
            tA2_4 = NTC08_A2_4
            tA2_5 = NTC08_A2_5
            tA2_6 = NTC08_A2_6
            tA2_7 = NTC08_A2_7
            tA2_8 = NTC08_A2_8

            tM1_1 = NTC08_M1_1
            tM1_2 = NTC08_M1_2
            tM1_3 = NTC08_M1_3
            tM1_4 = NTC08_M1_4

            tM2_1 = NTC08_M2_1
            tM2_2 = NTC08_M2_2
            tM2_3 = NTC08_M2_3
            tM2_4 = NTC08_M2_4

            tR1_CapP = NTC08_R1_CapP
            tR2_CapP = NTC08_R2_CapP
            tR3_CapP = NTC08_R3_CapP

            tR1_Sciv = NTC08_R1_Sciv
            tR2_Sciv = NTC08_R2_Sciv
            tR3_Sciv = NTC08_R3_Sciv

            tR1_Rib = NTC08_R1_Rib
            tR2_Rib = NTC08_R2_Rib
            tR3_Rib = NTC08_R3_Rib

            tR1_Rp = NTC08_R1_Rp
            tR2_Rp = NTC08_R2_Rp
            tR3_Rp = NTC08_R3_Rp

            tR2_Gstab = NTC08_Fs_Gstab
        End If

        If Normativa = "NTC18" Then

            tEQU_1 = NTC18_EQU_1
            tEQU_2 = NTC18_EQU_2
            tEQU_3 = NTC18_EQU_3
            tEQU_4 = NTC18_EQU_4
            tEQU_5 = NTC18_EQU_5
            tEQU_6 = NTC18_EQU_6
            tEQU_7 = NTC18_EQU_7
            tEQU_8 = NTC18_EQU_8

            tA1_1 = NTC18_A1_1
            tA1_2 = NTC18_A1_2
            tA1_3 = NTC18_A1_3
            tA1_4 = NTC18_A1_4
            tA1_5 = NTC18_A1_5

            tA1_6 = NTC18_A1_6
            tA1_7 = NTC18_A1_7
            tA1_8 = NTC18_A1_8

            tA2_1 = NTC18_A2_1
            tA2_2 = NTC18_A2_2
            tA2_3 = NTC18_A2_3
            tA2_4 = NTC18_A2_4
            tA2_5 = NTC18_A2_5
            tA2_6 = NTC18_A2_6
            tA2_7 = NTC18_A2_7
            tA2_8 = NTC18_A2_8

            tM1_1 = NTC18_M1_1
            tM1_2 = NTC18_M1_2
            tM1_3 = NTC18_M1_3
            tM1_4 = NTC18_M1_4

            tM2_1 = NTC18_M2_1
            tM2_2 = NTC18_M2_2
            tM2_3 = NTC18_M2_3
            tM2_4 = NTC18_M2_4

            tR1_CapP = NTC18_R1_CapP
            tR2_CapP = NTC18_R2_CapP
            tR3_CapP = NTC18_R3_CapP
            ' R4 copies are reloaded only for NTC18, which matches the Imposta branch.
            tR4_CapP = NTC18_R4_CapP

            tR1_Sciv = NTC18_R1_Sciv
            tR2_Sciv = NTC18_R2_Sciv
            tR3_Sciv = NTC18_R3_Sciv
            tR4_Sciv = NTC18_R4_Sciv

            tR1_Rib = NTC18_R1_Rib
            tR2_Rib = NTC18_R2_Rib
            tR3_Rib = NTC18_R3_Rib
            tR4_Rib = NTC18_R4_Rib

            tR1_Rp = NTC18_R1_Rp
            tR2_Rp = NTC18_R2_Rp
            tR3_Rp = NTC18_R3_Rp
            tR4_Rp = NTC18_R4_Rp

            tR2_Gstab = NTC18_Fs_Gstab
        End If

    End Sub
    ' ==============================================================
    ''' <summary>
    ''' Legge/crea il file File_SIS_ini
    ''' </summary>
    Sub Leggi_File_SIS_ini()

        Dim i As Integer, [Is] As Integer, ii As Integer
        Dim ricerca As String
        Dim nn As Long

        ' Append mode creates the file if it does not exist and does not truncate it. LOF then
        ' gives its length in bytes, and a length of 0 means a new or empty file, so nothing is
        ' read and all tables keep their previous contents.
        FileOpen(5, File_SIS_ini, OpenMode.Append)
        nn = LOF(5)                     ' determina la lunghezza
        If nn = 0 Then
            FileClose(5)                    ' se il file non esiste lo crea e lo chiude
        Else
            FileClose(5)
            FileOpen(1, File_SIS_ini, OpenMode.Input)
            ' With no Catch, a read error still reaches the caller, but Finally makes sure file
            ' number 1 is closed first.
            Try

            ' Each section has the same layout: a description line read whole and discarded, a
            ' count, then comma- or line-separated fields read by Input.
            ricerca = LineInput(1) ' legge descrizione
            Input(1, Num_Tipi_Suolo)
            ' Tipo_Suolo is filled from index 1, so it must already be sized to at least
            ' Num_Tipi_Suolo. A count of 0 skips the loop.
            For ii = 1 To Num_Tipi_Suolo
                Input(1, Tipo_Suolo(ii))
            Next
            ' Two description lines come between the soil list and the beta count, and both are
            ' consumed here.
            ricerca = LineInput(1) ' legge descrizione
            ricerca = LineInput(1) ' legge descrizione
            Input(1, Num_Casi_Beta)
            For ii = 1 To Num_Casi_Beta
                Input(1, DescrizioneBETA(ii))
                ' The limit comes from the last three characters of the description through Val. A
                ' description ending in "150" gives 150, while one whose last three characters
                ' start with a non-digit gives 0.
                Limite_BETA(ii) = Val(Right(DescrizioneBETA(ii), 3))
                ' Each beta case row holds one value per soil type, so Num_Tipi_Suolo must be read
                ' before this loop, and BETA is indexed (case, soil) from 1.
                For [Is] = 1 To Num_Tipi_Suolo
                    Input(1, BETA(ii, [Is]))
                Next
            Next

            ricerca = LineInput(1) ' legge descrizione
            Input(1, Num_Casi_Beta_GSTAB)
            ' The GSTAB table follows the same layout and uses the same soil count as the BETA
            ' table above.
            For ii = 1 To Num_Casi_Beta_GSTAB
                Input(1, DescrizioneBETA_GSTAB(ii))
                ' The limit is derived the same way, from the last three characters of the GSTAB
                ' description.
                Limite_BETA_GSTAB(ii) = Val(Right(DescrizioneBETA_GSTAB(ii), 3))
                For [Is] = 1 To Num_Tipi_Suolo
                    Input(1, BETA_GSTAB(ii, [Is]))
                Next
            Next

            ' The last section has one description line followed by two scalars, with no count.
            ricerca = LineInput(1) ' legge descrizione
            Input(1, BETA_NTC18)
            Input(1, Incr_Coeff_Betam_NTC18)

            Finally
                FileClose(1)
            End Try
        End If
    End Sub

    Sub Leggi_File_CB_ini()

        Dim i As Integer
        Dim nn As Long

        ' This is the same create-or-measure step as in Leggi_File_SIS_ini: an empty or newly
        ' created file is left unread.
        FileOpen(5, File_CB_ini, OpenMode.Append)
        nn = LOF(5)                     ' determina la lunghezza
        If nn = 0 Then
            FileClose(5)                    ' se il file non esiste lo crea e lo chiude
        Else
            FileClose(5)
            FileOpen(1, File_CB_ini, OpenMode.Input)
            Try

            ' ReDim without Preserve discards any earlier contents. Comb_Description is only
            ' resized here (indices 0 to N_Comb) and is not filled.
            ReDim Comb_Description(N_Comb)
            ' NC_Descrizioni gets indices 0 to N_Comb_Totali, and index 0 is never written by the
            ' loop. If the file has fewer than N_Comb_Totali lines, LineInput raises an
            ' end-of-file error, and Finally still closes the file.
            ReDim NC_Descrizioni(N_Comb_Totali)
            For i = 1 To N_Comb_Totali
                ' Each description is a whole line taken with LineInput, so commas inside it are
                ' kept instead of splitting the text into fields as Input would.
                NC_Descrizioni(i) = LineInput(1)
            Next

            Finally
                FileClose(1)
            End Try
        End If

    End Sub
    ' ==============================================================
#End Region


End Module
