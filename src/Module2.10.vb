Partial Module Module2

    ''' <summary>
    ''' Sets Dati_cambiati to True when the data in memory differ from the open project file
    ''' NomeFileInput or, with no project open, from the snapshot FILE_TEMP1 that startup and New
    ''' save. The data are written with Salva_Dati to the scratch file FILE_TEMP and
    ''' compared line by line with that file; the first line, which holds only the program
    ''' version, is not compared. The scratch file is deleted afterwards.
    ''' </summary>
    Sub Verifica_Dati_Cambiati()

        Dim File_Confronto As String
        Dim Righe_Memoria(), Righe_File() As String
        Dim i As Integer

        Dati_cambiati = False

        If NomeFileInput <> "" Then
            File_Confronto = NomeFileInput
        Else
            File_Confronto = FILE_TEMP1
        End If

        Salva_Dati(FILE_TEMP)
        Righe_Memoria = System.IO.File.ReadAllLines(FILE_TEMP)
        Kill(FILE_TEMP)

        ' A reference file that no longer exists cannot match the data in memory.
        If Dir(File_Confronto) = "" Then
            Dati_cambiati = True
            Exit Sub
        End If
        Righe_File = System.IO.File.ReadAllLines(File_Confronto)

        If Righe_File.Length <> Righe_Memoria.Length Then
            Dati_cambiati = True
            Exit Sub
        End If
        For i = 1 To Righe_Memoria.Length - 1
            If Righe_File(i) <> Righe_Memoria(i) Then
                Dati_cambiati = True
                Exit Sub
            End If
        Next i

    End Sub

End Module
