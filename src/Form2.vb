''' <summary>
''' Edits the contour points of a wall cross-section for each material and keeps the arrays X, Y,
''' Numnp, Gamma_Mat and Tipo_Mat in step with an editable grid; these arrays are indexed by
''' material and point, both counted from 1. DT1 holds the current material's points as text.
''' Carica_Coord fills DT1 from the arrays, DataGrid1_CurrentCellChanged and
''' NumericUpDown1_ValueChanged read it back with Val, and Aggiorna_Dati rewrites the parsed values
''' so that bad input shows as 0.00. When the material is switched through NumericUpDown1, the grid
''' is saved into the old material's slots before DT1 is cleared and reloaded for the new
''' N_materiale. Calcola_Ingombro computes a padded bounding box over all materials.
''' PictureBox1_Paint fits that box to the control's shape and draws each material as a closed
''' polygon, with the current one in red.
''' </summary>
Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bound to DataGrid1, this table holds only the material named by N_materiale: one row per
    ''' point, in order, with row I-1 holding point I.
    ''' </summary>
    Dim DT1 As New DataTable
    ''' <summary>
    ''' These fields form the drawing window in section units: Calcola_Ingombro sets them with a 10%
    ''' margin, and PictureBox1_Paint then widens them in one direction; Scala is pixels per unit.
    ''' </summary>
    Dim X_max, Y_max, X_min, Y_min, Scala As Single

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Inserisce le tipologie di azione allowed nel ComboBox1
        Dim i As Integer
        ' The combo items come from Tipo_Forza, indexed from 1, and the chosen text is later
        ' stored as the material's Tipo_Mat.
        For i = 1 To N_tipologie
            ComboBox1.Items.Add(Tipo_Forza(i))
        Next

        Label8.Text = ""
        Label8.Text = Label8.Text + "I punti che descrivono il contorno della sezione del muro DEVONO susseguirsi in senso ANTIORARIO." & vbCrLf
        Label8.Text = Label8.Text + "Il primo punto deve sempre essere posto nell'origine (0,0)" & vbCrLf
        Label8.Text = Label8.Text + "Il secondo punto deve essere a destra del primo punto ed avere y=0" & vbCrLf
        Label8.Text = Label8.Text + "I primi due punti (1)-(2) definiscono il piano di fondazione (da 0.00,0.00   a   B ,0.00)" & vbCrLf
        Label8.Text = Label8.Text + "Il muro si deve sviluppare interamente al di sopra dei predetti due punti." & vbCrLf
        Label8.Text = Label8.Text + "(Non sono ammesse coordinate ""y"" negative)" & vbCrLf

        Label7.Visible = True
        Label8.Visible = True
        ' Timer1 repaints PictureBox1 on every tick until Form2_Closing turns it off.
        Timer1.Enabled = True

        ' No DataType is set, so both columns default to String; values are kept as text and
        ' turned back into numbers with Val when read.
        Dim DCX As New DataColumn
        DCX.ColumnName = "X"
        DT1.Columns.Add(DCX)
        Dim DCY As New DataColumn
        DCY.ColumnName = "Y"
        DT1.Columns.Add(DCY)

        DataGrid1.DataSource = DT1
        Label3.Text = "Numero totale Materiali = " + Str(Nummat)
        ' Loading always starts on material 1, so its combo is locked below and the instructions
        ' in Label7 and Label8 are shown.
        N_materiale = 1

        Carica_Coord()
        Calcola_Ingombro()
        NumericUpDown1.Value = N_materiale
        ComboBox1.Text = Tipo_Mat(N_materiale)
        ' With a single material there is nothing to switch to.
        If Nummat = 1 Then NumericUpDown1.Enabled = False
        If N_materiale = 1 Then
            ComboBox1.Enabled = False
        Else
            ComboBox1.Enabled = True
            Label7.Visible = False
            Label8.Visible = False
        End If

    End Sub


    Dim Caricamento_Coord As Boolean
    ''' <summary>
    ''' Rows are appended rather than replaced, so every caller clears DT1 first; Caricamento_Coord
    ''' stays True while the rows are added.
    ''' </summary>
    Sub Carica_Coord()

        Dim I As Integer
        Dim NR As DataRow
        Caricamento_Coord = True
        For I = 1 To Numnp(N_materiale)
            NR = DT1.NewRow
            Dim S_X, S_Y As String
            S_X = Format(X(N_materiale, I), "#####0.00")
            S_Y = Format(Y(N_materiale, I), "#####0.00")
            ' Format uses the locale's decimal separator, and Val accepts only a period;
            ' overwriting the third character from the end forces the period, so "3,50" becomes
            ' "3.50".
            Mid(S_X, Len(S_X) - 2, 1) = "."
            Mid(S_Y, Len(S_Y) - 2, 1) = "."
            NR.Item("X") = S_X
            NR.Item("Y") = S_Y
            DT1.Rows.Add(NR)
        Next
        Caricamento_Coord = False
        Label4.Text = "N. Punti = " + Str(Numnp(N_materiale))
        TB_Gamma.Text = Format(Gamma_Mat(N_materiale), "###0.00")
        ' This applies the same separator fix as for the coordinates; setting TB_Gamma.Text also
        ' raises TB_Gamma_TextChanged, which stores the value back in Gamma_Mat.
        Mid(TB_Gamma.Text, Len(TB_Gamma.Text) - 2, 1) = "."

        ComboBox1.Text = Tipo_Mat(N_materiale)
        If N_materiale = 1 Then
            Label7.Visible = True
            Label8.Visible = True
        Else
            Label7.Visible = False
            Label8.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the existing rows in place from the arrays, so DT1 must already hold at least Numnp
    ''' rows; after a read-back with Val, "abc" shows as 0.00 and "2.5m" shows as 2.50.
    ''' </summary>
    Sub Aggiorna_Dati()
        Dim I As Integer
        Dim S_X, S_Y As String
        For I = 1 To Numnp(N_materiale)
            S_X = Format(X(N_materiale, I), "#####0.00")
            S_Y = Format(Y(N_materiale, I), "#####0.00")
            Mid(S_X, Len(S_X) - 2, 1) = "."
            Mid(S_Y, Len(S_Y) - 2, 1) = "."

            DT1.Rows(I - 1).Item("X") = S_X
            DT1.Rows(I - 1).Item("Y") = S_Y
        Next
        If N_materiale = 1 Then
            Label7.Visible = True
            Label8.Visible = True
        Else
            Label7.Visible = False
            Label8.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Computes the bounding box of every point of every material, starting from point 1 of
    ''' material 1; the max sides are padded first, so the min sides use the widened span, and an X
    ''' range of 0 to 10 gives X_max 11 and X_min -1.1.
    ''' </summary>
    Sub Calcola_Ingombro()

        X_max = X(1, 1)
        X_min = X(1, 1)
        Y_max = Y(1, 1)
        Y_min = Y(1, 1)

        Dim I, J As Integer
        For J = 1 To Nummat
            For I = 1 To Numnp(J)
                If X(J, I) > X_max Then X_max = X(J, I)
                If X(J, I) < X_min Then X_min = X(J, I)
                If Y(J, I) > Y_max Then Y_max = Y(J, I)
                If Y(J, I) < Y_min Then Y_min = Y(J, I)
            Next I
        Next J
        X_max = X_max + (X_max - X_min) / 10
        Y_max = Y_max + (Y_max - Y_min) / 10
        X_min = X_min - (X_max - X_min) / 10
        Y_min = Y_min - (Y_max - Y_min) / 10
    End Sub

    ''' <summary>
    ''' Hiding a form does not raise Closing, so when the active form is this one, Form2_Closing
    ''' does not run and Timer1 stays enabled.
    ''' </summary>
    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        'Per aggiornare Classe_Muro_Scavo
        Calcola_XMinimo_Muro()
        Calcola_XMassimo_Muro()
        Calcola_YMinimo_Muro()
        Calcola_YMassimo_Muro()
        'For Update GeoStab
        Calcolato = 0
        Primo_Calcolo = 0
        'Forze a calcolare GEOSTAB
        Calcolato_Gstab = False
        Primo_Calcolo_Gstab = False
        'Forza ad aggiornare dati Muro_Scavo (X_max, X_min, Y_max, Y_min)
        MNT_Elevazione_Calcolati = False
        System.Windows.Forms.Form.ActiveForm.Visible = False
    End Sub

    ''' <summary>
    ''' This runs while N_materiale still names the material on screen, so the grid, TB_Gamma and
    ''' ComboBox1 are saved into that material's slots first; only then is the new number read from
    ''' the spinner and its points loaded.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged

        'Aggiorna le variabili X, Y, e Numnp correggendo le
        'variabili eventualmente inserite dall'utente nel DataGrid
        'se non valori numerici

        'Aggiorna Numnp
        Numnp(N_materiale) = DT1.Rows.Count

        Dim I As Integer
        For I = 1 To Numnp(N_materiale)
            If DT1.Rows(I - 1).IsNull("X") Then
                X(N_materiale, I) = 0
            Else
                X(N_materiale, I) = Val(DT1.Rows(I - 1).Item("X"))
            End If
            If DT1.Rows(I - 1).IsNull("Y") Then
                Y(N_materiale, I) = 0
            Else
                Y(N_materiale, I) = Val(DT1.Rows(I - 1).Item("Y"))
            End If
        Next
        'Aggiorna Materiale.
        Gamma_Mat(N_materiale) = Val(TB_Gamma.Text)

        Label3.Text = "Numero totale Materiali = " + Str(Nummat)
        Tipo_Mat(N_materiale) = ComboBox1.Text
        Aggiorna_Dati()

        ' A value of 0 or Nummat+1 is pulled back into range; assigning Value raises this handler
        ' again, which repeats the save and load for the clamped number.
        If NumericUpDown1.Value = 0 Then NumericUpDown1.Value = 1
        If NumericUpDown1.Value = Nummat + 1 Then NumericUpDown1.Value = Nummat

        N_materiale = CInt(NumericUpDown1.Value)
        DataGrid1.CaptionText = "Materiale n. " + Str(N_materiale)
        DT1.Clear()
        Carica_Coord()
        Label4.Text = "N. Punti = " + Str(Numnp(N_materiale))
        Label3.Text = "Numero totale Materiali = " + Str(Nummat)
        TB_Gamma.Text = Format(Gamma_Mat(N_materiale), "###0.00")
        Mid(TB_Gamma.Text, Len(TB_Gamma.Text) - 2, 1) = "."
        ComboBox1.Text = Tipo_Mat(N_materiale)


        If N_materiale = 1 Then
            ComboBox1.Enabled = False
        Else
            ComboBox1.Enabled = True
        End If
        If N_materiale = 1 Then
            Label7.Visible = True
            Label8.Visible = True
        Else
            Label7.Visible = False
            Label8.Visible = False
        End If

        ' Recomputing the box discards the aspect widening that the last Paint wrote into the
        ' fields.
        Calcola_Ingombro()
        PictureBox1.Refresh()

    End Sub

    ''' <summary>
    ''' Deletes the grid's current row, then calls DataGrid1_CurrentCellChanged to read every row
    ''' again, so Numnp and the arrays match the shorter table.
    ''' </summary>
    Private Sub MenuCanc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCanc.Click
        'Cancella punto selezionato e sposta gli altri
        Dim j As Integer = DataGrid1.CurrentRowIndex
        ' Only row 0 is ever accepted (here, in MenuIns_Click and in
        ' DataGrid1_CurrentCellChanged); other rows are still in the Added state, which Delete
        ' removes at once, while an accepted row 0 is only marked Deleted until the AcceptChanges
        ' below drops it.
        DT1.Rows(j).Delete()
        DT1.Rows(0).AcceptChanges()
        Numnp(N_materiale) = Numnp(N_materiale) - 1
        DataGrid1_CurrentCellChanged(sender, e)
        Label4.Text = "N. Punti = " + Str(Numnp(N_materiale))
    End Sub

    ''' <summary>
    ''' Inserts a 0.00,0.00 point before the current row: a blank row is appended, rows from the old
    ''' last one down to j move one slot later, and row j is overwritten; with 4 points and j = 1,
    ''' rows 3, 2 and 1 move to 4, 3 and 2. The arrays are updated only at the next
    ''' DataGrid1_CurrentCellChanged.
    ''' </summary>
    Private Sub MenuIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuIns.Click
        'Inserisce punto e sposta gli altri
        If Numnp(N_materiale) = NumnpMax Then
            Exit Sub
        End If

        Dim j As Integer = DataGrid1.CurrentRowIndex
        'Aggiungi Riga
        Dim NR As DataRow
        NR = DT1.NewRow
        DT1.Rows.Add(NR)
        DT1.Rows(0).AcceptChanges()
        Numnp(N_materiale) = Numnp(N_materiale) + 1
        Dim i As Integer
        For i = (Numnp(N_materiale) - 2) To j Step -1
            DT1.Rows(i + 1).Item("X") = DT1.Rows(i).Item("X")
            DT1.Rows(i + 1).Item("Y") = DT1.Rows(i).Item("Y")
        Next
        'Poni a zero la nuova riga
        Dim S_X, S_Y As String
        S_X = Format(0.0, "#####0.00")
        S_Y = Format(0.0, "#####0.00")
        Mid(S_X, Len(S_X) - 2, 1) = "."
        Mid(S_Y, Len(S_Y) - 2, 1) = "."
        DT1.Rows(j).Item("X") = S_X
        DT1.Rows(j).Item("Y") = S_Y
        Label4.Text = "N. Punti = " + Str(Numnp(N_materiale))
    End Sub

    Private Sub MenuCancAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCancAll.Click
        'Cancella tutto il dataset
        Dim ris As MsgBoxResult
        ris = MsgBox("Sicuro?", MsgBoxStyle.OkCancel, "Conferma Cancellazione")
        If ris = MsgBoxResult.Ok Then
            Dim I As Integer
            For I = 1 To Numnp(N_materiale)
                X(N_materiale, I) = 0
                Y(N_materiale, I) = 0
            Next
            ' Two points at the origin are kept, the same count ButtonAdd_Click gives a new
            ' material; the box and the drawing are refreshed even when the user cancels.
            Numnp(N_materiale) = 2
            DT1.Clear()
            Carica_Coord()
        End If
        Calcola_Ingombro()
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Copies the grid back into the arrays whenever the current cell moves; MenuCanc_Click and
    ''' ButtonApplica_Click also call it directly.
    ''' </summary>
    Private Sub DataGrid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged

        ' The grid also moves its current cell by itself while DT1 is being refilled (DT1.Clear,
        ' then Carica_Coord adds the rows one by one); until all the points are back, the rows
        ' read below are missing, so that move is skipped.
        If Caricamento_Coord Or DT1.Rows.Count = 0 Then Exit Sub

        If N_materiale = 1 Then
            ' And binds tighter than Or, so the warning covers any cell of row 0 and the Y cell
            ' (column 1) of row 1.
            If DataGrid1.CurrentRowIndex = 0 Or DataGrid1.CurrentRowIndex = 1 And DataGrid1.CurrentCell.ColumnNumber = 1 Then
                MsgBox("Cella non modificabile!" + vbCrLf + "La base del muro é definita orizzontale tra il primo punto (0,0)" + vbCrLf + "e il secondo punto (B,0)")
            End If
            ' Whatever was typed, material 1 is forced to start at (0,0) with its second point on
            ' y = 0, which is the foundation base described in Label8.
            Dim S_X, S_Y As String
            S_X = Format(0.0, "#####0.00")
            S_Y = Format(0.0, "#####0.00")
            Mid(S_X, Len(S_X) - 2, 1) = "."
            Mid(S_Y, Len(S_Y) - 2, 1) = "."
            DT1.Rows(0).Item("X") = S_X
            DT1.Rows(0).Item("Y") = S_Y
            DT1.Rows(1).Item("Y") = S_Y
        End If

        ' Row index NumnpMax is one past the last allowed point; the cursor is moved back and
        ' Numnp is held at the cap.
        If DataGrid1.CurrentRowIndex = NumnpMax Then
            DataGrid1.CurrentRowIndex = NumnpMax - 1
            MsgBox("Raggiunto numero massimo di punti")
            Numnp(N_materiale) = NumnpMax
            Aggiorna_Dati()
            Exit Sub
        End If
        DT1.Rows(0).AcceptChanges()

        ' Numnp follows the row count, and each cell is parsed with Val, with a null cell giving
        ' 0; Aggiorna_Dati then writes the parsed values back as text.
        Numnp(N_materiale) = DT1.Rows.Count
        Label4.Text = "N. Punti = " + Str(Numnp(N_materiale))
        Dim I As Integer
        For I = 1 To Numnp(N_materiale)
            If DT1.Rows(I - 1).IsNull("X") Then
                X(N_materiale, I) = 0
            Else
                X(N_materiale, I) = Val(DT1.Rows(I - 1).Item("X"))
            End If
            If DT1.Rows(I - 1).IsNull("Y") Then
                Y(N_materiale, I) = 0
            Else
                Y(N_materiale, I) = Val(DT1.Rows(I - 1).Item("Y"))
            End If
        Next
        Aggiorna_Dati()
    End Sub

    Private Sub TB_Gamma_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Gamma.TextChanged
        ' Val keeps the leading number of the text, so "18." stores 18 and non-numeric text stores
        ' 0.
        Gamma_Mat(N_materiale) = Val(TB_Gamma.Text)
    End Sub

    ''' <summary>
    ''' Widens the shorter side of the box around its centre to match the control's W:H ratio, then
    ''' maps X_min to pixel 0 and Y_min to the bottom edge; with W 400, H 200 and a box of 0 to 10
    ''' on both axes, X becomes -5 to 15, Scala becomes 20, and point (0,0) lands at pixel (100,
    ''' 200).
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint

        Dim XX1, XX2, YY1, YY2 As Single
        Dim W As Single = PictureBox1.Width
        Dim H As Single = PictureBox1.Height

        'definisce gli estremi del rettangolo porta disegno
        If X_max - X_min > (Y_max - Y_min) * W / H Then
            YY1 = (Y_max + Y_min) / 2 - (X_max - X_min) / 2 * H / W
            YY2 = (Y_max + Y_min) / 2 + (X_max - X_min) / 2 * H / W
            ' The widened values are written back into the fields, so later paints reuse them
            ' until Calcola_Ingombro runs again.
            Y_min = YY1
            Y_max = YY2
        Else
            XX1 = (X_max + X_min) / 2 - (Y_max - Y_min) / 2 * W / H
            XX2 = (X_max + X_min) / 2 + (Y_max - Y_min) / 2 * W / H
            X_min = XX1
            X_max = XX2
        End If

        ' A zero-width box would divide by zero, so a scale of 1 is used instead.
        If X_max - X_min = 0 Then
            Scala = 1
        Else
            Scala = W / (X_max - X_min)
        End If 'fattore di scala

        Dim Pu, PU1 As New Drawing.Point
        Dim XX, YY As Single

        'Disegna il contorno della sezione muro
        Dim penR As New Pen(Color.Red, 2)
        Dim pen As New Pen(Color.Gray, 1)

        Dim PenF As Pen
        Dim SX, SY As Single
        SX = 0
        SY = PictureBox1.Height

        Dim Im, I As Integer
        'disegna muro
        For Im = 1 To Nummat

            ' The selected material is drawn in red at width 2, and every other material in grey.
            If Im = N_materiale Then PenF = penR Else PenF = pen

            For I = 1 To Numnp(Im)

                XX = X(Im, I)
                YY = Y(Im, I)
                Pu = New Point(CInt(SX + (XX - X_min) * Scala), CInt(SY - (YY - Y_min) * Scala))

                ' The last point joins back to the first, which closes each polygon.
                If I = Numnp(Im) Then
                    XX = X(Im, 1)
                    YY = Y(Im, 1)
                Else
                    XX = X(Im, I + 1)
                    YY = Y(Im, I + 1)
                End If

                PU1 = New Point(CInt(SX + (XX - X_min) * Scala), CInt(SY - (YY - Y_min) * Scala))
                e.Graphics.DrawLine(PenF, Pu, PU1)
            Next
        Next
        'Disegna riferimento in alto a sx
        PenF = pen
        ' Draws a 30-pixel square in the top-left corner that frames the current material number.
        e.Graphics.DrawLine(PenF, 0, 0, 30, 0)
        e.Graphics.DrawLine(PenF, 30, 0, 30, 30)
        e.Graphics.DrawLine(PenF, 30, 30, 0, 30)
        e.Graphics.DrawLine(PenF, 0, 30, 0, 0)
        Dim fnt As New Font("Arial", 15, FontStyle.Bold)
        e.Graphics.DrawString(CStr(N_materiale), fnt, Brushes.Red, 2, 2)
        fnt.Dispose()
        penR.Dispose()
        pen.Dispose()

    End Sub

    Private Sub ButtonApplica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonApplica.Click
        ' EndCurrentEdit commits the cell still being typed into DT1 before the rows are read back
        ' into the arrays and redrawn.
        Me.BindingContext(DT1).EndCurrentEdit()
        DataGrid1_CurrentCellChanged(sender, e)
        Calcola_Ingombro()
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Appends a material with two points after the last one; because N_materiale and DT1 already
    ''' show it when Value is set, the NumericUpDown1_ValueChanged this may raise saves and reloads
    ''' that same material.
    ''' </summary>
    Private Sub ButtonAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAdd.Click
        Nummat = Nummat + 1
        Numnp(Nummat) = 2
        N_materiale = Nummat
        DT1.Clear()
        Carica_Coord()
        Calcola_Ingombro()
        NumericUpDown1.Enabled = True
        NumericUpDown1.Value = N_materiale
        Label3.Text = "Numero totale Materiali = " + Str(Nummat)
        ComboBox1.Text = Tipo_Forza(1)
        ComboBox1.Enabled = True
    End Sub

    ''' <summary>
    ''' Deleting the last material selects the one before it; deleting any other shifts every later
    ''' material down one slot and zeroes the freed last slot, so N_materiale then shows the
    ''' material that followed. With 3 materials, deleting material 2 moves material 3 into slot 2
    ''' and Nummat becomes 2.
    ''' </summary>
    Private Sub ButtonCanc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCanc.Click
        Dim ris As MsgBoxResult
        ris = MsgBox("Sicuro di voler cancellare il materiale " + Str(N_materiale) + "?", MsgBoxStyle.OkCancel, "Conferma cancellazione")
        If ris = MsgBoxResult.Cancel Then Exit Sub
        If ris = MsgBoxResult.Ok Then
            'Gestione Minimo Nummat = 1
            If Nummat = 1 Then
                MsgBox("L'unico materiale presente non può essere eliminato")
                Exit Sub
            End If
            Select Case N_materiale
                Case Nummat
                    Dim PU As Integer
                    For PU = 1 To Numnp(Nummat)
                        X(Nummat, PU) = 0
                        Y(Nummat, PU) = 0
                    Next
                    Numnp(Nummat) = 0
                    Gamma_Mat(Nummat) = 0
                    Tipo_Mat(Nummat) = ""
                    Nummat = Nummat - 1
                    N_materiale = Nummat
                Case Else
                    'sposta i m. all'indietro
                    Dim I, PU As Integer
                    For I = N_materiale + 1 To Nummat
                        Numnp(I - 1) = Numnp(I)
                        For PU = 1 To Numnp(I - 1)
                            X(I - 1, PU) = X(I, PU)
                            Y(I - 1, PU) = Y(I, PU)
                        Next
                        Gamma_Mat(I - 1) = Gamma_Mat(I)
                        Tipo_Mat(I - 1) = Tipo_Mat(I)
                    Next
                    'Cancella ultimo materiale non più usato
                    For PU = 1 To Numnp(Nummat)
                        X(Nummat, PU) = 0
                        Y(Nummat, PU) = 0
                    Next
                    Numnp(Nummat) = 0
                    Gamma_Mat(Nummat) = 0
                    Tipo_Mat(Nummat) = ""
                    Nummat = Nummat - 1
            End Select
        End If
        DT1.Clear()
        Carica_Coord()
        Calcola_Ingombro()
        If Nummat = 1 Then NumericUpDown1.Enabled = False
        NumericUpDown1.Value = N_materiale
        ComboBox1.Text = Tipo_Mat(N_materiale)
        If N_materiale = 1 Then
            ComboBox1.Enabled = False
        Else
            ComboBox1.Enabled = True
        End If

        PictureBox1.Refresh()
        Label3.Text = "Numero totale Materiali = " + Str(Nummat)
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Tipo_Mat(N_materiale) = ComboBox1.Text
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The periodic repaint keeps the drawing current even when no handler calls Refresh.
        PictureBox1.Refresh()
    End Sub

    Private Sub Form2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Stops the repaint timer when the form closes.
        Timer1.Enabled = False
    End Sub

End Class
