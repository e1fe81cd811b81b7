''' <summary>
''' Fills the about box on load with the version, a contact block, a licence line chosen from the
''' demo flag and the installation code's length, and the text of INFO.txt read line by line from
''' the installation directory.
''' </summary>
Public Class FormAbout

    Private Sub FormAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Label2.Text = Versione_Programma

        Label3.Text = vbCrLf & "Autore: Ing. Paolo Neri" & vbCrLf & _
            "Tel. 555.0100000" & vbCrLf & vbCrLf & _
            "paolo.neri@studio.example" & vbCrLf & vbCrLf
        If Versione_DEMO = 0 Then
            ' A 10-character code is shown as an installation number, and a 22-character code as a
            ' timed licence with its expiry DATA_SCADENZA. Any other length adds nothing.
            If Len(Codice_Installazione) = 10 Then
                Label3.Text = Label3.Text & _
                                "Installazione N.:      " & CStr(Codice_Installazione)
            End If
            If Len(Codice_Installazione) = 22 Then
                Label3.Text = Label3.Text & _
                                "VERSIONE DEL PROGRAMMA A TEMPO N.: " & Codice_Installazione & "" & vbLf & vbCr & "Il periodo di prova scadrà il " & DATA_SCADENZA
            End If

        Else
            Label3.Text = Label3.Text & _
                        "-- VERSIONE DEMO --"
        End If

        'INFO PROGRAMMA
        Dim FileStato As String = Directory_Installazione & "\INFO.txt"
        FileOpen(1, FileStato, OpenMode.Input)
        Dim TT As String = ""
        ' LOF gives the file length in bytes, so an empty file leaves Label6 blank.
        If LOF(1) = 0 Then
            TT = ""
        Else
            Dim T$
            Do While Not EOF(1)
                T$ = LineInput(1)
                TT = TT & T$ & vbLf & vbCr
            Loop
        End If
        FileClose(1)
        Label6.Text = TT
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()

    End Sub


End Class
