''' <summary>
''' Input window for the soil layers behind and in front of the wall, the soil under the
''' foundation, the water levels and the passive resistance. The two DataTables and the text boxes
''' only hold formatted text; the shared variables are written from them, through Val, only when
''' Ok is pressed, so Annulla leaves every value as it was.
''' </summary>
Public Class Form4

    ''' <summary>
    ''' Both tables have five columns in fixed order: h, p.s., Coe, Phi, Alpha. Row r holds layer
    ''' r + 1, and layer 1 is the lowest one, starting at the foundation plane.
    ''' </summary>
    Dim DTStrati As New DataTable
    Dim DTStrati_Ant As New DataTable

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim U_Gamma As String = ""
        Dim U_Coe As String = ""

        ' Units only changes the captions; no value is converted anywhere in this form.
        Select Case Units
            Case 1
                U_Gamma = "[t/m3]" : U_Coe = "[t/m2]"
            Case 2
                U_Gamma = "[kg/m3]" : U_Coe = "[kg/m2]"
            Case 3
                U_Gamma = "[kN/m3]" : U_Coe = "[kPa]"
            Case 4
                U_Gamma = "[MN/m3]" : U_Coe = "[MPa]"
        End Select

        Crea_Colonne(DTStrati, U_Gamma, U_Coe)
        Crea_Colonne(DTStrati_Ant, U_Gamma, U_Coe)
        Lbl_GammaB.Text = "P.S. (GammaB) " & U_Gamma & ":"
        Lbl_CoeB.Text = "Coesione (COEB) " & U_Coe & ":"

        ' The rows are loaded before the counters are set, so the ValueChanged raised here finds
        ' the table already at the right size.
        Carica_Strati(DTStrati, Numstrati, H_Strato, Gamma_Strato, Coe_Strato, Phi_Strato, Alpha_Strato)
        Carica_Strati(DTStrati_Ant, Numstrati_Ant, H_Strato_Ant, Gamma_Strato_Ant, Coe_Strato_Ant, Phi_Strato_Ant, Alpha_Strato_Ant)
        NUD_Monte.Maximum = NumstratiMax
        NUD_Monte.Value = Numstrati
        NUD_Valle.Maximum = NumstratiMax_Ant
        NUD_Valle.Value = Numstrati_Ant

        ' Rows are added and removed only through the counters, so the grids offer neither a
        ' new-row line nor deletion.
        DTStrati.DefaultView.AllowNew = False
        DTStrati.DefaultView.AllowDelete = False
        DTStrati_Ant.DefaultView.AllowNew = False
        DTStrati_Ant.DefaultView.AllowDelete = False
        DataGridM.DataSource = DTStrati.DefaultView
        DataGridV.DataSource = DTStrati_Ant.DefaultView

        TBox_GammaB.Text = Testo(Gamma_Base)
        TBox_CoeB.Text = Testo(Coe_Base)
        TBox_PhiB.Text = Testo(Phi_Base)
        TBox_AlphaM.Text = Testo(Alpha_Monte_Base)
        TBox_AlphaV.Text = Testo(Alpha_Valle_Base)
        TBox_Hw.Text = Testo(Hw)
        TBox_HwA.Text = Testo(HwA)

        CB_Anteriore.Checked = Considera_Terreno_Anteriore
        CB_SuFondazione.Checked = Considera_Terreno_Su_Fondazione
        CB_Passiva.Checked = Considera_Resistenza_Passiva
        ' f_Rp is saved with three decimals, so it is shown with three as well.
        TBox_fRp.Text = Format(f_Rp, "##0.000")
        Mid(TBox_fRp.Text, Len(TBox_fRp.Text) - 3, 1) = "."

        Label1.Text = "Nota:" & vbCrLf
        Label1.Text = Label1.Text & "Lo strato n.1 é il più basso e parte dal piano di fondazione;" & vbCrLf
        Label1.Text = Label1.Text & "h = altezza dello strato, Alpha = inclinazione sull'orizzontale." & vbCrLf
        Label1.Text = Label1.Text & vbCrLf
        Label1.Text = Label1.Text & "Le altezze di falda sono misurate dal piano di fondazione;" & vbCrLf
        Label1.Text = Label1.Text & "Hw = -50 indica falda assente." & vbCrLf
        Label1.Text = Label1.Text & vbCrLf
        Label1.Text = Label1.Text & "Usare il punto come separatore decimale."
    End Sub

    ''' <summary>
    ''' Adds the five columns. New rows default to "0.00" in every column, so a layer added by the
    ''' counter starts at zero.
    ''' </summary>
    Private Sub Crea_Colonne(ByVal DT As DataTable, ByVal U_Gamma As String, ByVal U_Coe As String)
        Dim dc As DataColumn

        dc = New DataColumn()
        dc.ColumnName = "h [m]"
        dc.DefaultValue = "0.00"
        DT.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "P.S. " & U_Gamma
        dc.DefaultValue = "0.00"
        DT.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "Coe " & U_Coe
        dc.DefaultValue = "0.00"
        DT.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "Phi [°]"
        dc.DefaultValue = "0.00"
        DT.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "Alpha [°]"
        dc.DefaultValue = "0.00"
        DT.Columns.Add(dc)
    End Sub

    ''' <summary>
    ''' Rebuilds a table with one row per layer, 1 to N, from the five shared arrays.
    ''' </summary>
    Private Sub Carica_Strati(ByVal DT As DataTable, ByVal N As Integer, ByVal H() As Single, ByVal Gamma() As Single, ByVal Coe() As Single, ByVal Phi() As Single, ByVal Alpha() As Single)
        Dim irow As Integer
        Dim drow As DataRow

        DT.Clear()
        For irow = 1 To N
            drow = DT.NewRow()
            drow(0) = Testo(H(irow))
            drow(1) = Testo(Gamma(irow))
            drow(2) = Testo(Coe(irow))
            drow(3) = Testo(Phi(irow))
            drow(4) = Testo(Alpha(irow))
            DT.Rows.Add(drow)
        Next irow
    End Sub

    ''' <summary>
    ''' Writes the first N rows of a table back into the five shared arrays. Null cells become 0,
    ''' and Val stops at the first character it cannot read, so "1,5" becomes 1.
    ''' </summary>
    Private Sub Leggi_Strati(ByVal DT As DataTable, ByVal N As Integer, ByVal H() As Single, ByVal Gamma() As Single, ByVal Coe() As Single, ByVal Phi() As Single, ByVal Alpha() As Single)
        Dim irow As Integer

        For irow = 1 To N
            If DT.Rows(irow - 1).IsNull(0) Then H(irow) = 0.0 Else H(irow) = Val(DT.Rows(irow - 1)(0))
            If DT.Rows(irow - 1).IsNull(1) Then Gamma(irow) = 0.0 Else Gamma(irow) = Val(DT.Rows(irow - 1)(1))
            If DT.Rows(irow - 1).IsNull(2) Then Coe(irow) = 0.0 Else Coe(irow) = Val(DT.Rows(irow - 1)(2))
            If DT.Rows(irow - 1).IsNull(3) Then Phi(irow) = 0.0 Else Phi(irow) = Val(DT.Rows(irow - 1)(3))
            If DT.Rows(irow - 1).IsNull(4) Then Alpha(irow) = 0.0 Else Alpha(irow) = Val(DT.Rows(irow - 1)(4))
        Next irow
    End Sub

    ''' <summary>
    ''' Grows or shrinks a table at its end to N rows; the layers below N keep their values.
    ''' </summary>
    Private Sub Imposta_Numero_Righe(ByVal DT As DataTable, ByVal N As Integer)
        Do While DT.Rows.Count < N
            DT.Rows.Add(DT.NewRow())
        Loop
        Do While DT.Rows.Count > N
            DT.Rows.RemoveAt(DT.Rows.Count - 1)
        Loop
    End Sub

    ''' <summary>
    ''' Formats a value with two decimals and a "." separator, the form Val reads back. The format
    ''' always ends in two decimals, so the separator is always the third character from the end.
    ''' </summary>
    Private Function Testo(ByVal Valore As Single) As String
        Dim s As String = Format(Valore, "####0.00")
        Mid(s, Len(s) - 2, 1) = "."
        Return s
    End Function

    Private Sub NUD_Monte_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_Monte.ValueChanged
        Imposta_Numero_Righe(DTStrati, CInt(NUD_Monte.Value))
    End Sub

    Private Sub NUD_Valle_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_Valle.ValueChanged
        Imposta_Numero_Righe(DTStrati_Ant, CInt(NUD_Valle.Value))
    End Sub

    ''' <summary>
    ''' Writes every value back, clears the calculation flags as the other input forms do,
    ''' refreshes the drawing limits and closes. The original water levels follow the new ones, as
    ''' when a file is read.
    ''' </summary>
    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        ' A cell still being edited was committed to its table when the grid lost the focus to
        ' this button.
        Numstrati = CInt(NUD_Monte.Value)
        Leggi_Strati(DTStrati, Numstrati, H_Strato, Gamma_Strato, Coe_Strato, Phi_Strato, Alpha_Strato)
        Numstrati_Ant = CInt(NUD_Valle.Value)
        Leggi_Strati(DTStrati_Ant, Numstrati_Ant, H_Strato_Ant, Gamma_Strato_Ant, Coe_Strato_Ant, Phi_Strato_Ant, Alpha_Strato_Ant)

        Gamma_Base = Val(TBox_GammaB.Text)
        Coe_Base = Val(TBox_CoeB.Text)
        Phi_Base = Val(TBox_PhiB.Text)
        Alpha_Monte_Base = Val(TBox_AlphaM.Text)
        Alpha_Valle_Base = Val(TBox_AlphaV.Text)
        Hw = Val(TBox_Hw.Text)
        Hw_Originaria = Hw
        HwA = Val(TBox_HwA.Text)
        HwA_Originaria = HwA

        Considera_Terreno_Anteriore = CB_Anteriore.Checked
        Considera_Terreno_Su_Fondazione = CB_SuFondazione.Checked
        Considera_Resistenza_Passiva = CB_Passiva.Checked
        f_Rp = Val(TBox_fRp.Text)

        '--- verifica modifiche ---
        Calcolato = 0
        Primo_Calcolo = 0
        Calcolato_Gstab = False
        Primo_Calcolo_Gstab = False
        MNT_Elevazione_Calcolati = False
        Calcola_Limiti()
        Me.Close()
    End Sub

    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        ' Nothing shared has been written yet, so closing is enough to keep the old values.
        Me.Close()
    End Sub
End Class
