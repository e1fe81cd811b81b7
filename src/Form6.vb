''' <summary>
''' Dialog for editing the extra loads: horizontal forces, vertical forces and couples in three
''' grids, plus the surcharges Sovra and QValle in text boxes. The values live in shared global
''' arrays and counters (x_FX, FX, Num_FX and the like), indexed from 1. Carica_Dati copies them
''' into three DataTables bound to the grids. Each grid's cell-change handler parses the table text
''' back into the arrays, and Aggiorna_Dati then rewrites tables and boxes as two-decimal text. Text
''' boxes write their globals on every keystroke. A single ComboBox1 is moved over whichever type
''' cell or type box is being edited, and Tabella_Corrente tells Gestisci_ComboBox1 which target
''' gets the chosen type and its Csi_2.
''' </summary>
Public Class Form6

    ''' <summary>
    ''' Each table mirrors one group of global arrays as text, one row per load, with columns x, y,
    ''' value, type and Csi_2 in that order; the arrays hold the data and the tables hold only what
    ''' the grids show and edit.
    ''' </summary>
    Dim DTFx As New DataTable
    Dim DTFy As New DataTable
    Dim DTCe As New DataTable
    ''' <summary>
    ''' Scratch buffer for one row's formatted fields: slots 1 to 5 go to columns 0 to 4, and slot 0
    ''' is never used.
    ''' </summary>
    Dim strX(5) As String
    ''' <summary>
    ''' Target of the shared ComboBox1. It is "FX", "FY" or "Ce" when set by a grid's cell-change
    ''' handler, and "Sovra" or "QValle" when set by a type box click. Until one of these runs it is
    ''' Nothing and Gestisci_ComboBox1 matches no branch.
    ''' </summary>
    Dim Tabella_Corrente As String

    Public Sub New()
        MyBase.New()

        'isto richiesto da Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Builds the three tables' columns, loads the global arrays into them, then fills the
    ''' surcharge boxes and help labels. The columns must exist before Carica_Dati runs, because it
    ''' fills rows by column index 0 to 4.
    ''' </summary>
    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dc As DataColumn
        Dim irow As Integer

        ' The demo build locks the grids and the QValle inputs, leaving only the surface surcharge
        ' editable, as the warning set at the end of this method says.
        If Versione_DEMO = 1 Then
            DataGridX.Enabled = False
            DataGridY.Enabled = False
            DataGridC.Enabled = False
            TBox_Qvalle.Enabled = False
            TBox_TipoQvalle.Enabled = False
            TBox_Csi2Qvalle.Enabled = False
        End If

        ' ComboBox1 offers Tipo_Forza(1) to Tipo_Forza(N_tipologie); Gestisci_ComboBox1 later
        ' matches the chosen text against the same array to pick its Csi_2.
        For irow = 1 To N_tipologie
            ComboBox1.Items.Add(Tipo_Forza(irow))
        Next irow

        ' create the columns.
        '--- FX ---
        dc = New DataColumn()
        ' The code reads and writes cells by index, so only column order matters; the names serve
        ' as grid headers and differ in padding between the tables.
        dc.ColumnName = "    x [m]   "
        DTFx.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "    y [m]   "
        DTFx.Columns.Add(dc)

        dc = New DataColumn()
        ' The header shows the unit system chosen by Units (1 to 4); no value is converted here.
        Select Case Units
            Case 1
                dc.ColumnName = "   Fx [t]   "
            Case 2
                dc.ColumnName = "   Fx [kg]  "
            Case 3
                dc.ColumnName = "   Fx [kN]  "
            Case 4
                dc.ColumnName = "   Fx [MN]  "
        End Select
        DTFx.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "       Tipo       "
        ' A row the user appends in the grid starts with type 3 and CSI2(3), the same defaults the
        ' cell-change handler gives to empty type and Csi_2 cells.
        dc.DefaultValue = Tipo_Forza(3)
        DTFx.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "  Csi_2 "
        dc.DefaultValue = CSI2(3)
        DTFx.Columns.Add(dc)

        '--- FY ---
        dc = New DataColumn()
        dc.ColumnName = "x [m]"
        DTFy.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "y [m]"
        DTFy.Columns.Add(dc)

        dc = New DataColumn()
        Select Case Units
            Case 1
                dc.ColumnName = "Fy [t]"
            Case 2
                dc.ColumnName = "Fy [kg]"
            Case 3
                dc.ColumnName = "Fy [kN]"
            Case 4
                dc.ColumnName = "Fy [MN]"
        End Select
        DTFy.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "Tipo"
        dc.DefaultValue = Tipo_Forza(3)
        DTFy.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "Csi_2"
        dc.DefaultValue = CSI2(3)
        DTFy.Columns.Add(dc)

        '--- Ce ---
        dc = New DataColumn()
        dc.ColumnName = "x [m]"
        DTCe.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "y [m]"
        DTCe.Columns.Add(dc)

        dc = New DataColumn()
        Select Case Units
            Case 1
                dc.ColumnName = "Co [tm]"
            Case 2
                dc.ColumnName = "Co [kgm]"
            Case 3
                dc.ColumnName = "Co [kNm]"
            Case 4
                dc.ColumnName = "Co [MNm]"
        End Select
        DTCe.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "Tipo"
        dc.DefaultValue = Tipo_Forza(3)
        DTCe.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "Csi_2"
        dc.DefaultValue = CSI2(3)
        DTCe.Columns.Add(dc)

        ' carica i dati dal Modulo 1
        Carica_Dati()

        ' Right after Carica_Dati the row counts equal the counters it looped over, so these lines
        ' only restate them before the captions use them.
        Num_FX = DTFx.Rows.Count()
        Num_FY = DTFy.Rows.Count()
        Num_Ce = DTCe.Rows.Count()
        DataGridX.CaptionText = ("N. Forze X = " & Str(Num_FX))
        DataGridY.CaptionText = ("N. Forze Y = " & Str(Num_FY))
        DataGridC.CaptionText = ("N. Coppie = " & Str(Num_Ce))

        '--- sovraccarichi ----
        If Metodo_Calcolo = 1 Then
            x1_Sovra = 0.0
            x2_Sovra = 999
            TBox_x1.Enabled = False
            TBox_x2.Enabled = False
        Else
            TBox_x1.Enabled = True
            TBox_x2.Enabled = True
        End If
        TBox_x1.Text = Format(x1_Sovra, "#####0.00")
        ' Format uses the system decimal separator, so under a comma locale 1.5 gives "1,50". The
        ' pattern always ends in two decimals, so the third-last character is the separator, and
        ' overwriting it gives "1.50", which Val can read. Setting Text first fires TextChanged
        ' with "1,50", which Val cuts to 1; the Mid write-back fires it again and restores 1.5, so
        ' this line must follow each such assignment.
        Mid(TBox_x1.Text, Len(TBox_x1.Text) - 2, 1) = "."
        TBox_x2.Text = Format(x2_Sovra, "#####0.00")
        Mid(TBox_x2.Text, Len(TBox_x2.Text) - 2, 1) = "."

        TBox_Sovra.Text = Format(Sovra, "#####0.00")
        Mid(TBox_Sovra.Text, Len(TBox_Sovra.Text) - 2, 1) = "."
        TBox_TipoSovra.Text = Tipo_Sovra
        TBox_Csi2Sovra.Text = Format(Csi2_Sovra, "#####0.00")
        Mid(TBox_Csi2Sovra.Text, Len(TBox_Csi2Sovra.Text) - 2, 1) = "."

        TBox_Qvalle.Text = Format(QValle, "#####0.00")
        Mid(TBox_Qvalle.Text, Len(TBox_Qvalle.Text) - 2, 1) = "."
        TBox_TipoQvalle.Text = Tipo_QValle
        TBox_Csi2Qvalle.Text = Format(Csi2_QValle, "#####0.00")
        Mid(TBox_Csi2Qvalle.Text, Len(TBox_Csi2Qvalle.Text) - 2, 1) = "."

        ' Lbl_q shows the surcharge unit for the same Units code as the grid headers.
        Select Case Units
            Case 1
                Lbl_q.Text = "Q [t/m2]"
            Case 2
                Lbl_q.Text = "Q [kg/m2]"
            Case 3
                Lbl_q.Text = "Q [kPa]"
            Case 4
                Lbl_q.Text = "Q [MPa]"
        End Select

        ' The full build shows help on sign conventions, the reference point and Csi_2. The demo
        ' build shows only a warning that the surface surcharge alone can be set, and hides
        ' Label4.
        If Versione_DEMO = 0 Then
            Label1.Text = "Le Forze da inserire in questa sezione sono Azioni Esterne Aggiuntive agenti sul Muro." & vbCrLf
            Label1.Text = Label1.Text & vbCrLf
            Label1.Text = Label1.Text & "Le Forze ORIZZONTALI (Fx) sono positive se rivolte verso destra;" & vbCrLf
            Label1.Text = Label1.Text & "Le Forze VERTICALI (Fy) sono positive se rivolte verso l'alto;" & vbCrLf
            Label1.Text = Label1.Text & "Le COPPIE (Ce) sono positive se agenti in senso orario (stabilizzanti)." & vbCrLf
            Label1.Text = Label1.Text & vbCrLf
            Label1.Text = Label1.Text & "Ad ogni Azione si può associare la relativa natura: perm., var., ...." & vbCrLf
            Label1.Text = Label1.Text & "Csi_2 è il coefficiente di combinazione dell'azione nelle condizioni SISMICHE (quando sfavorevole)" & vbCrLf
            Label1.Text = Label1.Text & vbCrLf
            Label1.Text = Label1.Text & "nota: un'azione è considerata sfavorevole quando tende a ribaltare il muro verso valle" & vbCrLf
            Label1.Text = Label1.Text & vbCrLf
            Label1.Text = Label1.Text & "Le coordinate x,y sono riferite all'estremo di valle della fondazione" & vbCrLf
            Label1.Text = Label1.Text & "(punto di ribaltamento del muro)" & vbCrLf

            Label4.Visible = True
            Label4.Text = "Note Sovraccarichi:" & vbCrLf
            Label4.Text = Label4.Text & " Q>0 se rivolto verso il Basso" & vbCrLf
            Label4.Text = Label4.Text & vbCrLf
            Label4.Text = Label4.Text & " Se il sovraccarico di valle ""qv"" é impostato" & vbCrLf
            Label4.Text = Label4.Text & " come azione VARIABILE non viene considerato" & vbCrLf
            Label4.Text = Label4.Text & " nei calcoli in quanto azione Favorevole" & vbCrLf
            Label4.Text = Label4.Text & vbCrLf

        Else
            Label1.Text = "ATTENZIONE: VERSIONE DEMO" & vbCrLf
            Label1.Text = Label1.Text & "si può solo assegnare il sovraccarico sulla superficie" & vbCrLf
            Label4.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds all three tables from elements 1 to Num_FX, Num_FY and Num_Ce of the global arrays,
    ''' discarding any rows already there, then binds each table to its grid. Numbers are written as
    ''' two-decimal text with a period separator, so the cell-change handlers can parse them back
    ''' with Val.
    ''' </summary>
    Public Sub Carica_Dati()
        Dim irow As Integer
        Dim drow As DataRow

        '--- FX ---
        DTFx.Clear()
        ' Array element irow becomes table row irow - 1; a count of 0 leaves the table empty.
        For irow = 1 To Num_FX
            drow = DTFx.NewRow()
            strX(1) = Format(x_FX(irow), "####0.00")
            strX(2) = Format(y_FX(irow), "####0.00")
            strX(3) = Format(FX(irow), "####0.00")
            strX(4) = Tipo_FX(irow)
            strX(5) = Format(Csi2_FX(irow), "####0.00")
            ' Slot 4 is the type name and is copied as is; the other slots get the period
            ' separator, e.g. -2.5 becomes "-2.50" under any locale.
            Mid(strX(1), Len(strX(1)) - 2, 1) = "."
            Mid(strX(2), Len(strX(2)) - 2, 1) = "."
            Mid(strX(3), Len(strX(3)) - 2, 1) = "."
            Mid(strX(5), Len(strX(5)) - 2, 1) = "."
            drow(0) = strX(1)
            drow(1) = strX(2)
            drow(2) = strX(3)
            drow(3) = strX(4)
            drow(4) = strX(5)
            DTFx.Rows.Add(drow)
        Next irow
        ' Once bound, the user's cell edits go into DTFx and reach the arrays only when the
        ' current cell next changes.
        DataGridX.DataSource = DTFx

        '--- FY ---
        DTFy.Clear()
        For irow = 1 To Num_FY
            drow = DTFy.NewRow()
            strX(1) = Format(x_FY(irow), "####0.00")
            strX(2) = Format(y_FY(irow), "####0.00")
            strX(3) = Format(FY(irow), "####0.00")
            strX(4) = Tipo_FY(irow)
            strX(5) = Format(Csi2_FY(irow), "####0.00")
            Mid(strX(1), Len(strX(1)) - 2, 1) = "."
            Mid(strX(2), Len(strX(2)) - 2, 1) = "."
            Mid(strX(3), Len(strX(3)) - 2, 1) = "."
            Mid(strX(5), Len(strX(5)) - 2, 1) = "."
            drow(0) = strX(1)
            drow(1) = strX(2)
            drow(2) = strX(3)
            drow(3) = strX(4)
            drow(4) = strX(5)
            DTFy.Rows.Add(drow)
        Next irow
        DataGridY.DataSource = DTFy

        '--- Ce ---
        DTCe.Clear()
        For irow = 1 To Num_Ce
            drow = DTCe.NewRow()
            strX(1) = Format(x_Ce(irow), "####0.00")
            strX(2) = Format(y_Ce(irow), "####0.00")
            strX(3) = Format(Ce(irow), "####0.00")
            strX(4) = Tipo_Ce(irow)
            strX(5) = Format(Csi2_Ce(irow), "####0.00")
            Mid(strX(1), Len(strX(1)) - 2, 1) = "."
            Mid(strX(2), Len(strX(2)) - 2, 1) = "."
            Mid(strX(3), Len(strX(3)) - 2, 1) = "."
            Mid(strX(5), Len(strX(5)) - 2, 1) = "."
            drow(0) = strX(1)
            drow(1) = strX(2)
            drow(2) = strX(3)
            drow(3) = strX(4)
            drow(4) = strX(5)
            DTCe.Rows.Add(drow)
        Next irow
        DataGridC.DataSource = DTCe
    End Sub

    ''' <summary>
    ''' Writes the global arrays over the existing table rows in place and refreshes captions and
    ''' surcharge boxes. Unlike Carica_Dati it neither clears nor adds rows, so each table must
    ''' already hold at least as many rows as its counter; the insert menus add a table row before
    ''' calling it for that reason. Because the cell-change handlers parse first and then call this,
    ''' typed input is shown back normalised: "2" becomes "2.00", and text Val cannot read becomes
    ''' "0.00".
    ''' </summary>
    Public Sub Aggiorna_Dati()
        Dim irow As Integer

        '--- FX ---
        For irow = 1 To Num_FX
            strX(1) = Format(x_FX(irow), "####0.00")
            strX(2) = Format(y_FX(irow), "####0.00")
            strX(3) = Format(FX(irow), "####0.00")
            strX(4) = Tipo_FX(irow)
            strX(5) = Format(Csi2_FX(irow), "####0.00")
            Mid(strX(1), Len(strX(1)) - 2, 1) = "."
            Mid(strX(2), Len(strX(2)) - 2, 1) = "."
            Mid(strX(3), Len(strX(3)) - 2, 1) = "."
            Mid(strX(5), Len(strX(5)) - 2, 1) = "."
            ' Table row irow - 1 takes array element irow. With the handler's Val this rounds
            ' stored values to two decimals, e.g. 1.234 is shown as "1.23" and read back as 1.23.
            DTFx.Rows(irow - 1)(0) = strX(1)
            DTFx.Rows(irow - 1)(1) = strX(2)
            DTFx.Rows(irow - 1)(2) = strX(3)
            DTFx.Rows(irow - 1)(3) = strX(4)
            DTFx.Rows(irow - 1)(4) = strX(5)
        Next irow

        '--- FY ---
        For irow = 1 To Num_FY
            strX(1) = Format(x_FY(irow), "####0.00")
            strX(2) = Format(y_FY(irow), "####0.00")
            strX(3) = Format(FY(irow), "####0.00")
            strX(4) = Tipo_FY(irow)
            strX(5) = Format(Csi2_FY(irow), "####0.00")
            Mid(strX(1), Len(strX(1)) - 2, 1) = "."
            Mid(strX(2), Len(strX(2)) - 2, 1) = "."
            Mid(strX(3), Len(strX(3)) - 2, 1) = "."
            Mid(strX(5), Len(strX(5)) - 2, 1) = "."
            DTFy.Rows(irow - 1)(0) = strX(1)
            DTFy.Rows(irow - 1)(1) = strX(2)
            DTFy.Rows(irow - 1)(2) = strX(3)
            DTFy.Rows(irow - 1)(3) = strX(4)
            DTFy.Rows(irow - 1)(4) = strX(5)
        Next irow

        '--- Ce ---
        For irow = 1 To Num_Ce
            strX(1) = Format(x_Ce(irow), "####0.00")
            strX(2) = Format(y_Ce(irow), "####0.00")
            strX(3) = Format(Ce(irow), "####0.00")
            strX(4) = Tipo_Ce(irow)
            strX(5) = Format(Csi2_Ce(irow), "####0.00")
            Mid(strX(1), Len(strX(1)) - 2, 1) = "."
            Mid(strX(2), Len(strX(2)) - 2, 1) = "."
            Mid(strX(3), Len(strX(3)) - 2, 1) = "."
            Mid(strX(5), Len(strX(5)) - 2, 1) = "."
            DTCe.Rows(irow - 1)(0) = strX(1)
            DTCe.Rows(irow - 1)(1) = strX(2)
            DTCe.Rows(irow - 1)(2) = strX(3)
            DTCe.Rows(irow - 1)(3) = strX(4)
            DTCe.Rows(irow - 1)(4) = strX(5)
        Next irow

        ' The captions repeat the counters, which the callers have already recounted from the
        ' tables or changed themselves.
        DataGridX.CaptionText = ("N. Forze X = " & Str(Num_FX))
        DataGridY.CaptionText = ("N. Forze Y = " & Str(Num_FY))
        DataGridC.CaptionText = ("N. Coppie = " & Str(Num_Ce))

        '--- sovraccarichi ---
        TBox_x1.Text = Format(x1_Sovra, "#####0.00")
        ' Rewriting these boxes fires their TextChanged handlers, so every surcharge global is
        ' read back from two-decimal text and rounded the same way: a Sovra of 1.234 returns as
        ' 1.23.
        Mid(TBox_x1.Text, Len(TBox_x1.Text) - 2, 1) = "."
        TBox_x2.Text = Format(x2_Sovra, "#####0.00")
        Mid(TBox_x2.Text, Len(TBox_x2.Text) - 2, 1) = "."

        TBox_Sovra.Text = Format(Sovra, "#####0.00")
        Mid(TBox_Sovra.Text, Len(TBox_Sovra.Text) - 2, 1) = "."
        TBox_TipoSovra.Text = Tipo_Sovra
        TBox_Csi2Sovra.Text = Format(Csi2_Sovra, "#####0.00")
        Mid(TBox_Csi2Sovra.Text, Len(TBox_Csi2Sovra.Text) - 2, 1) = "."

        TBox_Qvalle.Text = Format(QValle, "#####0.00")
        Mid(TBox_Qvalle.Text, Len(TBox_Qvalle.Text) - 2, 1) = "."
        TBox_TipoQvalle.Text = Tipo_QValle
        TBox_Csi2Qvalle.Text = Format(Csi2_QValle, "#####0.00")
        Mid(TBox_Csi2Qvalle.Text, Len(TBox_Csi2Qvalle.Text) - 2, 1) = "."

    End Sub

#Region "DataGrid"

    ''' <summary>
    ''' Runs whenever the Fx grid's current cell moves, and MenuX2 also calls it directly. It
    ''' rereads every table row into the Fx arrays, taking Num_FX from the row count so rows
    ''' appended through the grid are counted. It then opens ComboBox1 if the cell is in the type
    ''' column, rewrites all tables through Aggiorna_Dati and calls Calcola_Limiti.
    ''' </summary>
    Private Sub DataGridX_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridX.CurrentCellChanged
        Dim irow As Integer
        Dim Tipo_Corrente As String
        Dim loc As Point

        ' Set first, so a ComboBox1 choice made for this grid is stored in the Fx arrays.
        Tabella_Corrente = "FX"
        DataGridX.Focus()

        '--- Aggiorna FX ---
        Num_FX = DTFx.Rows.Count()
        For irow = 1 To Num_FX
            ' Empty cells get defaults: 0 for coordinates and force, type 3 and CSI2(3) for type
            ' and Csi_2. Val reads only a leading number with a period separator, so "3.5" gives
            ' 3.5, "3,5" gives 3 and "abc" gives 0.
            If DTFx.Rows(irow - 1).IsNull(0) Then
                x_FX(irow) = 0.0
            Else
                x_FX(irow) = Val(DTFx.Rows(irow - 1)(0))
            End If

            If DTFx.Rows(irow - 1).IsNull(1) Then
                y_FX(irow) = 0.0
            Else
                y_FX(irow) = Val(DTFx.Rows(irow - 1)(1))
            End If

            If DTFx.Rows(irow - 1).IsNull(2) Then
                FX(irow) = 0.0
            Else
                FX(irow) = Val(DTFx.Rows(irow - 1)(2))
            End If

            If DTFx.Rows(irow - 1).IsNull(3) Then
                Tipo_FX(irow) = Tipo_Forza(3)
            Else
                Tipo_FX(irow) = DTFx.Rows(irow - 1)(3)
            End If

            If DTFx.Rows(irow - 1).IsNull(4) Then
                Csi2_FX(irow) = CSI2(3)
            Else
                Csi2_FX(irow) = Val(DTFx.Rows(irow - 1)(4))
            End If
        Next irow

        '--- gestione ComboBox1 ---
        If DataGridX.CurrentCell.ColumnNumber = 3 Then
            ' CurrentCell.RowNumber counts from 0 and the arrays count from 1, hence irow + 1.
            irow = DataGridX.CurrentCell.RowNumber
            Tipo_Corrente = Tipo_FX(irow + 1)
            loc.X = DataGridX.Location.X
            ' GetCurrentCellBounds is relative to the grid, so adding the grid's own Location
            ' places ComboBox1 over the cell in the coordinates that Location uses.
            loc.X = loc.X + DataGridX.GetCurrentCellBounds().Location.X
            loc.Y = DataGridX.Location.Y
            loc.Y = loc.Y + DataGridX.GetCurrentCellBounds().Location.Y
            ComboBox1.Location = loc
            ComboBox1.Visible = True
            ComboBox1.Text = Tipo_Corrente
            ComboBox1.DroppedDown = True
        End If

        ' Runs after the arrays are filled, so the tables show the parsed and reformatted values.
        Aggiorna_Dati()
        DataGridX.CaptionText = ("N. Forze X = " & Str(Num_FX))
        Calcola_Limiti()

    End Sub

    ''' <summary>
    ''' Same steps as the Fx handler, for the Fy table, arrays and grid; MenuY2 calls it directly.
    ''' </summary>
    Private Sub DataGridY_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridY.CurrentCellChanged
        Dim irow As Integer
        Dim Tipo_Corrente As String
        Dim loc As Point

        Tabella_Corrente = "FY"
        DataGridY.Focus()

        '--- Aggiorna FY ---
        Num_FY = DTFy.Rows.Count()
        For irow = 1 To Num_FY
            If DTFy.Rows(irow - 1).IsNull(0) Then
                x_FY(irow) = 0.0
            Else
                x_FY(irow) = Val(DTFy.Rows(irow - 1)(0))
            End If

            If DTFy.Rows(irow - 1).IsNull(1) Then
                y_FY(irow) = 0.0
            Else
                y_FY(irow) = Val(DTFy.Rows(irow - 1)(1))
            End If

            If DTFy.Rows(irow - 1).IsNull(2) Then
                FY(irow) = 0.0
            Else
                FY(irow) = Val(DTFy.Rows(irow - 1)(2))
            End If

            If DTFy.Rows(irow - 1).IsNull(3) Then
                Tipo_FY(irow) = Tipo_Forza(3)
            Else
                Tipo_FY(irow) = DTFy.Rows(irow - 1)(3)
            End If

            If DTFy.Rows(irow - 1).IsNull(4) Then
                Csi2_FY(irow) = CSI2(3)
            Else
                Csi2_FY(irow) = Val(DTFy.Rows(irow - 1)(4))
            End If
        Next irow

        '--- gestione ComboBox1 ---
        If DataGridY.CurrentCell.ColumnNumber = 3 Then
            irow = DataGridY.CurrentCell.RowNumber
            Tipo_Corrente = Tipo_FY(irow + 1)
            loc.X = DataGridY.Location.X
            loc.X = loc.X + DataGridY.GetCurrentCellBounds().Location.X
            loc.Y = DataGridY.Location.Y
            loc.Y = loc.Y + DataGridY.GetCurrentCellBounds().Location.Y
            ComboBox1.Location = loc
            ComboBox1.Visible = True
            ComboBox1.Text = Tipo_Corrente
            ComboBox1.DroppedDown = True
        End If

        Aggiorna_Dati()
        DataGridY.CaptionText = ("N. Forze Y = " & Str(Num_FY))
        Calcola_Limiti()

    End Sub

    ''' <summary>
    ''' Same steps as the Fx handler, for the couples table and the Ce arrays; MenuC2 calls it
    ''' directly.
    ''' </summary>
    Private Sub DataGridC_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridC.CurrentCellChanged
        Dim irow As Integer
        Dim Tipo_Corrente As String
        Dim loc As Point

        Tabella_Corrente = "Ce"
        DataGridC.Focus()

        '--- Aggiorna Ce ---
        Num_Ce = DTCe.Rows.Count()
        For irow = 1 To Num_Ce
            If DTCe.Rows(irow - 1).IsNull(0) Then
                x_Ce(irow) = 0.0
            Else
                x_Ce(irow) = Val(DTCe.Rows(irow - 1)(0))
            End If

            If DTCe.Rows(irow - 1).IsNull(1) Then
                y_Ce(irow) = 0.0
            Else
                y_Ce(irow) = Val(DTCe.Rows(irow - 1)(1))
            End If

            If DTCe.Rows(irow - 1).IsNull(2) Then
                Ce(irow) = 0.0
            Else
                Ce(irow) = Val(DTCe.Rows(irow - 1)(2))
            End If

            If DTCe.Rows(irow - 1).IsNull(3) Then
                Tipo_Ce(irow) = Tipo_Forza(3)
            Else
                Tipo_Ce(irow) = DTCe.Rows(irow - 1)(3)
            End If

            If DTCe.Rows(irow - 1).IsNull(4) Then
                Csi2_Ce(irow) = CSI2(3)
            Else
                Csi2_Ce(irow) = Val(DTCe.Rows(irow - 1)(4))
            End If
        Next irow

        '--- gestione ComboBox1 ---
        If DataGridC.CurrentCell.ColumnNumber = 3 Then
            irow = DataGridC.CurrentCell.RowNumber
            Tipo_Corrente = Tipo_Ce(irow + 1)
            loc.X = DataGridC.Location.X
            loc.X = loc.X + DataGridC.GetCurrentCellBounds().Location.X
            loc.Y = DataGridC.Location.Y
            loc.Y = loc.Y + DataGridC.GetCurrentCellBounds().Location.Y
            ComboBox1.Location = loc
            ComboBox1.Visible = True
            ComboBox1.Text = Tipo_Corrente
            ComboBox1.DroppedDown = True
        End If

        Aggiorna_Dati()
        DataGridC.CaptionText = ("N. Coppie = " & Str(Num_Ce))
        Calcola_Limiti()

    End Sub

