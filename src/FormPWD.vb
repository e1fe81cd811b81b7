''' <summary>
''' Shows the computer's network adapters so the user can pick one whose ID is sent off to obtain an
''' activation code, then validates the code typed into TB_PASSWORD and saves it. Load fills the
''' grid from the shared 1-based arrays Indirizzo_IP and Descrizione_Scheda. TextChanged sets the
''' shared Versione_DEMO and Codice_Installazione and enables OK only for an accepted code. OK
''' writes Codice_Installazione to File_Pwd. Activated copies the stored code back into the box, so
''' the TextChanged check runs again whenever the form is shown.
''' </summary>
Public Class FormPWD

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent

    End Sub

    ''' <summary>
    ''' Backing table for DataGrid1; its row N-1 holds adapter N from the 1-based arrays.
    ''' </summary>
    Dim DT1 As New DataTable

    Private Sub FormPWD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no adapters there is nothing to bind a code to, so the program is put in demo mode
        ' and the form closes before the grid is built.
        If Nro_indirizzi = 0 Then
            MsgBox("                         Attenzione!                     " & vbCrLf & "Impossibile riconoscere le schede di rete del computer   " & vbCrLf & "In mancanza di una scheda di rete valida non è possibile " & vbCrLf & "definire un codice di attivazione. Il programma può essere" & vbCrLf & "utilizzato soltanto in versione DEMO")
            Versione_DEMO = 1
            Me.Close()
            Exit Sub
        End If
        Button_OK.Enabled = False

        Dim DC As DataColumn = New DataColumn
        DC.ColumnName = "Codice ID"
        DT1.Columns.Add(DC)
        DC = New DataColumn
        DC.ColumnName = "Descrizione"
        DT1.Columns.Add(DC)

        '_________________________________________________se è finito sul tavolo qualcosa
        DataGrid1.DataSource = DT1
        DT1.Clear()
        '_________________________________________________
        Dim TBR As DataRow
        For I = 1 To Nro_indirizzi
            TBR = DT1.NewRow
            TBR(0) = Indirizzo_IP(I)
            TBR(1) = Descrizione_Scheda(I)
            DT1.Rows.Add(TBR)
        Next I


        ' Selecting row 0 and showing Indirizzo_IP(1) assumes at least one adapter, which the
        ' check above guarantees.
        DataGrid1.Select(0)
        TB_Codice.Text = Indirizzo_IP(1)

        '.......................................................
        Dim Str As String
        Str = ""
        Str = Str & "Per Attivare la presente copia del programma è necessario acquistare un codice in attivazione" & vbCrLf
        Str = Str & vbCrLf
        Str = Str & "Per ottenere il codice di attivazione:" & vbCrLf
        Str = Str & "- selezionare una SCHEDA DI RETE tra quelle elencate nella tabella sottostante" & vbCrLf
        Str = Str & "- inviare il codice ID della scheda selezionata a:" & vbCrLf
        Str = Str & vbCrLf
        Str = Str & "     Ing. Paolo Rossi" & vbCrLf
        Str = Str & vbCrLf
        Str = Str & vbCrLf
        Str = Str & "     Tel. 555.0100000 " & vbCrLf
        Str = Str & vbCrLf
        Str = Str & "N.B.:" & vbCrLf
        Str = Str & "Si consiglia di selezionare, se disponibile, una scheda di rete di tipo rimovibile (ad es. un adattatore Wireless Usb)" & vbCrLf
        Str = Str & "così che, in caso di installazione del software su un altro dispositivo, sarà sufficiente spostare la scheda " & vbCrLf
        Str = Str & "senza dover richiedere un nuovo Codice Attivazione" & vbCrLf
        Str = Str & vbCrLf
        Str = Str & "Si consiglia inoltre di utilizzare la utility ""Copia (Ctrl C) / Incolla (Ctrl V)""" & vbCrLf
        Str = Str & "sull'indirizzo della scheda di rete per evitare eventuali errori di trascrizione" & vbCrLf
        Label2.Text = Str


    End Sub

    Private Sub DataGrid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged
        Dim RR As Integer
        RR = DataGrid1.CurrentRowIndex
        ' Grid rows are 0-based and the adapter arrays are 1-based, so row 0 maps to index 1.
        TB_Codice.Text = Indirizzo_IP(RR + 1)
    End Sub

    Private Sub TB_PASSWORD_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_PASSWORD.TextChanged
        Dim I As Integer
        Dim Sum As Integer
        Dim Str1 As String
        Dim D2 As Date
        Dim Str2 As String

        Str1 = Trim(TB_PASSWORD.Text)
        ' Any length other than 10 or 22 leaves OK disabled but keeps the previous Versione_DEMO
        ' and Codice_Installazione.
        Button_OK.Enabled = False

        If Len(Str1) = 10 Then
            '___________________________________________controllo se è una chiave di attivazione definitiva
            For I = 1 To Nro_indirizzi
                If Str1 = Password(I) Then
                    Versione_DEMO = 0
                    Codice_Installazione = Str1
                    Button_OK.Enabled = True
                    Exit For
                Else
                    Versione_DEMO = 1
                    Codice_Installazione = "-"
                    Button_OK.Enabled = False
                End If
            Next I
        End If
        If Len(Str1) = 22 Then
            '___________________________________________controllo se è una chiave di attivazione temporanea
            For I = 1 To Nro_indirizzi
                If Microsoft.VisualBasic.Left(Str1, 10) = Password_Primaria(I) Then
                    '____________________________________________________controllo la chiave secondaria
                    Sum = 0
                    ' Val of a non-digit character adds 0, so only digits count toward the
                    ' checksum.
                    For J = 11 To 21
                        Sum = Sum + Val(Mid(Str1, J, 1))
                    Next J
                    ' The 22nd character must equal the last digit of the sum of characters 11 to
                    ' 21. For example, characters 11-21 of "10524237003" sum to 27, so the 22nd
                    ' character must be "7".
                    If Microsoft.VisualBasic.Right(Sum.ToString, 1) = Microsoft.VisualBasic.Right(Str1, 1) Then
                        '..........................................................chiave valida
                        Str2 = Mid(Str1, 16, 1)
                        Str2 = Str2 & Mid(Str1, 13, 1)
                        Str2 = Str2 & "/"
                        Str2 = Str2 & Mid(Str1, 19, 1)
                        Str2 = Str2 & Mid(Str1, 17, 1)
                        Str2 = Str2 & "/"
                        Str2 = Str2 & Mid(Str1, 14, 1)
                        Str2 = Str2 & Mid(Str1, 12, 1)
                        Str2 = Str2 & Mid(Str1, 21, 1)
                        Str2 = Str2 & Mid(Str1, 20, 1)
                        ' The date has no time part, so it is midnight. Comparing it with Now
                        ' means the code stops being accepted at the start of that day.
                        DATA_SCADENZA = CDate(Str2)
                        D2 = Date.Now
                        If DATA_SCADENZA >= D2 Then
                            Versione_DEMO = 0
                            Codice_Installazione = Str1
                            Button_OK.Enabled = True
                            Exit For
                        Else
                            Versione_DEMO = 1
                            Codice_Installazione = "-"
                            Button_OK.Enabled = False
                        End If
                    Else
                        Versione_DEMO = 1
                        Codice_Installazione = "-"
                        Button_OK.Enabled = False
                    End If
                Else
                    Versione_DEMO = 1
                    Codice_Installazione = "-"
                    Button_OK.Enabled = False
                End If
            Next I
        End If

    End Sub

    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        ' OpenMode.Output replaces any earlier contents of File_Pwd with the single accepted code.
        FileOpen(1, File_Pwd, OpenMode.Output)
        PrintLine(1, Codice_Installazione)
        FileClose(1)

        Me.Close()
    End Sub

    Private Sub FormPWD_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Setting Text raises TB_PASSWORD_TextChanged, so a stored temporary code is checked
        ' against today's date each time the form is activated.
        TB_PASSWORD.Text = Codice_Installazione
    End Sub
End Class
