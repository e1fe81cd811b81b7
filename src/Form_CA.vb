' Shows, edits and recomputes the reinforced-concrete design of a retaining wall, using material
' data, section geometry, bending moments and result arrays held in shared variables outside this
' class. On load it fills the material and bar lists, shows the current parameters, then runs a
' fixed pipeline: bending moments, minimum and maximum steel, steel required by moment, chosen bar
' layout, copy into the user arrays, and resisting moment of the stem. Text box and combo handlers
' write the edited values back to the shared variables and refresh the derived strength labels or
' bar geometry. A timer repaints the picture box, which draws the wall outline and the bar
' polylines from those shared arrays.
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Math

Public Class Form_CA

    ''' <summary>
    ''' Multiplier for every pen width below; it is read only while the pens are built, so changing
    ''' it later has no effect on pens that already exist.
    ''' </summary>
    Dim scpen As Single = 1
    ''' <summary>
    ''' Pens are created once per form instance and reused on each paint; pen1 draws the concrete
    ''' outline and pen2 the reinforcement polylines.
    ''' </summary>
    Dim pen1 As New Pen(Color.Black, 1 * scpen)
    Dim pen2 As New Pen(Color.Black, 3 * scpen)
    Dim pen3 As New Pen(Color.Blue, 3 * scpen)
    Dim pen600 As New Pen(Color.Gray, 1 * scpen)
    Dim pen As Pen
    ''' <summary>
    ''' Point fields are rebuilt for every segment in the paint handler, and each one holds only the
    ''' current segment's pixel endpoints.
    ''' </summary>
    Dim point1 As New System.Drawing.Point
    Dim point2 As New System.Drawing.Point
    ''' <summary>
    ''' Pixel origin of the drawing; Paint sets Xo to 0 and Yo to the picture box height, so model Y
    ''' grows upward while screen Y grows downward.
    ''' </summary>
    Dim Xo As Single
    Dim Yo As Single
    ''' <summary>
    ''' Model coordinates that map to the left and bottom edges of the picture box, recomputed on
    ''' each paint so the wall stays centred.
    ''' </summary>
    Dim XminZoom As Single
    Dim YminZoom As Single
    Dim xp As Single
    Dim yp As Single
    ''' <summary>
    ''' Loop counter shared by all methods in this form; a loop body that uses it must not call
    ''' another method of this form that also loops on it.
    ''' </summary>
    Dim i As Integer
    Dim kmat As Integer
    ''' <summary>
    ''' Pixels per model unit, recomputed on every paint from the picture box size and the wall
    ''' extents.
    ''' </summary>
    Dim Scala_Disegno As Single

    ''' <summary>
    ''' Warning flags set by the reinforcement methods; each method clears its own flag on entry, so
    ''' a flag reflects only the latest run.
    ''' </summary>
    Dim Armatura_eccessiva As Boolean = False
    Dim Barre_Troppo_Grandi As Boolean = False

    ''' <summary>
    ''' Fills the lists and fields, then runs the whole calculation chain once; the calls at the end
    ''' must stay in this order because each step reads arrays written by the one before.
    ''' </summary>
    Private Sub Form_CA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim diam As Integer
        Dim diam_txt As String


        ' Units 1 and 2 both label stresses in kg/cm2 and Units 3 in MPa; any other value leaves
        ' the labels as set in the designer.
        Select Case Units
            Case 1
                Lbl_uni_Rck_1.Text = "[kg/cm2]"
                Lbl_uni_fck_1.Text = "[kg/cm2]"
                Lbl_uni_Rck_2.Text = "[kg/cm2]"
                Lbl_uni_fck_2.Text = "[kg/cm2]"
                Lbl_uni_Ftk.Text = "[kg/cm2]"
                Lbl_uni_fyk.Text = "[kg/cm2]"
            Case 2
                Lbl_uni_Rck_1.Text = "[kg/cm2]"
                Lbl_uni_fck_1.Text = "[kg/cm2]"
                Lbl_uni_Rck_2.Text = "[kg/cm2]"
                Lbl_uni_fck_2.Text = "[kg/cm2]"
                Lbl_uni_Ftk.Text = "[kg/cm2]"
                Lbl_uni_fyk.Text = "[kg/cm2]"
            Case 3
                Lbl_uni_Rck_1.Text = "[MPa]"
                Lbl_uni_fck_1.Text = "[MPa]"
                Lbl_uni_Rck_2.Text = "[MPa]"
                Lbl_uni_fck_2.Text = "[MPa]"
                Lbl_uni_Ftk.Text = "[MPa]"
                Lbl_uni_fyk.Text = "[MPa]"
        End Select


        'CALCESTRUZZO
        For i = 1 To Num_Tipi_CLS
            ' Both combos share the one concrete list, so the foundation and the stem can use
            ' different concrete classes chosen from the same table.
            ComboBox1.Items.Add(Tipo_CLS(i))
            ComboBox2.Items.Add(Tipo_CLS(i))
        Next
        ' Shows the previously chosen class names; the strength values come from the shared
        ' variables, not from a lookup on this text.
        ComboBox1.Text = CLS_Fondazione
        ComboBox2.Text = CLS_Elevazione

        'ACCIAIO
        For i = 1 To Num_Tipi_Acciaio
            ComboBox3.Items.Add(Tipo_Acciaio(i))
        Next
        ComboBox3.Text = Acciaio

        'CARICO ELEMENTI DELLE BARRE DI ARMATURA
        For i = 1 To Num_Ferri
            ' Builds the bar table with diameters going up by 2 from 6: i = 1 gives ø6 with area
            ' round(π·36/4) = 28, i = 4 gives ø12 with area 113. Areas are rounded to whole units,
            ' and Definisci_Armature_PRG compares against them.
            diam = 6 + (i - 1) * 2
            Dim area As Single
            area = PI * diam ^ 2 / 4
            area = Round(area, 0)
            diam_txt = "ø" & diam.ToString
            barra(i, 1) = diam_txt
            barra(i, 2) = area
        Next

        ' Format uses the current culture's decimal separator; Mid then overwrites the character
        ' three from the end with a period, so "25,00" becomes "25.00". This matters because Val
        ' in the TextChanged handlers reads only a period as the decimal point.
        TB_Rck_Fond.Text = Format(Rck_Fond, "#####0.00")
        Mid(TB_Rck_Fond.Text, Len(TB_Rck_Fond.Text) - 2, 1) = "."
        TB_fck_Fond.Text = Format(fck_Fond, "#####0.00")
        Mid(TB_fck_Fond.Text, Len(TB_fck_Fond.Text) - 2, 1) = "."

        TB_Rck_Elev.Text = Format(Rck_Elev, "#####0.00")
        Mid(TB_Rck_Elev.Text, Len(TB_Rck_Elev.Text) - 2, 1) = "."
        TB_fck_Elev.Text = Format(fck_Elev, "#####0.00")
        Mid(TB_fck_Elev.Text, Len(TB_fck_Elev.Text) - 2, 1) = "."

        TB_Ftk_Acc.Text = Format(ftk_Acciaio, "#####0.00")
        Mid(TB_Ftk_Acc.Text, Len(TB_Ftk_Acc.Text) - 2, 1) = "."
        TB_fyk_Acc.Text = Format(fyk_Acciaio, "#####0.00")
        Mid(TB_fyk_Acc.Text, Len(TB_fyk_Acc.Text) - 2, 1) = "."

        TB_cf.Text = Format(c_fond, "#####0.00")
        Mid(TB_cf.Text, Len(TB_cf.Text) - 2, 1) = "."
        TB_ce.Text = Format(c_elev, "#####0.00")
        Mid(TB_ce.Text, Len(TB_ce.Text) - 2, 1) = "."

        TB_Gamma_c.Text = Format(gamma_c, "#####0.00")
        Mid(TB_Gamma_c.Text, Len(TB_Gamma_c.Text) - 2, 1) = "."
        TB_Alfa_cc.Text = Format(alfa_cc, "#####0.00")
        Mid(TB_Alfa_cc.Text, Len(TB_Alfa_cc.Text) - 2, 1) = "."

        TB_Gamma_s.Text = Format(gamma_s, "#####0.00")
        Mid(TB_Gamma_s.Text, Len(TB_Gamma_s.Text) - 2, 1) = "."

        ' The design-strength labels depend on the values just written to the text boxes, so they
        ' are refreshed only after all fields are filled.
        Aggiorna_Fcd_Fond()
        Aggiorna_Fcd_Elev()
        Aggiorna_Fyd_Acciaio()

        TB_Rck_Fond.Focus()

        ' Calcolo_MNT must run first: it fills the section counts and moment envelopes that every
        ' later reinforcement and geometry step loops over.
        Calcolo_MNT()
        Calcola_Invil_MNT_Elevazione()
        Calcola_Invil_MNT_Posteriore()
        Calcola_Invil_MNT_Anteriore()


        ' Maximum steel must be known before the required steel is computed, because
        ' Calcola_Armatura_Necessaria_MOM compares against As_Max arrays to raise its warning.
        Calcola_Armatura_Minima()
        Calcola_Armatura_Massima()
        Calcola_Armatura_Necessaria_MOM()
        Definisci_Armature_PRG()
        Copia_Arm_PRG_in_Arm_Utente()
        Calcola_Momento_Resistente()

        ' Bar geometry is built last so the section coordinates from Calcolo_MNT are available;
        ' Paint draws these arrays on the next timer tick.
        Calcola_Geom_Ferro_Fond_inf()
        Calcola_Geom_Ferro_Fond_sup()
        Calcola_Geom_Ferro_Elev_Post()
        Calcola_Geom_Ferro_Elev_Ant()
        Calcola_Geom_Ferro_Ripresa_Post()
        Calcola_Geom_Ferro_Ripresa_Ant()

    End Sub

    ''' <summary>
    ''' Forces a repaint on each tick, so edits that change the bar geometry show up without any
    ''' explicit redraw call from the handlers.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        PictureBox_CA.Refresh()
    End Sub

    Private Sub PictureBox_CA_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_CA.Paint

        ' Fits the wall with a 20% margin along its longer side. For example, a 600 px wide box
        ' and a wall 5 units wide give a scale of 600 / 6 = 100 px per unit. If the wall is taller
        ' than it is wide, the height-based scale replaces it.
        Scala_Disegno = PictureBox_CA.Width / ((X_Massimo_Muro - X_Minimo_Muro) * 1.2)
        If (Y_Massimo_Muro - Y_Minimo_Muro) > (X_Massimo_Muro - X_Minimo_Muro) Then
            Scala_Disegno = PictureBox_CA.Height / ((Y_Massimo_Muro - Y_Minimo_Muro) * 1.2)
        End If

        ' Bottom-left pixel origin; the Y mapping below subtracts from the box height, which flips
        ' the model upward.
        Xo = 0
        Yo = PictureBox_CA.Height

        ' Centres the wall: with the scale at 100, the X extents 0 to 5, and a 600 px box,
        ' XminZoom = 2.5 − 300/100 = −0.5, so model x = 2.5 lands at pixel 300.
        XminZoom = (X_Massimo_Muro + X_Minimo_Muro) / 2 - PictureBox_CA.Width / 2 / Scala_Disegno
        YminZoom = (Y_Massimo_Muro + Y_Minimo_Muro) / 2 - PictureBox_CA.Height / 2 / Scala_Disegno

        ' Each material region is a closed polygon stored in X and Y from index 1 to Numnp(kmat).
        For kmat = 1 To Nummat
            pen = pen1
            For i = 1 To Numnp(kmat)
                ' Regions with two or fewer vertices are skipped entirely, because they cannot
                ' form a closed outline.
                If Numnp(kmat) <= 2 Then
                    Exit For
                End If
                xp = X(kmat, i)
                yp = Y(kmat, i)
                point1 = New Point(Xo + (xp - XminZoom) * Scala_Disegno, Yo - (yp - YminZoom) * Scala_Disegno)
                ' The last vertex connects back to vertex 1, which closes the polygon.
                If i = Numnp(kmat) Then
                    xp = X(kmat, 1)
                    yp = Y(kmat, 1)
                Else
                    xp = X(kmat, i + 1)
                    yp = Y(kmat, i + 1)
                End If
                point2 = New Point(Xo + (xp - XminZoom) * Scala_Disegno, Yo - (yp - YminZoom) * Scala_Disegno)
                e.Graphics.DrawLine(pen, point1, point2)

            Next
        Next

        ' Bar polylines are stored from index 0 to Numnp, so Numnp segments are drawn between
        ' consecutive points, and the line is left open.
        pen = pen2
        For i = 0 To Numnp_Ferro_Fond_inf - 1
            xp = Ferro_Fond_Inf(i, 1)
            yp = Ferro_Fond_Inf(i, 2)
            point1 = New Point(Xo + (xp - XminZoom) * Scala_Disegno, Yo - (yp - YminZoom) * Scala_Disegno)
            xp = Ferro_Fond_Inf(i + 1, 1)
            yp = Ferro_Fond_Inf(i + 1, 2)
            point2 = New Point(Xo + (xp - XminZoom) * Scala_Disegno, Yo - (yp - YminZoom) * Scala_Disegno)
            e.Graphics.DrawLine(pen, point1, point2)
        Next

        pen = pen2
        For i = 0 To Numnp_Ferro_Fond_sup - 1
            xp = Ferro_Fond_sup(i, 1)
            yp = Ferro_Fond_sup(i, 2)
            point1 = New Point(Xo + (xp - XminZoom) * Scala_Disegno, Yo - (yp - YminZoom) * Scala_Disegno)
            xp = Ferro_Fond_sup(i + 1, 1)
            yp = Ferro_Fond_sup(i + 1, 2)
            point2 = New Point(Xo + (xp - XminZoom) * Scala_Disegno, Yo - (yp - YminZoom) * Scala_Disegno)
            e.Graphics.DrawLine(pen, point1, point2)
        Next
        pen = pen2
        ' Stem bar arrays hold N_Tot_Sezioni + 1 points, one for each section from 0 up.
        For i = 0 To Numnp_Ferro_Elev_post - 1
            xp = Ferro_Elev_post(i, 1)
            yp = Ferro_Elev_post(i, 2)
            point1 = New Point(Xo + (xp - XminZoom) * Scala_Disegno, Yo - (yp - YminZoom) * Scala_Disegno)
            xp = Ferro_Elev_post(i + 1, 1)
            yp = Ferro_Elev_post(i + 1, 2)
            point2 = New Point(Xo + (xp - XminZoom) * Scala_Disegno, Yo - (yp - YminZoom) * Scala_Disegno)
            e.Graphics.DrawLine(pen, point1, point2)
        Next
        pen = pen2
        For i = 0 To Numnp_Ferro_Elev_ant - 1
            xp = Ferro_Elev_ant(i, 1)
            yp = Ferro_Elev_ant(i, 2)
            point1 = New Point(Xo + (xp - XminZoom) * Scala_Disegno, Yo - (yp - YminZoom) * Scala_Disegno)
            xp = Ferro_Elev_ant(i + 1, 1)
            yp = Ferro_Elev_ant(i + 1, 2)
            point2 = New Point(Xo + (xp - XminZoom) * Scala_Disegno, Yo - (yp - YminZoom) * Scala_Disegno)
            e.Graphics.DrawLine(pen, point1, point2)
        Next

        pen = pen2
        ' Starter-bar polylines always have 5 segments through 6 points, matching the fixed count
        ' set in the Calcola_Geom_Ferro_Ripresa methods.
        For i = 0 To Numnp_Ferro_Ripr_post - 1
            xp = Ferro_Ripr_post(i, 1)
            yp = Ferro_Ripr_post(i, 2)
            point1 = New Point(Xo + (xp - XminZoom) * Scala_Disegno, Yo - (yp - YminZoom) * Scala_Disegno)
            xp = Ferro_Ripr_post(i + 1, 1)
            yp = Ferro_Ripr_post(i + 1, 2)
            point2 = New Point(Xo + (xp - XminZoom) * Scala_Disegno, Yo - (yp - YminZoom) * Scala_Disegno)
            e.Graphics.DrawLine(pen, point1, point2)
        Next
        pen = pen2
        For i = 0 To Numnp_Ferro_Ripr_ant - 1
            xp = Ferro_Ripr_ant(i, 1)
            yp = Ferro_Ripr_ant(i, 2)
            point1 = New Point(Xo + (xp - XminZoom) * Scala_Disegno, Yo - (yp - YminZoom) * Scala_Disegno)
            xp = Ferro_Ripr_ant(i + 1, 1)
            yp = Ferro_Ripr_ant(i + 1, 2)
            point2 = New Point(Xo + (xp - XminZoom) * Scala_Disegno, Yo - (yp - YminZoom) * Scala_Disegno)
            e.Graphics.DrawLine(pen, point1, point2)
        Next



    End Sub

    ''' <summary>
    ''' Copies the two strengths of the chosen foundation concrete from Resistenze_CLS; if no row
    ''' matches the text, the previous values remain.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        'CALCESTRUZZO
        For i = 1 To Num_Tipi_CLS
            If ComboBox1.Text = Tipo_CLS(i) Then
                Rck_Fond = Resistenze_CLS(i, 1)
                fck_Fond = Resistenze_CLS(i, 2)
                Exit For
            End If
        Next
        ' The name is stored even when no row matched, and the text boxes are rewritten with the
        ' period decimal so their TextChanged handlers read the same values back.
        CLS_Fondazione = ComboBox1.Text
        TB_Rck_Fond.Text = Format(Rck_Fond, "#####0.00")
        Mid(TB_Rck_Fond.Text, Len(TB_Rck_Fond.Text) - 2, 1) = "."
        TB_fck_Fond.Text = Format(fck_Fond, "#####0.00")
        Mid(TB_fck_Fond.Text, Len(TB_fck_Fond.Text) - 2, 1) = "."

        Aggiorna_Fcd_Fond()
    End Sub

    ''' <summary>
    ''' Same lookup as for the foundation, but it writes the stem concrete strengths.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        'CALCESTRUZZO
        For i = 1 To Num_Tipi_CLS
            If ComboBox2.Text = Tipo_CLS(i) Then
                Rck_Elev = Resistenze_CLS(i, 1)
                fck_Elev = Resistenze_CLS(i, 2)
                Exit For
            End If
        Next
        CLS_Elevazione = ComboBox2.Text
        TB_Rck_Elev.Text = Format(Rck_Elev, "#####0.00")
        Mid(TB_Rck_Elev.Text, Len(TB_Rck_Elev.Text) - 2, 1) = "."
        TB_fck_Elev.Text = Format(fck_Elev, "#####0.00")
        Mid(TB_fck_Elev.Text, Len(TB_fck_Elev.Text) - 2, 1) = "."

        Aggiorna_Fcd_Elev()
    End Sub

    ''' <summary>
    ''' Looks up the chosen steel grade and shows its two strengths; the strength boxes are editable
    ''' only for the "Altro" entry.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

        'ACCIAIO
        For i = 1 To Num_Tipi_Acciaio
            If ComboBox3.Text = Tipo_Acciaio(i) Then
                ftk_Acciaio = Resistenze_Acciaio(i, 1)
                fyk_Acciaio = Resistenze_Acciaio(i, 2)
                Exit For
            End If
        Next
        Acciaio = ComboBox3.Text
        TB_Ftk_Acc.Text = Format(ftk_Acciaio, "#####0.00")
        Mid(TB_Ftk_Acc.Text, Len(TB_Ftk_Acc.Text) - 2, 1) = "."
        TB_fyk_Acc.Text = Format(fyk_Acciaio, "#####0.00")
        Mid(TB_fyk_Acc.Text, Len(TB_fyk_Acc.Text) - 2, 1) = "."
        ' For any grade other than "Altro", the table values are locked, so typed values can only
        ' come from the "Altro" row.
        If Acciaio = "Altro" Then
            TB_Ftk_Acc.Enabled = True
            TB_fyk_Acc.Enabled = True
        Else
            TB_Ftk_Acc.Enabled = False
            TB_fyk_Acc.Enabled = False

        End If

        Aggiorna_Fyd_Acciaio()
    End Sub
    Private Sub TB_Rck_Fond_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Rck_Fond.TextChanged
        ' Val parses up to the first character it does not recognise, so an empty or non-numeric
        ' box gives 0 and the fcd label then shows 0.
        Rck_Fond = Val(TB_Rck_Fond.Text)
        Aggiorna_Fcd_Fond()
    End Sub


    Private Sub TB_fck_Fond_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_fck_Fond.TextChanged
        fck_Fond = Val(TB_fck_Fond.Text)
        Aggiorna_Fcd_Fond()
    End Sub

    Private Sub TB_Rck_Elev_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Rck_Elev.TextChanged
        Rck_Elev = Val(TB_Rck_Elev.Text)
        Aggiorna_Fcd_Elev()
    End Sub
    Private Sub TB_fck_Elev_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_fck_Elev.TextChanged
        fck_Elev = Val(TB_fck_Elev.Text)
        Aggiorna_Fcd_Elev()
    End Sub

    '------------------------------------------------------------------------------------
    Private Sub TB_Ftk_Acc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Ftk_Acc.TextChanged
        ftk_Acciaio = Val(TB_Ftk_Acc.Text)
        ' While "Altro" is selected, each keystroke also stores the value in row 2, column 1 of
        ' Resistenze_Acciaio, so the typed value is found again when that row is looked up.
        If Acciaio = "Altro" Then Resistenze_Acciaio(2, 1) = ftk_Acciaio
        Aggiorna_Fyd_Acciaio()
    End Sub
    Private Sub TB_Ftk_Acc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Ftk_Acc.KeyPress
        ' Enter stops the key from reaching the box, stores the value in row 2 without checking
        ' the grade, reformats the text with a period decimal, and moves focus on to the fyk box.
        If Asc(e.KeyChar) = Keys.Enter Then e.Handled = True : ftk_Acciaio = Val(TB_Ftk_Acc.Text) : Resistenze_Acciaio(2, 1) = ftk_Acciaio : TB_Ftk_Acc.Text = Format(ftk_Acciaio, "#####0.00") : Mid(TB_Ftk_Acc.Text, Len(TB_Ftk_Acc.Text) - 2, 1) = "." : Aggiorna_Fyd_Acciaio() : TB_fyk_Acc.Focus()
    End Sub
    Private Sub TB_fyk_Acc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_fyk_Acc.TextChanged
        fyk_Acciaio = Val(TB_fyk_Acc.Text)
        If Acciaio = "Altro" Then Resistenze_Acciaio(2, 2) = fyk_Acciaio
        Aggiorna_Fyd_Acciaio()
    End Sub
    Private Sub TB_fyk_Acc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_fyk_Acc.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then e.Handled = True : fyk_Acciaio = Val(TB_fyk_Acc.Text) : Resistenze_Acciaio(2, 2) = fyk_Acciaio : TB_fyk_Acc.Text = Format(fyk_Acciaio, "#####0.00") : Mid(TB_fyk_Acc.Text, Len(TB_fyk_Acc.Text) - 2, 1) = "." : Aggiorna_Fyd_Acciaio() : TB_cf.Focus()
    End Sub
    '------------------------------------------------------------------------------------

    Private Sub TB_cf_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_cf.TextChanged
        ' Cover changes move only the foundation bar polylines; the new geometry appears at the
        ' next timer repaint.
        c_fond = Val(TB_cf.Text)
        Calcola_Geom_Ferro_Fond_sup()
        Calcola_Geom_Ferro_Fond_inf()
    End Sub
    Private Sub TB_cf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_cf.KeyPress

        ' Enter reformats the cover to two decimals with a period; the rewrite raises TextChanged,
        ' which rebuilds the geometry. Focus then moves to the stem cover box.
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            c_fond = Val(TB_cf.Text)
            TB_cf.Text = Format(c_fond, "#####0.00")
            Mid(TB_cf.Text, Len(TB_cf.Text) - 2, 1) = "."
            TB_ce.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The stem cover moves both stem bar polylines inward from the section faces.
    ''' </summary>
    Private Sub TB_ce_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_ce.TextChanged
        c_elev = Val(TB_ce.Text)
        Calcola_Geom_Ferro_Elev_Post()
        Calcola_Geom_Ferro_Elev_Ant()
    End Sub
    Private Sub TB_ce_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_ce.KeyPress

        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            c_elev = Val(TB_ce.Text)
            TB_ce.Text = Format(c_elev, "#####0.00")
            Mid(TB_ce.Text, Len(TB_ce.Text) - 2, 1) = "."
            ' Enter on the stem cover sends focus back to the foundation cover, so the two boxes
            ' form a loop.
            TB_cf.Focus()
        End If
    End Sub

    '---------------------------------------------------------------------------
    Private Sub TB_Gamma_c_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Gamma_c.TextChanged
        ' One partial factor serves both concretes, so both fcd labels are refreshed.
        Gamma_c = Val(TB_Gamma_c.Text)
        Aggiorna_Fcd_Fond()
        Aggiorna_Fcd_Elev()

    End Sub

    Private Sub TB_Gamma_c_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Gamma_c.KeyPress
        ' Enter handling here sets up the tab chain gamma_c → alfa_cc → gamma_s → gamma_c.
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            gamma_c = Val(TB_Gamma_c.Text)
            TB_Gamma_c.Text = Format(gamma_c, "#####0.00")
            Mid(TB_Gamma_c.Text, Len(TB_Gamma_c.Text) - 2, 1) = "."
            Aggiorna_Fcd_Fond()
            Aggiorna_Fcd_Elev()
            TB_Alfa_cc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Alfa_cc scales both concretes' design strength, so both labels are refreshed.
    ''' </summary>
    Private Sub TB_Alfa_cc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Alfa_cc.TextChanged
        Alfa_cc = Val(TB_Alfa_cc.Text)
        Aggiorna_Fcd_Fond()
        Aggiorna_Fcd_Elev()
    End Sub

    Private Sub TB_Alfa_cc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Alfa_cc.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            Alfa_cc = Val(TB_Alfa_cc.Text)
            TB_Alfa_cc.Text = Format(Alfa_cc, "#####0.00")
            Mid(TB_Alfa_cc.Text, Len(TB_Alfa_cc.Text) - 2, 1) = "."
            Aggiorna_Fcd_Fond()
            Aggiorna_Fcd_Elev()
            TB_Gamma_s.Focus()
        End If
    End Sub

    Private Sub TB_Gamma_s_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Gamma_s.TextChanged
        ' Only the steel design strength depends on gamma_s.
        Gamma_s = Val(TB_Gamma_s.Text)
        Aggiorna_Fyd_Acciaio()
    End Sub

    Private Sub TB_Gamma_s_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_Gamma_s.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            Gamma_s = Val(TB_Gamma_s.Text)
            TB_Gamma_s.Text = Format(gamma_s, "#####0.00")
            Mid(TB_Gamma_s.Text, Len(TB_Gamma_s.Text) - 2, 1) = "."
            Aggiorna_Fyd_Acciaio()
            TB_Gamma_c.Focus()
        End If
    End Sub

    '-----------------------------------------------------------

    Public Sub Aggiorna_Fcd_Fond()
        ' Design strength is fck · alfa_cc / gamma_c; for example, 25 · 0.85 / 1.5 = 14.17, and
        ' the unit suffix follows Units. Calcola_Momento_Resistente recomputes this same value
        ' itself instead of reading the label.
        LBL_fcd_Fond.Text = Format(fck_Fond * alfa_cc / gamma_c, "  ####0.00")
        If Units = 1 Then LBL_fcd_Fond.Text = LBL_fcd_Fond.Text & " kg/cm2"
        If Units = 2 Then LBL_fcd_Fond.Text = LBL_fcd_Fond.Text & " kg/cm2"
        If Units = 3 Then LBL_fcd_Fond.Text = LBL_fcd_Fond.Text & " MPa"
    End Sub

    Public Sub Aggiorna_Fcd_Elev()
        LBL_fcd_Elev.Text = Format(fck_Elev * alfa_cc / gamma_c, "  ####0.00")
        If Units = 1 Then LBL_fcd_Elev.Text = LBL_fcd_Elev.Text & " kg/cm2"
        If Units = 2 Then LBL_fcd_Elev.Text = LBL_fcd_Elev.Text & " kg/cm2"
        If Units = 3 Then LBL_fcd_Elev.Text = LBL_fcd_Elev.Text & " MPa"
    End Sub

    Public Sub Aggiorna_Fyd_Acciaio()
        ' Design yield is fyk / gamma_s; for example, 450 / 1.15 = 391.30, the same ratio used as
        ' T in the reinforcement methods.
        LBL_fyd_acciaio.Text = Format(fyk_Acciaio / gamma_s, "####0.00")
        If Units = 1 Then LBL_fyd_acciaio.Text = LBL_fyd_acciaio.Text & " kg/cm2"
        If Units = 2 Then LBL_fyd_acciaio.Text = LBL_fyd_acciaio.Text & " kg/cm2"
        If Units = 3 Then LBL_fyd_acciaio.Text = LBL_fyd_acciaio.Text & " MPa"
    End Sub

    ''' <summary>
    ''' Computes the moment envelopes: stem first, then a solve triggered through the main form's
    ''' menu item, then the foundation parts that the wall type includes.
    ''' </summary>
    Public Sub Calcolo_MNT()
        Me.Cursor = Cursors.WaitCursor
        ' Shared flag set before the solve is triggered; it stays set after this method returns.
        Calcola_MNT = 1
        Calcola_MNT_Elevazione()
        ' PerformClick runs the main form's solve handler on this thread before returning, so its
        ' results are ready for the foundation calculations below.
        Form1.MenuSolve.PerformClick()
        ' Wall types 1, 3, 4, 6, 7 and 9 have a rear foundation part. A length within Tolleranza
        ' of zero is treated as absent, and its section count is zeroed so later loops skip it.
        If Tipologia = 1 Or Tipologia = 3 Or Tipologia = 4 Or Tipologia = 6 Or Tipologia = 7 Or Tipologia = 9 Then
            If Abs(S_DenteM) > Tolleranza Then
                Calcola_MNT_Fondazione_Posteriore()
            Else
                ' A zero count here controls which branch the bar-geometry methods take and skips
                ' the rear loops in the reinforcement methods.
                N_Sezioni_Post = 0
            End If
        End If
        ' Wall types 1, 2, 4, 5, 7 and 8 have a front foundation part, handled the same way with
        ' S_Dente.
        If Tipologia = 1 Or Tipologia = 2 Or Tipologia = 4 Or Tipologia = 5 Or Tipologia = 7 Or Tipologia = 8 Then
            If Abs(S_Dente) > Tolleranza Then
                Calcola_MNT_Fondazione_Anteriore()
            Else
                N_Sezioni_Ant = 0
            End If
        End If
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Builds the lower foundation bar as a polyline lifted by the cover above the lower face (Y1).
    ''' Coordinates are in model units and the cover in cm, hence the division by 100.
    ''' </summary>
    Public Sub Calcola_Geom_Ferro_Fond_inf()
        ' With both parts present, the rear sections fill indices 0 to N_Post, then the front
        ' sections follow in reverse. For N_Post = 3 and N_Ant = 2, front i = 2, 1, 0 go to
        ' indices 4, 5, 6, which gives 6 segments.
        If N_Sezioni_Post > 0 And N_Sezioni_Ant > 0 Then
            Numnp_Ferro_Fond_inf = N_Sezioni_Post + N_Sezioni_Ant + 1

            For i = 0 To N_Sezioni_Post
                Ferro_Fond_Inf(i, 1) = X_Sez_Post(i)
                ' The end points are pulled in by the cover horizontally, so the bar stops inside
                ' the concrete at both tips.
                If i = 0 Then Ferro_Fond_Inf(i, 1) = Ferro_Fond_Inf(i, 1) - c_fond / 100
                Ferro_Fond_Inf(i, 2) = Y1_Sez_Post(i) + c_fond / 100
            Next

            For i = N_Sezioni_Ant To 0 Step -1
                ' The index N_Post + 1 + N_Ant − i reverses the front section order, so the
                ' polyline runs continuously from one tip to the other.
                Ferro_Fond_Inf(N_Sezioni_Post + 1 + N_Sezioni_Ant - i, 1) = X_Sez_Ant(i)
                If i = 0 Then Ferro_Fond_Inf(N_Sezioni_Post + 1 + N_Sezioni_Ant - i, 1) = Ferro_Fond_Inf(N_Sezioni_Post + 1 + N_Sezioni_Ant - i, 1) + c_fond / 100

                Ferro_Fond_Inf(N_Sezioni_Post + 1 + N_Sezioni_Ant - i, 2) = Y1_Sez_Ant(i) + c_fond / 100
            Next

        End If
        ' With only a rear part, one extra point at x = cover closes the bar inside the opposite
        ' end of the foundation. If neither part exists, none of the three branches runs and the
        ' previous polyline stays.
        If N_Sezioni_Post > 0 And N_Sezioni_Ant = 0 Then
            Numnp_Ferro_Fond_inf = N_Sezioni_Post + 1

            For i = 0 To N_Sezioni_Post
                Ferro_Fond_Inf(i, 1) = X_Sez_Post(i)
                If i = 0 Then Ferro_Fond_Inf(i, 1) = Ferro_Fond_Inf(i, 1) - c_fond / 100
                Ferro_Fond_Inf(i, 2) = Y1_Sez_Post(i) + c_fond / 100
            Next
            ' The extra point sits at cover height above y = 0, the same lift as the other points
            ' when the lower face is at zero.
            Ferro_Fond_Inf(Numnp_Ferro_Fond_inf, 1) = 0 + c_fond / 100
            Ferro_Fond_Inf(Numnp_Ferro_Fond_inf, 2) = 0 + c_fond / 100
        End If
        If N_Sezioni_Post = 0 And N_Sezioni_Ant > 0 Then
            Numnp_Ferro_Fond_inf = N_Sezioni_Ant + 1

            For i = 0 To N_Sezioni_Ant
                Ferro_Fond_Inf(i, 1) = X_Sez_Ant(i)
                If i = 0 Then Ferro_Fond_Inf(i, 1) = Ferro_Fond_Inf(i, 1) + c_fond / 100
                Ferro_Fond_Inf(i, 2) = Y1_Sez_Ant(i) + c_fond / 100
            Next
            ' With only a front part, the far end is placed one cover inside X(1, 2), a vertex of
            ' the first material region.
            Ferro_Fond_Inf(Numnp_Ferro_Fond_inf, 1) = X(1, 2) - c_fond / 100
            Ferro_Fond_Inf(Numnp_Ferro_Fond_inf, 2) = 0 + c_fond / 100
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the lower bar: each point sits one cover below the upper face Y2, with the same
    ''' index layout and the same three cases.
    ''' </summary>
    Public Sub Calcola_Geom_Ferro_Fond_sup()
        If N_Sezioni_Post > 0 And N_Sezioni_Ant > 0 Then
            Numnp_Ferro_Fond_sup = N_Sezioni_Post + N_Sezioni_Ant + 1

            For i = 0 To N_Sezioni_Post
                Ferro_Fond_sup(i, 1) = X_Sez_Post(i)
                If i = 0 Then Ferro_Fond_sup(i, 1) = Ferro_Fond_sup(i, 1) - c_fond / 100
                Ferro_Fond_sup(i, 2) = Y2_Sez_Post(i) - c_fond / 100
            Next

            For i = N_Sezioni_Ant To 0 Step -1
                Ferro_Fond_sup(N_Sezioni_Post + 1 + N_Sezioni_Ant - i, 1) = X_Sez_Ant(i)
                If i = 0 Then Ferro_Fond_sup(N_Sezioni_Post + 1 + N_Sezioni_Ant - i, 1) = Ferro_Fond_sup(N_Sezioni_Post + 1 + N_Sezioni_Ant - i, 1) + c_fond / 100

                Ferro_Fond_sup(N_Sezioni_Post + 1 + N_Sezioni_Ant - i, 2) = Y2_Sez_Ant(i) - c_fond / 100

            Next
        End If

        If N_Sezioni_Post > 0 And N_Sezioni_Ant = 0 Then
            Numnp_Ferro_Fond_sup = N_Sezioni_Post + 1

            For i = 0 To N_Sezioni_Post
                Ferro_Fond_sup(i, 1) = X_Sez_Post(i)
                If i = 0 Then Ferro_Fond_sup(i, 1) = Ferro_Fond_sup(i, 1) - c_fond / 100
                Ferro_Fond_sup(i, 2) = Y2_Sez_Post(i) - c_fond / 100
            Next
            Ferro_Fond_sup(Numnp_Ferro_Fond_sup, 1) = 0 + c_fond / 100
            ' The closing point keeps the height of the last rear section, so the final segment of
            ' the upper bar is horizontal.
            Ferro_Fond_sup(Numnp_Ferro_Fond_sup, 2) = Ferro_Fond_sup(N_Sezioni_Post, 2)
        End If
        If N_Sezioni_Post = 0 And N_Sezioni_Ant > 0 Then
            Numnp_Ferro_Fond_sup = N_Sezioni_Ant + 1

            For i = 0 To N_Sezioni_Ant
                Ferro_Fond_sup(i, 1) = X_Sez_Ant(i)
                If i = 0 Then Ferro_Fond_sup(i, 1) = Ferro_Fond_sup(i, 1) + c_fond / 100
                Ferro_Fond_sup(i, 2) = Y2_Sez_Ant(i) - c_fond / 100
            Next
            Ferro_Fond_sup(Numnp_Ferro_Fond_sup, 1) = X(1, 2) - c_fond / 100
            Ferro_Fond_sup(Numnp_Ferro_Fond_sup, 2) = Ferro_Fond_sup(N_Sezioni_Ant, 2)
        End If

    End Sub

    ''' <summary>
    ''' The rear stem bar runs one cover inside face X2 at every section height; the point count
    ''' equals N_Tot_Sezioni, so index N_Tot_Sezioni is the last point drawn.
    ''' </summary>
    Public Sub Calcola_Geom_Ferro_Elev_Post()
        Numnp_Ferro_Elev_post = N_Tot_Sezioni

        For i = 0 To N_Tot_Sezioni
            Ferro_Elev_post(i, 1) = X2_Sez(i) - c_elev / 100
            Ferro_Elev_post(i, 2) = Y_Sez(i)
        Next

    End Sub
    ''' <summary>
    ''' The front stem bar runs one cover inside face X1, which is offset in the opposite direction
    ''' from the rear bar.
    ''' </summary>
    Public Sub Calcola_Geom_Ferro_Elev_Ant()
        Numnp_Ferro_Elev_ant = N_Tot_Sezioni

        For i = 0 To N_Tot_Sezioni
            Ferro_Elev_ant(i, 1) = X1_Sez(i) + c_elev / 100
            Ferro_Elev_ant(i, 2) = Y_Sez(i)
        Next

    End Sub

    ''' <summary>
    ''' The starter bar uses sections 1 to 5 of X2_Sez and Y_Sez whatever N_Tot_Sezioni is. It sits
    ''' 2 cm further in than the stem bar, so the two are drawn side by side.
    ''' </summary>
    Public Sub Calcola_Geom_Ferro_Ripresa_Post()
        Numnp_Ferro_Ripr_post = 5
        For i = 1 To Numnp_Ferro_Ripr_post
            Ferro_Ripr_post(i, 1) = X2_Sez(i) - (c_elev + 2) / 100
            Ferro_Ripr_post(i, 2) = Y_Sez(i)
        Next
        ' Point 0 drops to foundation cover height, so the starter bar reaches down into the
        ' foundation rather than stopping at section 0.
        Ferro_Ripr_post(0, 1) = X2_Sez(0) - (c_elev + 2) / 100
        Ferro_Ripr_post(0, 2) = c_fond / 100
    End Sub
    Public Sub Calcola_Geom_Ferro_Ripresa_Ant()
        Numnp_Ferro_Ripr_ant = 5
        For i = 1 To Numnp_Ferro_Ripr_ant
            Ferro_Ripr_ant(i, 1) = X1_Sez(i) + (c_elev + 2) / 100
            Ferro_Ripr_ant(i, 2) = Y_Sez(i)
        Next
        ' Same layout as the rear starter bar, mirrored inward from face X1.
        Ferro_Ripr_ant(0, 1) = X1_Sez(0) + (c_elev + 2) / 100
        Ferro_Ripr_ant(0, 2) = c_fond / 100
    End Sub

    '********************************************************
    '   CALCOLA AREA MINIMA DI ARMATURA PER OGNI SEZIONE     *
    '--------------------------------------------------------    
    Public Sub Calcola_Armatura_Minima()
        ' Minimum steel per strip one metre wide (base 100 cm or 1000 mm), taken as the larger of
        ' 0.26·fctm/fyk·b·d and 0.0013·b·d.
        Dim Base, Altezza As Single
        If N_Tot_Sezioni > 0 Then
            'Elevazione
            If Units = 1 Then fctm_elev = 3 * (fck_Elev / 10) ^ (2 / 3) '[kg/cm2]
            If Units = 2 Then fctm_elev = 3 * (fck_Elev / 10) ^ (2 / 3) '[kg/cm2]
            If Units = 3 Then fctm_elev = 0.3 * (fck_Elev) ^ (2 / 3) '[MPa]
            For i = 0 To N_Tot_Sezioni
                ' Effective depth is the section thickness converted to cm or mm, minus the cover;
                ' the cover is entered in cm, so it is multiplied by 10 for mm.
                If Units = 1 Then Base = 100 : Altezza = (X2_Sez(i) - X1_Sez(i)) * 100 - c_elev '[cm]
                If Units = 2 Then Base = 100 : Altezza = (X2_Sez(i) - X1_Sez(i)) * 100 - c_elev '[cm]
                If Units = 3 Then Base = 1000 : Altezza = (X2_Sez(i) - X1_Sez(i)) * 1000 - c_elev * 10 '[mm]
                ' Worked case in MPa: fctm = 2.565, fyk = 450, thickness 0.5, cover 4 gives d =
                ' 460 and 0.26·2.565/450 = 0.00148, which exceeds 0.0013. The minimum is therefore
                ' 0.00148·1000·460 ≈ 682 mm² per metre.
                As_min_Elev(i) = 0.26 * (fctm_elev / fyk_Acciaio) * Base * Altezza
                If As_min_Elev(i) < 0.0013 * Base * Altezza Then As_min_Elev(i) = 0.0013 * Base * Altezza
            Next
        End If

        'Fondazione Posteriore
        If N_Sezioni_Post > 0 Then
            If Units = 1 Then fctm_Fond = 3 * (fck_Fond / 10) ^ (2 / 3) '[kg/cm2]
            If Units = 2 Then fctm_Fond = 3 * (fck_Fond / 10) ^ (2 / 3) '[kg/cm2]
            If Units = 3 Then fctm_Fond = 0.3 * (fck_Fond) ^ (2 / 3) '[MPa]
            For i = 0 To N_Sezioni_Post
                If Units = 1 Then Base = 100 : Altezza = (Y2_Sez_Post(i) - Y1_Sez_Post(i)) * 100 - c_fond  '[cm]
                If Units = 2 Then Base = 100 : Altezza = (Y2_Sez_Post(i) - Y1_Sez_Post(i)) * 100 - c_fond   '[cm]
                If Units = 3 Then Base = 1000 : Altezza = (Y2_Sez_Post(i) - Y1_Sez_Post(i)) * 1000 - c_fond * 10 '[mm]
                As_min_Fond_Post(i) = 0.26 * (fctm_Fond / fyk_Acciaio) * Base * Altezza
                If As_min_Fond_Post(i) < 0.0013 * Base * Altezza Then As_min_Fond_Post(i) = 0.0013 * Base * Altezza
            Next
        End If
        'Fondazione Anteriore
        If N_Sezioni_Ant > 0 Then
            If Units = 1 Then fctm_Fond = 3 * (fck_Fond / 10) ^ (2 / 3) '[kg/cm2]
            If Units = 2 Then fctm_Fond = 3 * (fck_Fond / 10) ^ (2 / 3) '[kg/cm2]
            If Units = 3 Then fctm_Fond = 0.3 * (fck_Fond) ^ (2 / 3) '[MPa]
            For i = 0 To N_Sezioni_Ant
                If Units = 1 Then Base = 100 : Altezza = (Y2_Sez_Ant(i) - Y1_Sez_Ant(i)) * 100 - c_fond '[cm]
                If Units = 2 Then Base = 100 : Altezza = (Y2_Sez_Ant(i) - Y1_Sez_Ant(i)) * 100 - c_fond  '[cm]
                If Units = 3 Then Base = 1000 : Altezza = (Y2_Sez_Ant(i) - Y1_Sez_Ant(i)) * 1000 - c_fond * 10 '[mm]
                As_min_Fond_Ant(i) = 0.26 * (fctm_Fond / fyk_Acciaio) * Base * Altezza
                If As_min_Fond_Ant(i) < 0.0013 * Base * Altezza Then As_min_Fond_Ant(i) = 0.0013 * Base * Altezza
            Next
        End If

    End Sub

    ''' <summary>
    ''' Maximum steel is 4% of the gross section per metre strip, using the full thickness without
    ''' subtracting cover.
    ''' </summary>
    Public Sub Calcola_Armatura_Massima()
        Dim Base, Altezza As Single
        If N_Tot_Sezioni > 0 Then
            For i = 0 To N_Tot_Sezioni
                If Units = 1 Then Base = 100 : Altezza = (X2_Sez(i) - X1_Sez(i)) * 100 '[cm]
                If Units = 2 Then Base = 100 : Altezza = (X2_Sez(i) - X1_Sez(i)) * 100   '[cm]
                If Units = 3 Then Base = 1000 : Altezza = (X2_Sez(i) - X1_Sez(i)) * 1000  '[mm]
                ' For example, a 0.5 thick stem in MPa units gives 0.04 · 1000 · 500 = 20000 mm²
                ' per metre.
                As_Max_Elev(i) = 0.04 * Base * Altezza
            Next
        End If
        'Fondazione Posteriore
        If N_Sezioni_Post > 0 Then
            For i = 0 To N_Sezioni_Post
                If Units = 1 Then Base = 100 : Altezza = (Y2_Sez_Post(i) - Y1_Sez_Post(i)) * 100  '[cm]
                If Units = 2 Then Base = 100 : Altezza = (Y2_Sez_Post(i) - Y1_Sez_Post(i)) * 100   '[cm]
                If Units = 3 Then Base = 1000 : Altezza = (Y2_Sez_Post(i) - Y1_Sez_Post(i)) * 1000   '[mm]
                As_Max_Fond_Post(i) = 0.04 * Base * Altezza
            Next
        End If
        'Fondazione Anteriore
        If N_Sezioni_Ant > 0 Then
            For i = 0 To N_Sezioni_Ant
                If Units = 1 Then Base = 100 : Altezza = (Y2_Sez_Ant(i) - Y1_Sez_Ant(i)) * 100  '[cm]
                If Units = 2 Then Base = 100 : Altezza = (Y2_Sez_Ant(i) - Y1_Sez_Ant(i)) * 100   '[cm]
                If Units = 3 Then Base = 1000 : Altezza = (Y2_Sez_Ant(i) - Y1_Sez_Ant(i)) * 1000    '[mm]
                As_Max_Fond_Ant(i) = 0.04 * Base * Altezza
            Next
        End If

    End Sub

    ''' <summary>
    ''' Required tension steel per section comes from the governing moment, taken as the larger of
    ''' the positive maximum and the absolute minimum. Only one face gets a nonzero value; the other
    ''' face is reset to 0 on every run.
    ''' </summary>
    Public Sub Calcola_Armatura_Necessaria_MOM()

        Dim T As Single
        Dim c As Single
        Dim Mu, Mu_Max, Mu_min As Single
        Dim d As Single

        Armatura_eccessiva = False

        ' T is the design yield stress fyk/gamma_s; it is the same value shown in the fyd label.
        T = fyk_Acciaio / gamma_s

        If N_Tot_Sezioni > 0 Then
            For i = 0 To N_Tot_Sezioni

                As_MOM_Elev_Post(i) = 0
                As_MOM_Elev_Ant(i) = 0

                ' The sign of the governing moment picks the face: a positive maximum loads the
                ' rear stem face, and a larger negative value loads the front face.
                Mu_Max = MOM_Elev_Max(i)
                Mu_min = System.Math.Abs(MOM_Elev_Min(i))
                If Mu_Max >= Mu_min Then
                    Mu = Mu_Max
                    If Units = 1 Then
                        ' Moments are scaled to the section's force and length units: by 100000
                        ' for Units 1, 100 for Units 2, and 1000000 for Units 3.
                        Mu = Mu * 1000 * 100
                        c = c_elev
                        d = (X2_Sez(i) - X1_Sez(i)) * 100 - c
                        ' The lever arm d − c is the distance between the two bar layers, since
                        ' each sits one cover from its face. With Mu = 100 → 1e8, T = 391.3 and d
                        ' − c = 420 in MPa units, As = 1e8/(391.3·420) ≈ 608 mm².
                        As_MOM_Elev_Post(i) = Mu / (T * (d - c))
                    End If
                    If Units = 2 Then
                        Mu = Mu * 100
                        c = c_elev
                        d = (X2_Sez(i) - X1_Sez(i)) * 100 - c
                        As_MOM_Elev_Post(i) = Mu / (T * (d - c))
                    End If
                    If Units = 3 Then
                        Mu = Mu * 1000 * 1000
                        c = c_elev * 10
                        d = (X2_Sez(i) - X1_Sez(i)) * 1000 - c
                        As_MOM_Elev_Post(i) = Mu / (T * (d - c))
                    End If
                    ' If any section exceeds As_Max, the single shared flag is raised; the loop
                    ' keeps going so every section still gets a value.
                    If As_MOM_Elev_Post(i) > As_Max_Elev(i) Then Armatura_eccessiva = True
                Else
                    Mu = Mu_min
                    If Units = 1 Then
                        Mu = Mu * 1000 * 100
                        c = c_elev
                        d = (X2_Sez(i) - X1_Sez(i)) * 100 - c
                        As_MOM_Elev_Ant(i) = Mu / (T * (d - c))
                    End If
                    If Units = 2 Then
                        Mu = Mu * 100
                        c = c_elev
                        d = (X2_Sez(i) - X1_Sez(i)) * 100 - c
                        As_MOM_Elev_Ant(i) = Mu / (T * (d - c))
                    End If
                    If Units = 3 Then
                        Mu = Mu * 1000 * 1000
                        c = c_elev * 10
                        d = (X2_Sez(i) - X1_Sez(i)) * 1000 - c
                        As_MOM_Elev_Ant(i) = Mu / (T * (d - c))
                    End If
                    If As_MOM_Elev_Ant(i) > As_Max_Elev(i) Then Armatura_eccessiva = True
                End If
            Next
        End If

        If N_Sezioni_Post > 0 Then
            'SOTTO VELETTA POSTERIORE

            For i = 0 To N_Sezioni_Post

                As_MOM_Fond_Post_Sup(i) = 0
                As_MOM_Fond_Post_Inf(i) = 0

                Mu_Max = MOM_Post_Max(i)
                Mu_min = System.Math.Abs(MOM_Post_Min(i))
                ' In the rear foundation, a governing positive moment puts steel in the upper
                ' layer and a negative moment puts it in the lower layer.
                If Mu_Max >= Mu_min Then
                    Mu = Mu_Max
                    If Units = 1 Then
                        Mu = Mu * 1000 * 100
                        c = c_fond
                        d = (Y2_Sez_Post(i) - Y1_Sez_Post(i)) * 100 - c
                        As_MOM_Fond_Post_Sup(i) = Mu / (T * (d - c))
                    End If
                    If Units = 2 Then
                        Mu = Mu * 100
                        c = c_fond
                        d = (Y2_Sez_Post(i) - Y1_Sez_Post(i)) * 100 - c
                        As_MOM_Fond_Post_Sup(i) = Mu / (T * (d - c))
                    End If
                    If Units = 3 Then
                        Mu = Mu * 1000 * 1000
                        c = c_fond * 10
                        d = (Y2_Sez_Post(i) - Y1_Sez_Post(i)) * 1000 - c
                        As_MOM_Fond_Post_Sup(i) = Mu / (T * (d - c))
                    End If
                    If As_MOM_Fond_Post_Sup(i) > As_Max_Fond_Post(i) Then Armatura_eccessiva = True
                Else
                    Mu = Mu_min
                    If Units = 1 Then
                        Mu = Mu * 1000 * 100
                        c = c_fond
                        d = (Y2_Sez_Post(i) - Y1_Sez_Post(i)) * 100 - c
                        As_MOM_Fond_Post_Inf(i) = Mu / (T * (d - c))
                    End If
                    If Units = 2 Then
                        Mu = Mu * 100
                        c = c_fond
                        d = (Y2_Sez_Post(i) - Y1_Sez_Post(i)) * 100 - c
                        As_MOM_Fond_Post_Inf(i) = Mu / (T * (d - c))
                    End If
                    If Units = 3 Then
                        Mu = Mu * 1000 * 1000
                        c = c_fond * 10
                        d = (Y2_Sez_Post(i) - Y1_Sez_Post(i)) * 1000 - c
                        As_MOM_Fond_Post_Inf(i) = Mu / (T * (d - c))
                    End If
                    If As_MOM_Fond_Post_Inf(i) > As_Max_Fond_Post(i) Then Armatura_eccessiva = True
                End If

            Next

        End If
        If N_Sezioni_Ant > 0 Then
            'SOTTO SOLETTA ANTERIORE
            For i = 0 To N_Sezioni_Ant
                As_MOM_Fond_Ant_Sup(i) = 0
                As_MOM_Fond_Ant_Inf(i) = 0

                Mu_Max = MOM_Ant_Max(i)
                Mu_min = System.Math.Abs(MOM_Ant_Min(i))
                ' The front foundation reverses this mapping: a governing positive moment goes to
                ' the lower layer and a negative moment to the upper layer.
                If Mu_Max >= Mu_min Then
                    Mu = Mu_Max
                    If Units = 1 Then
                        Mu = Mu * 1000 * 100
                        c = c_fond
                        d = (Y2_Sez_Ant(i) - Y1_Sez_Ant(i)) * 100 - c
                        As_MOM_Fond_Ant_Inf(i) = Mu / (T * (d - c))
                    End If
                    If Units = 2 Then
                        Mu = Mu * 100
                        c = c_fond
                        d = (Y2_Sez_Ant(i) - Y1_Sez_Ant(i)) * 100 - c
                        As_MOM_Fond_Ant_Inf(i) = Mu / (T * (d - c))
                    End If
                    If Units = 3 Then
                        Mu = Mu * 1000 * 1000
                        c = c_fond * 10
                        d = (Y2_Sez_Ant(i) - Y1_Sez_Ant(i)) * 1000 - c
                        As_MOM_Fond_Ant_Inf(i) = Mu / (T * (d - c))
                    End If
                    If As_MOM_Fond_Ant_Inf(i) > As_Max_Fond_Ant(i) Then Armatura_eccessiva = True
                Else
                    Mu = Mu_min
                    If Units = 1 Then
                        Mu = Mu * 1000 * 100
                        c = c_fond
                        d = (Y2_Sez_Ant(i) - Y1_Sez_Ant(i)) * 100 - c
                        As_MOM_Fond_Ant_Sup(i) = Mu / (T * (d - c))
                    End If
                    If Units = 2 Then
                        Mu = Mu * 100
                        c = c_fond
                        d = (Y2_Sez_Ant(i) - Y1_Sez_Ant(i)) * 100 - c
                        As_MOM_Fond_Ant_Sup(i) = Mu / (T * (d - c))
                    End If
                    If Units = 3 Then
                        Mu = Mu * 1000 * 1000
                        c = c_fond * 10
                        d = (Y2_Sez_Ant(i) - Y1_Sez_Ant(i)) * 1000 - c
                        As_MOM_Fond_Ant_Sup(i) = Mu / (T * (d - c))
                    End If
                    If As_MOM_Fond_Ant_Sup(i) > As_Max_Fond_Ant(i) Then Armatura_eccessiva = True
                End If
            Next
        End If


        ' One message covers all sections and parts; it appears at most once per run.
        If Armatura_eccessiva Then
            Dim msg As String = "ATTENZIONE !" & vbLf & vbCr
            msg = msg + "Per alcune sezioni risulta necessaria un'armatura maggiore di quella massima consentita" & vbLf & vbCr
            msg = msg + "La struttura é eccessivamente sollecitata" & vbLf & vbCr
            msg = msg + "E' opportuno aumentare le dimensioni degli elementi corrispondenti"
            MsgBox(msg)
        End If

    End Sub

    ''' <summary>
    ''' Chooses bar sizes for each section: the governing face gets the larger of required and
    ''' minimum steel, and the other face starts with the same value. Each face is then rounded up
    ''' to the smallest tabulated bar at its own spacing.
    ''' </summary>
    Public Sub Definisci_Armature_PRG()
        Dim Mu_Max, Mu_min, As_used As Single
        Dim ok As Boolean = True
        Dim j As Integer

        Barre_Troppo_Grandi = False
        If N_Tot_Sezioni > 0 Then
            'ELEVAZIONE
            For i = 0 To N_Tot_Sezioni
                Mu_Max = MOM_Elev_Max(i)
                Mu_min = System.Math.Abs(MOM_Elev_Min(i))
                ' The face choice matches Calcola_Armatura_Necessaria_MOM, so the As_MOM value
                ' read here is the nonzero one for this section.
                If Mu_Max >= Mu_min Then
                    As_PRG_Elev_Post(i) = As_MOM_Elev_Post(i)
                    If As_min_Elev(i) > As_MOM_Elev_Post(i) Then As_PRG_Elev_Post(i) = As_min_Elev(i)
                    ' The factor of 1 copies the governing area, so both faces start symmetric
                    ' before each is rounded to a bar size at its own spacing.
                    As_PRG_Elev_Ant(i) = 1 * As_PRG_Elev_Post(i)
                    ' This converts area per metre to area per bar: with 682 mm²/m at spacing 20,
                    ' one bar needs 682 · 20/100 = 136.4. Units 1 and 2 multiply by 100 to turn
                    ' cm² into the mm² used by the bar table.
                    As_used = As_PRG_Elev_Post(i) * (Passo_Barre_Elev_Post / 100)
                    If Units = 1 Or Units = 2 Then As_used = As_used * 100
                    ok = False
                    For j = 1 To Num_Ferri
                        ' The first bar with a strictly larger area wins. From 28, 50, 79, 113,
                        ' 154 that is 154 (ø14), so the stored area becomes 154 · 100/20 = 770 per
                        ' metre.
                        If barra(j, 2) > As_used Then
                            As_PRG_Elev_Post(i) = barra(j, 2) * (100 / Passo_Barre_Elev_Post)
                            If Units = 1 Or Units = 2 Then As_PRG_Elev_Post(i) = As_PRG_Elev_Post(i) / 100
                            ok = True
                            Exit For
                        End If
                    Next
                    ' If no tabulated bar is large enough, the face keeps its unrounded area and
                    ' the shared flag is raised.
                    If ok = False Then Barre_Troppo_Grandi = True
                    As_used = As_PRG_Elev_Ant(i) * (Passo_Barre_Elev_Ant / 100)
                    If Units = 1 Or Units = 2 Then As_used = As_used * 100
                    ok = False
                    For j = 1 To Num_Ferri
                        If barra(j, 2) > As_used Then
                            As_PRG_Elev_Ant(i) = barra(j, 2) * (100 / Passo_Barre_Elev_Ant)
                            If Units = 1 Or Units = 2 Then As_PRG_Elev_Ant(i) = As_PRG_Elev_Ant(i) / 100
                            ok = True
                            Exit For
                        End If
                    Next
                    If ok = False Then Barre_Troppo_Grandi = True
                Else

                    As_PRG_Elev_Ant(i) = As_MOM_Elev_Ant(i)
                    If As_min_Elev(i) > As_MOM_Elev_Ant(i) Then As_PRG_Elev_Ant(i) = As_min_Elev(i)
                    As_PRG_Elev_Post(i) = 1 * As_PRG_Elev_Ant(i)
                    As_used = As_PRG_Elev_Ant(i) * (Passo_Barre_Elev_Ant / 100)
                    If Units = 1 Or Units = 2 Then As_used = As_used * 100
                    ok = False
                    For j = 1 To Num_Ferri
                        If barra(j, 2) > As_used Then
                            As_PRG_Elev_Ant(i) = barra(j, 2) * (100 / Passo_Barre_Elev_Ant)
                            If Units = 1 Or Units = 2 Then As_PRG_Elev_Ant(i) = As_PRG_Elev_Ant(i) / 100
                            ok = True
                            Exit For
                        End If
                    Next
                    If ok = False Then Barre_Troppo_Grandi = True
                    As_used = As_PRG_Elev_Post(i) * (Passo_Barre_Elev_Post / 100)
                    If Units = 1 Or Units = 2 Then As_used = As_used * 100
                    ok = False
                    For j = 1 To Num_Ferri
                        If barra(j, 2) > As_used Then
                            As_PRG_Elev_Post(i) = barra(j, 2) * (100 / Passo_Barre_Elev_Post)
                            If Units = 1 Or Units = 2 Then As_PRG_Elev_Post(i) = As_PRG_Elev_Post(i) / 100
                            ok = True
                            Exit For
                        End If
                    Next
                    If ok = False Then Barre_Troppo_Grandi = True
                End If
            Next

        End If

        'FONDAZIONE POSTERIORE

        If N_Sezioni_Post > 0 Then
            'SOTTO VELETTA POSTERIORE

            For i = 0 To N_Sezioni_Post
                Mu_Max = MOM_Post_Max(i)
                Mu_min = System.Math.Abs(MOM_Post_Min(i))
                If Mu_Max >= Mu_min Then
                    As_PRG_Fond_Post_Sup(i) = As_MOM_Fond_Post_Sup(i)
                    If As_min_Fond_Post(i) > As_MOM_Fond_Post_Sup(i) Then As_PRG_Fond_Post_Sup(i) = As_min_Fond_Post(i)
                    As_PRG_Fond_Post_Inf(i) = 1 * As_PRG_Fond_Post_Sup(i)
                    As_used = As_PRG_Fond_Post_Sup(i) * (Passo_Barre_Fond_sup / 100)
                    If Units = 1 Or Units = 2 Then As_used = As_used * 100
                    ok = False
                    For j = 1 To Num_Ferri
                        If barra(j, 2) > As_used Then
                            As_PRG_Fond_Post_Sup(i) = barra(j, 2) * (100 / Passo_Barre_Fond_sup)
                            If Units = 1 Or Units = 2 Then As_PRG_Fond_Post_Sup(i) = As_PRG_Fond_Post_Sup(i) / 100
                            ok = True
                            Exit For
                        End If
                    Next
                    If ok = False Then Barre_Troppo_Grandi = True
                    As_used = As_PRG_Fond_Post_Inf(i) * (Passo_Barre_Fond_inf / 100)
                    If Units = 1 Or Units = 2 Then As_used = As_used * 100
                    ok = False
                    For j = 1 To Num_Ferri
                        If barra(j, 2) > As_used Then
                            As_PRG_Fond_Post_Inf(i) = barra(j, 2) * (100 / Passo_Barre_Fond_inf)
                            If Units = 1 Or Units = 2 Then As_PRG_Fond_Post_Inf(i) = As_PRG_Fond_Post_Inf(i) / 100
                            ok = True
                            Exit For
                        End If
                    Next
                    If ok = False Then Barre_Troppo_Grandi = True
                Else

                    As_PRG_Fond_Post_Inf(i) = As_MOM_Fond_Post_Inf(i)
                    If As_min_Fond_Post(i) > As_MOM_Fond_Post_Inf(i) Then As_PRG_Fond_Post_Inf(i) = As_min_Fond_Post(i)
                    As_PRG_Fond_Post_Sup(i) = 1 * As_PRG_Fond_Post_Inf(i)
                    As_used = As_PRG_Fond_Post_Inf(i) * (Passo_Barre_Fond_inf / 100)
                    If Units = 1 Or Units = 2 Then As_used = As_used * 100
                    ok = False
                    For j = 1 To Num_Ferri
                        If barra(j, 2) > As_used Then
                            As_PRG_Fond_Post_Inf(i) = barra(j, 2) * (100 / Passo_Barre_Fond_inf)
                            If Units = 1 Or Units = 2 Then As_PRG_Fond_Post_Inf(i) = As_PRG_Fond_Post_Inf(i) / 100
                            ok = True
                            Exit For
                        End If
                    Next
                    If ok = False Then Barre_Troppo_Grandi = True
                    As_used = As_PRG_Fond_Post_Sup(i) * (Passo_Barre_Fond_sup / 100)
                    If Units = 1 Or Units = 2 Then As_used = As_used * 100
                    ok = False
                    For j = 1 To Num_Ferri
                        If barra(j, 2) > As_used Then
                            As_PRG_Fond_Post_Sup(i) = barra(j, 2) * (100 / Passo_Barre_Fond_sup)
                            If Units = 1 Or Units = 2 Then As_PRG_Fond_Post_Sup(i) = As_PRG_Fond_Post_Sup(i) / 100
                            ok = True
                            Exit For
                        End If
                    Next
                    If ok = False Then Barre_Troppo_Grandi = True
                End If
            Next

        End If
        'FONDAZIONE ANTERIORE

        If N_Sezioni_Ant > 0 Then
            'SOTTO SOLETTA ANTERIORE
            For i = N_Sezioni_Ant To 0 Step -1
                ' This loop runs from the last section down, but each pass writes only index i, so
                ' the order does not change the results.
                Mu_Max = MOM_Ant_Max(i)
                Mu_min = System.Math.Abs(MOM_Ant_Min(i))
                ' The test is written the other way round here (maximum below |minimum|), so the
                ' upper layer governs for negative moments. This agrees with the mapping in
                ' Calcola_Armatura_Necessaria_MOM.
                If Mu_Max < Mu_min Then
                    As_PRG_Fond_Ant_Sup(i) = As_MOM_Fond_Ant_Sup(i)
                    If As_min_Fond_Ant(i) > As_MOM_Fond_Ant_Sup(i) Then As_PRG_Fond_Ant_Sup(i) = As_min_Fond_Ant(i)
                    As_PRG_Fond_Ant_Inf(i) = 1 * As_PRG_Fond_Ant_Sup(i)
                    As_used = As_PRG_Fond_Ant_Sup(i) * (Passo_Barre_Fond_sup / 100)
                    If Units = 1 Or Units = 2 Then As_used = As_used * 100
                    ok = False
                    For j = 1 To Num_Ferri
                        If barra(j, 2) > As_used Then
                            As_PRG_Fond_Ant_Sup(i) = barra(j, 2) * (100 / Passo_Barre_Fond_sup)
                            If Units = 1 Or Units = 2 Then As_PRG_Fond_Ant_Sup(i) = As_PRG_Fond_Ant_Sup(i) / 100
                            ok = True
                            Exit For
                        End If
                    Next
                    If ok = False Then Barre_Troppo_Grandi = True
                    As_used = As_PRG_Fond_Ant_Inf(i) * (Passo_Barre_Fond_inf / 100)
                    If Units = 1 Or Units = 2 Then As_used = As_used * 100
                    ok = False
                    For j = 1 To Num_Ferri
                        If barra(j, 2) > As_used Then
                            As_PRG_Fond_Ant_Inf(i) = barra(j, 2) * (100 / Passo_Barre_Fond_inf)
                            If Units = 1 Or Units = 2 Then As_PRG_Fond_Ant_Inf(i) = As_PRG_Fond_Ant_Inf(i) / 100
                            ok = True
                            Exit For
                        End If
                    Next
                    If ok = False Then Barre_Troppo_Grandi = True
                Else

                    As_PRG_Fond_Ant_Inf(i) = As_MOM_Fond_Ant_Inf(i)
                    If As_min_Fond_Ant(i) > As_MOM_Fond_Ant_Inf(i) Then As_PRG_Fond_Ant_Inf(i) = As_min_Fond_Ant(i)
                    As_PRG_Fond_Ant_Sup(i) = 1 * As_PRG_Fond_Ant_Inf(i)
                    As_used = As_PRG_Fond_Ant_Inf(i) * (Passo_Barre_Fond_inf / 100)
                    If Units = 1 Or Units = 2 Then As_used = As_used * 100
                    ok = False
                    For j = 1 To Num_Ferri
                        If barra(j, 2) > As_used Then
                            As_PRG_Fond_Ant_Inf(i) = barra(j, 2) * (100 / Passo_Barre_Fond_inf)
                            If Units = 1 Or Units = 2 Then As_PRG_Fond_Ant_Inf(i) = As_PRG_Fond_Ant_Inf(i) / 100
                            ok = True
                            Exit For
                        End If
                    Next
                    If ok = False Then Barre_Troppo_Grandi = True
                    As_used = As_PRG_Fond_Ant_Sup(i) * (Passo_Barre_Fond_sup / 100)
                    If Units = 1 Or Units = 2 Then As_used = As_used * 100
                    ok = False
                    For j = 1 To Num_Ferri
                        If barra(j, 2) > As_used Then
                            As_PRG_Fond_Ant_Sup(i) = barra(j, 2) * (100 / Passo_Barre_Fond_sup)
                            If Units = 1 Or Units = 2 Then As_PRG_Fond_Ant_Sup(i) = As_PRG_Fond_Ant_Sup(i) / 100
                            ok = True
                            Exit For
                        End If
                    Next
                    If ok = False Then Barre_Troppo_Grandi = True
                End If
            Next
        End If

        'RIPRESA
        If N_Tot_Sezioni > 0 Then
            ' Every starter-bar entry takes the stem area at section 0, so the starter bars match
            ' the stem base along their whole length.
            For i = 0 To N_Tot_Sezioni
                As_PRG_Ripresa_Post(i) = As_PRG_Elev_Post(0)
                As_PRG_Ripresa_Ant(i) = As_PRG_Elev_Ant(0)
            Next
        End If

        ' The message names ø32 as the limit, but the actual limit is the largest entry in barra
        ' up to Num_Ferri.
        If Barre_Troppo_Grandi Then
            Dim msg As String = "ATTENZIONE !" & vbLf & vbCr
            msg = msg + "Per alcune sezioni risulta necessario l'impiego di barre di armatura di diametro eccessivo (>ø32 mm)" & vbLf & vbCr
            msg = msg + "La struttura é eccessivamente sollecitata" & vbLf & vbCr
            msg = msg + "E' opportuno aumentare le dimensioni degli elementi corrispondenti"
            MsgBox(msg)
        End If

    End Sub

    ''' <summary>
    ''' Copies the chosen areas into the user arrays, which Calcola_Momento_Resistente reads; it
    ''' must therefore run after Definisci_Armature_PRG and before the resisting moment.
    ''' </summary>
    Public Sub Copia_Arm_PRG_in_Arm_Utente()

        If N_Tot_Sezioni > 0 Then 'elevazione
            For i = 0 To N_Tot_Sezioni
                As_Utente_Elev_Post(i) = As_PRG_Elev_Post(i)
                As_Utente_Elev_Ant(i) = As_PRG_Elev_Ant(i)
            Next
        End If
        If N_Sezioni_Post > 0 Then 'fond. Posteriore
            For i = 0 To N_Sezioni_Post
                As_Utente_Fond_Post_Sup(i) = As_PRG_Fond_Post_Sup(i)
                As_Utente_Fond_Post_Inf(i) = As_PRG_Fond_Post_Inf(i)
            Next
        End If
        If N_Sezioni_Ant > 0 Then 'fond. Anteriore
            For i = 0 To N_Sezioni_Ant
                As_Utente_Fond_Ant_Sup(i) = As_PRG_Fond_Ant_Sup(i)
                As_Utente_Fond_Ant_Inf(i) = As_PRG_Fond_Ant_Inf(i)
            Next
        End If

        If N_Tot_Sezioni > 0 Then ' RIPRESA
            For i = 0 To N_Tot_Sezioni
                As_Utente_Ripresa_Post(i) = As_PRG_Ripresa_Post(i)
                As_Utente_Ripresa_Ant(i) = As_PRG_Ripresa_Ant(i)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Computes the stem resisting moment for each section with a rectangular stress block (depth
    ''' 0.8x, centroid 0.4x) plus the compression-layer steel at the same lever arm d − c. The
    ''' results are then echoed to the console as a table.
    ''' </summary>
    Public Sub Calcola_Momento_Resistente()
        Dim Base, Altezza, d, c As Single
        Dim T, x_asse_neutro As Single
        Dim R_Mu, Mu_Max, Mu_min As Single

        T = fyk_Acciaio / gamma_s

        If N_Tot_Sezioni > 0 Then
            For i = 0 To N_Tot_Sezioni
                If Units = 1 Then Base = 100 : Altezza = (X2_Sez(i) - X1_Sez(i)) * 100 : c = c_elev : d = Altezza - c
                If Units = 2 Then Base = 100 : Altezza = (X2_Sez(i) - X1_Sez(i)) * 100 : c = c_elev : d = Altezza - c
                If Units = 3 Then Base = 1000 : Altezza = (X2_Sez(i) - X1_Sez(i)) * 1000 : c = c_elev * 10 : d = Altezza - c
                ' fcd is recomputed here from fck, alfa_cc and gamma_c rather than read from the
                ' label, so it always uses the current shared values.
                R_Mu = fck_Elev * alfa_cc / gamma_c
                Mu_Max = MOM_Elev_Max(i)
                Mu_min = System.Math.Abs(MOM_Elev_Min(i))
                If Mu_Max >= Mu_min Then
                    ' The neutral axis comes from force balance on the net steel: T times the
                    ' tension area minus the compression area, divided by 0.8·fcd·b. Equal faces
                    ' give x = 0, which leaves only the steel couple.
                    x_asse_neutro = T * (As_Utente_Elev_Post(i) - As_Utente_Elev_Ant(i)) / (0.8 * R_Mu * Base)
                    ' With both faces at 770 mm²/m in MPa units, x = 0, so M = 391.3 · 770 · 420 ≈
                    ' 126.5e6 N·mm, shown as 126.5 after the scaling below.
                    MOM_Resistente_Elev(i) = R_Mu * Base * 0.8 * x_asse_neutro * (d - 0.4 * x_asse_neutro) + _
                                                    T * As_Utente_Elev_Ant(i) * (d - c)
                Else
                    x_asse_neutro = T * (As_Utente_Elev_Ant(i) - As_Utente_Elev_Post(i)) / (0.8 * R_Mu * Base)
                    MOM_Resistente_Elev(i) = R_Mu * Base * 0.8 * x_asse_neutro * (d - 0.4 * x_asse_neutro) + _
                                           T * As_Utente_Elev_Post(i) * (d - c)
                End If
                ' This undoes the moment scaling from Calcola_Armatura_Necessaria_MOM, so M_Rd is
                ' in the same units as MOM_Elev_Max and the two can be compared.
                If Units = 1 Then MOM_Resistente_Elev(i) = MOM_Resistente_Elev(i) / (100 * 1000)
                If Units = 2 Then MOM_Resistente_Elev(i) = MOM_Resistente_Elev(i) / 100
                If Units = 3 Then MOM_Resistente_Elev(i) = MOM_Resistente_Elev(i) / (1000 * 1000)
            Next
        End If

        ' Each console row is built from right-aligned fixed-width columns: section number 3 wide,
        ' height 6, and four values 12 wide each.
        Dim riga, scar As String
        scar = ""
        riga = ""
        Console.Write("ELEVAZIONE ------------------------------------------------" & vbLf & vbCr)
        Console.Write("sez  h (m)      As ant      As Pos        M_Ed        M_Rd " & vbLf & vbCr)
        For i = 0 To N_Tot_Sezioni
            ' Short fields are left-padded with StrDup to their column width, so the columns stay
            ' aligned whatever the number's length.
            riga = Format(i, "##0")
            If Len(riga) < 3 Then riga = StrDup(3 - Len(riga), " ") & riga
            scar = riga
            If Units = 1 Then Altezza = (X2_Sez(i) - X1_Sez(i)) * 100
            If Units = 2 Then Altezza = (X2_Sez(i) - X1_Sez(i)) * 100
            If Units = 3 Then Altezza = (X2_Sez(i) - X1_Sez(i)) * 1000
            riga = Format(Altezza, " #0.00")
            If Len(riga) < 6 Then riga = StrDup(6 - Len(riga), " ") & riga
            ' The same Mid trick as on the form forces a period as the decimal separator, so the
            ' console output is the same whatever the culture.
            Mid(riga, Len(riga) - 2, 1) = "."
            scar = scar & riga
            riga = Format(As_Utente_Elev_Ant(i), " #######0.00")
            If Len(riga) < 12 Then riga = StrDup(12 - Len(riga), " ") & riga
            Mid(riga, Len(riga) - 2, 1) = "."
            scar = scar & riga
            riga = Format(As_Utente_Elev_Post(i), " #######0.00")
            If Len(riga) < 12 Then riga = StrDup(12 - Len(riga), " ") & riga
            Mid(riga, Len(riga) - 2, 1) = "."
            scar = scar & riga
            Mu_Max = MOM_Elev_Max(i)
            Mu_min = System.Math.Abs(MOM_Elev_Min(i))
            ' The M_Ed column shows the signed moment of whichever face governs, so a governing
            ' negative moment prints with its minus sign.
            If Mu_Max >= Mu_min Then
                riga = Format(MOM_Elev_Max(i), " #######0.00")
                If Len(riga) < 12 Then riga = StrDup(12 - Len(riga), " ") & riga
                Mid(riga, Len(riga) - 2, 1) = "."
                scar = scar & riga
            Else
                riga = Format(MOM_Elev_Min(i), " #######0.00")
                If Len(riga) < 12 Then riga = StrDup(12 - Len(riga), " ") & riga
                Mid(riga, Len(riga) - 2, 1) = "."
                scar = scar & riga
            End If
            riga = Format(MOM_Resistente_Elev(i), " #######0.00")
            If Len(riga) < 12 Then riga = StrDup(12 - Len(riga), " ") & riga
            Mid(riga, Len(riga) - 2, 1) = "."
            scar = scar & riga
            Console.Write(scar & vbLf & vbCr)
        Next
    End Sub


End Class