#End Region

#Region "DataMenu"

    ''' <summary>
    ''' Removes the grid's current row. Num_FX is decremented directly, then the cell-change
    ''' handler recounts it and refills the arrays from the table, so the rows after the removed
    ''' one move up at once. Nothing happens when the cursor is on the grid's new-row line (index
    ''' Num_FX), which has no row in the table.
    ''' </summary>
    Private Sub MenuX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuX2.Click
        Dim Riga_Corrente As Integer

        Riga_Corrente = DataGridX.CurrentRowIndex()
        If Riga_Corrente = Num_FX Then
            Exit Sub
        End If
        DTFx.Rows(Riga_Corrente).Delete()
        Num_FX = Num_FX - 1
        DataGridX_CurrentCellChanged(sender, e)
        DataGridX.CaptionText = ("N. Forze X = " & Str(Num_FX))
        FX_max = 0
        Calcola_Limiti()

    End Sub

    ''' <summary>
    ''' Removes the current Fy row the way MenuX2 does for Fx. The new-row line is skipped, the
    ''' table row is deleted, and the direct call to the cell-change handler recounts Num_FY and
    ''' refills the arrays so the later entries move up.
    ''' </summary>
    Private Sub MenuY2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuY2.Click
        Dim Riga_Corrente As Integer

        Riga_Corrente = DataGridY.CurrentRowIndex()
        If Riga_Corrente = Num_FY Then
            Exit Sub
        End If
        DTFy.Rows(Riga_Corrente).Delete()
        Num_FY = Num_FY - 1
        DataGridY_CurrentCellChanged(sender, e)
        DataGridY.CaptionText = ("N. Forze Y = " & Str(Num_FY))
        FY_max = 0
        Calcola_Limiti()

    End Sub

    ''' <summary>
    ''' Removes the current couple the same way, skipping the new-row line and refilling the Ce
    ''' arrays through the cell-change handler.
    ''' </summary>
    Private Sub MenuC2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuC2.Click
        Dim Riga_Corrente As Integer

        Riga_Corrente = DataGridC.CurrentRowIndex()
        If Riga_Corrente = Num_Ce Then
            Exit Sub
        End If
        DTCe.Rows(Riga_Corrente).Delete()
        Num_Ce = Num_Ce - 1
        DataGridC_CurrentCellChanged(sender, e)
        DataGridC.CaptionText = ("N. Coppie = " & Str(Num_Ce))
        Ce_max = 0
        Calcola_Limiti()

    End Sub

    ''' <summary>
    ''' Inserts a blank Fx entry at the current row, pushing that row and every later one down one
    ''' place. The arrays are shifted first. Then an empty row is appended to the table only so it
    ''' holds Num_FX rows, and Aggiorna_Dati rewrites every row from the arrays so the blank appears
    ''' in the right place.
    ''' </summary>
    Private Sub MenuX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuX1.Click
        Dim Riga_Corrente As Integer
        Dim irow As Integer
        Dim drow As DataRow

        ' Nothing happens at NumFXMax entries, or below when the cursor is on the grid's new-row
        ' line (index Num_FX), which has no entry to insert before.
        If Num_FX = NumFXMax Then
            Exit Sub
        End If

        Riga_Corrente = DataGridX.CurrentRowIndex()
        If Riga_Corrente = Num_FX Then
            Exit Sub
        End If

        Num_FX = Num_FX + 1
        ' Copies from the top down so no entry is overwritten before it is moved. Example: Num_FX
        ' 3 with the cursor on row 1 (element 2). Num_FX becomes 4, element 4 takes element 3,
        ' element 3 takes element 2, and element 2 is then reset.
        For irow = Num_FX - 1 To Riga_Corrente + 1 Step -1
            x_FX(irow + 1) = x_FX(irow)
            y_FX(irow + 1) = y_FX(irow)
            FX(irow + 1) = FX(irow)
            Tipo_FX(irow + 1) = Tipo_FX(irow)
            Csi2_FX(irow + 1) = Csi2_FX(irow)
        Next irow
        ' The new entry gets zeros, type 3 and CSI2(3), the same defaults as a blank grid row.
        x_FX(Riga_Corrente + 1) = 0
        y_FX(Riga_Corrente + 1) = 0
        FX(Riga_Corrente + 1) = 0
        Tipo_FX(Riga_Corrente + 1) = Tipo_Forza(3)
        Csi2_FX(Riga_Corrente + 1) = CSI2(3)

        ' The appended row's cells are overwritten by Aggiorna_Dati on the next line, so its own
        ' column defaults never show.
        drow = DTFx.NewRow()
        DTFx.Rows.Add(drow)
        Aggiorna_Dati()
        DataGridX.CaptionText = ("N. Forze X = " & Str(Num_FX))
        Calcola_Limiti()

    End Sub

    ''' <summary>
    ''' Same insert as MenuX1 for the Fy arrays and table, capped at NumFYMax.
    ''' </summary>
    Private Sub MenuY1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuY1.Click
        Dim Riga_Corrente As Integer
        Dim irow As Integer
        Dim drow As DataRow

        If Num_FY = NumFYMax Then
            Exit Sub
        End If

        Riga_Corrente = DataGridY.CurrentRowIndex()
        If Riga_Corrente = Num_FY Then
            Exit Sub
        End If

        Num_FY = Num_FY + 1
        For irow = Num_FY - 1 To Riga_Corrente + 1 Step -1
            x_FY(irow + 1) = x_FY(irow)
            y_FY(irow + 1) = y_FY(irow)
            FY(irow + 1) = FY(irow)
            Tipo_FY(irow + 1) = Tipo_FY(irow)
            Csi2_FY(irow + 1) = Csi2_FY(irow)
        Next irow
        x_FY(Riga_Corrente + 1) = 0
        y_FY(Riga_Corrente + 1) = 0
        FY(Riga_Corrente + 1) = 0
        Tipo_FY(Riga_Corrente + 1) = Tipo_Forza(3)
        Csi2_FY(Riga_Corrente + 1) = CSI2(3)

        drow = DTFy.NewRow()
        DTFy.Rows.Add(drow)
        Aggiorna_Dati()
        DataGridY.CaptionText = ("N. Forze Y = " & Str(Num_FY))
        Calcola_Limiti()

    End Sub

    ''' <summary>
    ''' Same insert as MenuX1 for the Ce arrays and table, capped at NumCeMax.
    ''' </summary>
    Private Sub MenuC1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuC1.Click
        Dim Riga_Corrente As Integer
        Dim irow As Integer
        Dim drow As DataRow

        If Num_Ce = NumCeMax Then
            Exit Sub
        End If

        Riga_Corrente = DataGridC.CurrentRowIndex()
        If Riga_Corrente = Num_Ce Then
            Exit Sub
        End If

        Num_Ce = Num_Ce + 1
        For irow = Num_Ce - 1 To Riga_Corrente + 1 Step -1
            x_Ce(irow + 1) = x_Ce(irow)
            y_Ce(irow + 1) = y_Ce(irow)
            Ce(irow + 1) = Ce(irow)
            Tipo_Ce(irow + 1) = Tipo_Ce(irow)
            Csi2_Ce(irow + 1) = Csi2_Ce(irow)
        Next irow
        x_Ce(Riga_Corrente + 1) = 0
        y_Ce(Riga_Corrente + 1) = 0
        Ce(Riga_Corrente + 1) = 0
        Tipo_Ce(Riga_Corrente + 1) = Tipo_Forza(3)
        Csi2_Ce(Riga_Corrente + 1) = CSI2(3)

        drow = DTCe.NewRow()
        DTCe.Rows.Add(drow)
        Aggiorna_Dati()
        DataGridC.CaptionText = ("N. Coppie = " & Str(Num_Ce))
        Calcola_Limiti()

    End Sub
#End Region

    ''' <summary>
    ''' On every OK, whether or not anything was edited, clears Calcolato, Primo_Calcolo,
    ''' Calcolato_Gstab, Primo_Calcolo_Gstab and MNT_Elevazione_Calcolati, then hides the form.
    ''' </summary>
    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        '--- verifica modifiche ---
        Calcolato = 0
        Primo_Calcolo = 0
        Calcolato_Gstab = False
        Primo_Calcolo_Gstab = False
        MNT_Elevazione_Calcolati = False
        ' ActiveForm is the application's active form, which is this dialog when its button is
        ' clicked. Hiding instead of closing keeps the instance and its tables.
        ActiveForm.Visible = False
    End Sub

    ''' <summary>
    ''' Each change to ComboBox1's text is stored at once through Gestisci_ComboBox1, including text
    ''' set from code.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        Gestisci_ComboBox1()
    End Sub

    ''' <summary>
    ''' Stores ComboBox1's text as the type of the target named by Tabella_Corrente and looks its
    ''' Csi_2 up in CSI2 by matching Tipo_Forza. It then hides the combo and refreshes the tables
    ''' and boxes. For grid targets the array entry is the current grid row + 1.
    ''' </summary>
    Private Sub Gestisci_ComboBox1()
        Dim Riga_Corrente As Integer
        Dim Tipo_Corrente As String
        Dim irow As Integer

        Select Case Tabella_Corrente
            Case "FX"
                Riga_Corrente = DataGridX.CurrentCell.RowNumber
                Tipo_Corrente = ComboBox1.Text
                Tipo_FX(Riga_Corrente + 1) = Tipo_Corrente
                ' If the text matches no Tipo_Forza name, the old Csi_2 stays; if it matches more
                ' than one, the last match wins.
                For irow = 1 To N_tipologie
                    If Tipo_FX(Riga_Corrente + 1) = Tipo_Forza(irow) Then
                        Csi2_FX(Riga_Corrente + 1) = CSI2(irow)
                    End If
                Next irow
            Case "FY"
                Riga_Corrente = DataGridY.CurrentCell.RowNumber
                Tipo_Corrente = ComboBox1.Text
                Tipo_FY(Riga_Corrente + 1) = Tipo_Corrente
                For irow = 1 To N_tipologie
                    If Tipo_FY(Riga_Corrente + 1) = Tipo_Forza(irow) Then
                        Csi2_FY(Riga_Corrente + 1) = CSI2(irow)
                    End If
                Next irow
            Case "Ce"
                Riga_Corrente = DataGridC.CurrentCell.RowNumber
                Tipo_Corrente = ComboBox1.Text
                Tipo_Ce(Riga_Corrente + 1) = Tipo_Corrente
                For irow = 1 To N_tipologie
                    If Tipo_Ce(Riga_Corrente + 1) = Tipo_Forza(irow) Then
                        Csi2_Ce(Riga_Corrente + 1) = CSI2(irow)
                    End If
                Next irow
            ' Each surcharge has a single global, so no row is involved; focus then moves to that
            ' surcharge's Csi_2 box.
            Case "Sovra"
                Tipo_Corrente = ComboBox1.Text
                Tipo_Sovra = Tipo_Corrente
                For irow = 1 To N_tipologie
                    If Tipo_Sovra = Tipo_Forza(irow) Then
                        Csi2_Sovra = CSI2(irow)
                    End If
                Next irow
                TBox_Csi2Sovra.Focus()
            Case "QValle"
                Tipo_Corrente = ComboBox1.Text
                Tipo_QValle = Tipo_Corrente
                For irow = 1 To N_tipologie
                    If Tipo_QValle = Tipo_Forza(irow) Then
                        Csi2_QValle = CSI2(irow)
                    End If
                Next irow
                TBox_Csi2Qvalle.Focus()
        End Select

        ' The combo is hidden for every target, and also when Tabella_Corrente is still Nothing;
        ' Aggiorna_Dati then shows the new type and Csi_2.
        ComboBox1.Visible = False
        Aggiorna_Dati()

    End Sub

    ''' <summary>
    ''' Leaving the combo hides it and redraws the tables and boxes from the globals.
    ''' </summary>
    Private Sub ComboBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.LostFocus
        ComboBox1.Visible = False
        Aggiorna_Dati()
    End Sub

    ''' <summary>
    ''' A click applies the current text again even when it has not changed, which TextChanged would
    ''' not report.
    ''' </summary>
    Private Sub ComboBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Click
        Gestisci_ComboBox1()
    End Sub

    ''' <summary>
    ''' Enter ends editing. The key is swallowed, the box is rewritten from x1_Sovra, which
    ''' TextChanged has already updated, so "2" shows as "2.00", and focus moves on. The chain runs
    ''' x1, x2, Sovra, then the type box; from Csi_2 it returns to x1.
    ''' </summary>
    Private Sub TBox_x1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_x1.KeyPress
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            TBox_x1.Text = Format(x1_Sovra, "#####0.00")
            Mid(TBox_x1.Text, Len(TBox_x1.Text) - 2, 1) = "."
            TBox_x2.Focus()
        End If
    End Sub

    Private Sub TBox_x2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_x2.KeyPress
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            TBox_x2.Text = Format(x2_Sovra, "#####0.00")
            Mid(TBox_x2.Text, Len(TBox_x2.Text) - 2, 1) = "."
            TBox_Sovra.Focus()
        End If
    End Sub

    Private Sub TBox_Sovra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_Sovra.KeyPress
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            TBox_Sovra.Text = Format(Sovra, "#####0.00")
            Mid(TBox_Sovra.Text, Len(TBox_Sovra.Text) - 2, 1) = "."
            TBox_TipoSovra.Focus()
        End If
    End Sub

    Private Sub TBox_Csi2Sovra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_Csi2Sovra.KeyPress
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            TBox_Csi2Sovra.Text = Format(Csi2_Sovra, "#####0.00")
            Mid(TBox_Csi2Sovra.Text, Len(TBox_Csi2Sovra.Text) - 2, 1) = "."
            TBox_x1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Every keystroke updates the global at once: Val gives 12.5 for "12.5", 12 for "12,5" and 0
    ''' for an empty box.
    ''' </summary>
    Private Sub TBox_x1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_x1.TextChanged
        x1_Sovra = Val(TBox_x1.Text)
    End Sub

    Private Sub TBox_x2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_x2.TextChanged
        x2_Sovra = Val(TBox_x2.Text)
    End Sub

    Private Sub TBox_Sovra_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_Sovra.TextChanged
        Sovra = Val(TBox_Sovra.Text)
    End Sub

    Private Sub TBox_Csi2Sovra_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_Csi2Sovra.TextChanged
        Csi2_Sovra = Val(TBox_Csi2Sovra.Text)
    End Sub

    ''' <summary>
    ''' Marks "Sovra" as ComboBox1's target and opens the combo at the surcharge type box's own
    ''' Location, starting from that box's current text.
    ''' </summary>
    Private Sub TBox_TipoSovra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBox_TipoSovra.Click
        Dim Tipo_Corrente As String
        Dim loc As Point

        Tabella_Corrente = "Sovra"
        Tipo_Corrente = TBox_TipoSovra.Text

        '--- gestione ComboBox1 ---
        loc.X = TBox_TipoSovra.Location.X
        loc.Y = TBox_TipoSovra.Location.Y
        ComboBox1.Location = loc
        ComboBox1.Visible = True
        ComboBox1.Text = Tipo_Corrente
        ComboBox1.DroppedDown = True
    End Sub

    ''' <summary>
    ''' Hides the combo, sends focus to the Csi_2 box and refreshes the tables and boxes from the
    ''' globals.
    ''' </summary>
    Private Sub TBox_TipoSovra_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_TipoSovra.LostFocus
        ComboBox1.Visible = False
        TBox_Csi2Sovra.Focus()
        Aggiorna_Dati()
    End Sub

    ''' <summary>
    ''' This handler and the two below mark every key press reaching the grid control as handled, so
    ''' the grid takes no default action for it.
    ''' </summary>
    Private Sub DataGridX_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridX.KeyPress
        e.Handled = True
    End Sub

    Private Sub DataGridY_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridY.KeyPress
        e.Handled = True
    End Sub

    Private Sub DataGridC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridC.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' QValle and its Csi_2 are parsed with Val on every change, like the surface surcharge boxes.
    ''' </summary>
    Private Sub TBox_Qvalle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_Qvalle.TextChanged
        QValle = Val(TBox_Qvalle.Text)
    End Sub

    Private Sub TBox_Csi2Qvalle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_Csi2Qvalle.TextChanged
        Csi2_QValle = Val(TBox_Csi2Qvalle.Text)
    End Sub

    ''' <summary>
    ''' Same as the surcharge type box, with "QValle" as ComboBox1's target.
    ''' </summary>
    Private Sub TBox_TipoQvalle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBox_TipoQvalle.Click
        Dim Tipo_Corrente As String
        Dim loc As Point

        Tabella_Corrente = "QValle"
        Tipo_Corrente = TBox_TipoQvalle.Text

        '--- gestione ComboBox1 ---
        loc.X = TBox_TipoQvalle.Location.X
        loc.Y = TBox_TipoQvalle.Location.Y
        ComboBox1.Location = loc
        ComboBox1.Visible = True
        ComboBox1.Text = Tipo_Corrente
        ComboBox1.DroppedDown = True
    End Sub

    ''' <summary>
    ''' Enter reformats QValle with a period separator and moves focus to its type box.
    ''' </summary>
    Private Sub TBox_Qvalle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_Qvalle.KeyPress
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            TBox_Qvalle.Text = Format(QValle, "#####0.00")
            Mid(TBox_Qvalle.Text, Len(TBox_Qvalle.Text) - 2, 1) = "."
            TBox_TipoQvalle.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the last field reformats its Csi_2 and moves focus to the OK button, ending the
    ''' chain.
    ''' </summary>
    Private Sub TBox_Csi2Qvalle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TBox_Csi2Qvalle.KeyPress
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            TBox_Csi2Qvalle.Text = Format(Csi2_QValle, "#####0.00")
            Mid(TBox_Csi2Qvalle.Text, Len(TBox_Csi2Qvalle.Text) - 2, 1) = "."
            ButtonOk.Focus()
        End If
    End Sub
End Class
