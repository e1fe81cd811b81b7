Imports System.Data
Imports System.IO
Imports System.Linq

''' <summary>
''' The print headings (Dati › Intestazioni, double-click on a title box), the wall geometry from a
''' typology (Form3), the coordinate and material editor (Form2) and the foundation-edge buttons,
''' each driven from the main window as a user would.
''' </summary>
Public Class GeometriaTests

    ''' <summary>Raises a control's DoubleClick as the user's double-click does.</summary>
    Private Shared Sub Doppio_Clic(c As Control)
        ' OnDoubleClick is protected in Control, so reflection calls it to raise DoubleClick.
        ' DoEvents then lets the window the handler opens come up.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Brings the window to the front as the user's click on it does: its Ok hides
    ''' Form.ActiveForm, which the window manager sets a moment after Activate.</summary>
    Private Shared Sub Attiva(d As Form)
        d.Activate()
        ' Polls for at most five seconds and returns without failing if the window is still not
        ' active by then.
        Dim fine = DateTime.Now.AddSeconds(5)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop Until Form.ActiveForm Is d OrElse DateTime.Now > fine
    End Sub

    <Fact>
    Public Sub Intestazioni_dal_menu_e_dal_riquadro_vanno_in_finestra_e_nel_file()
        Dim f = Principale()
        Dim nome = Path.Combine(Cartella, "titoli.inp")
        Esegui(Sub()
                   Apri(f, "geometria.inp")
                   f.MnuTitoli.PerformClick()
                   Application.DoEvents()
                   ' Last picks the newest headings window, since a double-click later opens
                   ' another instance.
                   Dim d = Application.OpenForms.OfType(Of FormTitoli)().Last()
                   d.TB_Titolo1.Text = "Muro di sostegno"
                   d.TB_Titolo2.Text = "Committente"
                   d.TB_Titolo3.Text = "Progettista"
                   d.TB_Titolo4.Text = "Data"
                   Attiva(d)
                   ' Button4 confirms the headings and hides the window.
                   d.Button4.PerformClick()
                   Application.DoEvents()
                   Assert.False(d.Visible)
                   Assert.True(f.Visible)
                   ' Called directly so the main window's title boxes show the new headings, as
                   ' they do when the window is activated.
                   f.Form1_Activated(f, EventArgs.Empty)
                   Assert.Equal({"Muro di sostegno", "Committente", "Progettista", "Data"}, {Titolo1, Titolo2, Titolo3, Titolo4})
                   Assert.Equal("Committente", f.TB_Titolo2.Text)

                   ' A double-click on a title box opens the headings again, filled in.
                   Doppio_Clic(f.TB_Titolo3)
                   Dim d2 = Application.OpenForms.OfType(Of FormTitoli)().Last()
                   ' The double-click opens a new headings window rather than showing the hidden
                   ' one.
                   Assert.NotSame(d, d2)
                   Assert.Equal("Progettista", d2.TB_Titolo3.Text)
                   d2.TB_Titolo3.Text = "Ing. Rossi"
                   Attiva(d2)
                   d2.Button4.PerformClick()
                   Application.DoEvents()

                   ' The headings go through a save and a read done directly by Salva_Dati and
                   ' Leggi_Dati_Input, with the project emptied in between, so the values checked
                   ' come from the file.
                   Salva_Dati(nome)
                   Svuota_Tutto()
                   Leggi_Dati_Input(nome)
                   Assert.Equal({"Muro di sostegno", "Committente", "Ing. Rossi", "Data"}, {Titolo1, Titolo2, Titolo3, Titolo4})
                   ' Both windows are closed and the project emptied so the tests that follow
                   ' start without them.
                   d.Close()
                   d2.Close()
                   Svuota_Tutto()
               End Sub)
    End Sub

    <Fact>
    Public Sub Input_Geometria_a_nervature_scrive_muro_e_nervatura()
        Dim f = Principale()
        Esegui(Sub()
                   Svuota_Tutto()
                   ' Set to 1 so the check below shows that a new geometry drops the results.
                   Calcolato = 1
                   f.MenuTipologico.PerformClick()
                   Application.DoEvents()
                   Dim d = Application.OpenForms.OfType(Of Form3)().Last()
                   ' Tipo_7 is the ribbed typology, and Tipologia becomes 7.
                   d.Tipo_7.Checked = True
                   d.TBox_BaseFond.Text = "3.50"
                   d.TBox_HFond.Text = "0.60"
                   d.TBox_Dente.Text = "1.00"
                   d.TBox_HElev.Text = "4.00"
                   d.TBox_Inclin.Text = "10.00"
                   d.TBox_STesta.Text = "0.40"
                   d.TBox_Gamma.Text = "25.00"
                   d.TBox_SNBase.Text = "1.00"
                   d.TBox_SNTop.Text = "0.30"
                   d.TBox_HNerv.Text = "2.00"
                   d.TBox_intNerv.Text = "3.00"
                   d.TBox_SLNerv.Text = "0.30"
                   ' 2.50 matches 25.00 × 0.30 / 3.00, the material weight scaled by SLNerv over
                   ' intNerv. The same 2.5 comes back as Gamma_Mat(2).
                   Assert.Equal("2.50", d.Tbox_Geq.Text)
                   d.Button_OK.PerformClick()
                   Application.DoEvents()

                   ' Ok closes the typology dialog, and the wall and the rib become two materials.
                   Assert.Empty(Application.OpenForms.OfType(Of Form3)())
                   Assert.Equal(7, Tipologia)
                   Assert.Equal(2, Nummat)
                   Assert.Equal(8, Numnp(1))
                   ' Toe 1.00, front batter 0.1 * 4, top 0.40: the back face stands at x = 1.80.
                   Assert.Equal({0.0F, 3.5F, 3.5F, 1.8F, 1.8F, 1.4F, 1.0F, 0.0F}, Enumerable.Range(1, 8).Select(Function(i) CSng(Math.Round(X(1, i), 3))).ToArray())
                   Assert.Equal({0.0F, 0.0F, 0.6F, 0.6F, 4.6F, 4.6F, 0.6F, 0.6F}, Enumerable.Range(1, 8).Select(Function(i) CSng(Math.Round(Y(1, i), 3))).ToArray())
                   ' The heel runs from the back face at 1.80 to the base end at 3.50, which gives
                   ' 1.70.
                   Assert.Equal(1.7F, S_DenteM, 3)
                   Assert.Equal(4, Numnp(2))
                   ' The rib stands against the back face at x 1.80. Its base reaches 1.80 + 1.00
                   ' = 2.80 and its top reaches 1.80 + 0.30 = 2.10.
                   Assert.Equal({1.8F, 2.8F, 2.1F, 1.8F}, Enumerable.Range(1, 4).Select(Function(i) CSng(Math.Round(X(2, i), 3))).ToArray())
                   ' The rib top is at 0.60 + 2.00 = 2.60: the base thickness plus the rib height.
                   Assert.Equal(2.6F, Y(2, 3), 3)
                   Assert.Equal(25.0F, Gamma_Mat(1))
                   Assert.Equal(2.5F, Gamma_Mat(2), 3)
                   Assert.Equal(0, Calcolato)
                   Assert.Equal(6.9F, Origine_Maglia.Y, 3)
                   Svuota_Tutto()
               End Sub)
    End Sub

    <Fact>
    Public Sub Input_Geometria_mostra_il_nuovo_muro_intero()
        Dim f = Principale()
        Esegui(Sub()
                   Svuota_Tutto()
                   ' A zoom of the user's, away from where the new wall will stand.
                   XminZoom = 50 : XmaxZoom = 60 : YminZoom = 50 : YmaxZoom = 55
                   f.MenuTipologico.PerformClick()
                   Application.DoEvents()
                   Dim d = Application.OpenForms.OfType(Of Form3)().Last()
                   d.TBox_BaseFond.Text = "1.00"
                   d.TBox_HFond.Text = "0.60"
                   d.TBox_Dente.Text = "0.80"
                   d.TBox_HElev.Text = "4.00"
                   d.TBox_STesta.Text = "0.40"
                   d.TBox_Gamma.Text = "25.00"
                   ' A base too narrow for toe and stem is refused: the dialog and the zoom stay.
                   d.Button_OK.PerformClick()
                   Application.DoEvents()
                   Assert.True(d.Visible)
                   ' The refused Ok leaves the user's zoom at 50.
                   Assert.Equal(50.0F, XminZoom)
                   d.TBox_BaseFond.Text = "3.00"
                   d.Button_OK.PerformClick()
                   Application.DoEvents()
                   Assert.False(d.Visible)
                   ' An accepted wall resets the zoom to a window that takes in the whole wall on
                   ' every side.
                   Assert.True(XminZoom < X_Minimo_Muro And XmaxZoom > X_Massimo_Muro)
                   Assert.True(YminZoom < Y_Minimo_Muro And YmaxZoom > Y_Massimo_Muro)
                   Svuota_Tutto()
               End Sub)
    End Sub

    <Fact>
    Public Sub Edita_Coordinate_sposta_un_punto_e_aggiunge_un_materiale()
        Dim f = Principale()
        Esegui(Sub()
                   Apri(f, "geometria.inp")
                   ' Set to 1 so the final check shows that editing the coordinates drops the
                   ' results.
                   Calcolato = 1
                   ' Past the warning answered Yes, the menu opens the editor.
                   Dim d As New Form2
                   d.Show()
                   Application.DoEvents()
                   Dim t = DirectCast(d.DataGrid1.DataSource, DataTable)
                   ' One row for each point of the sample's eight-point outline.
                   Assert.Equal(8, t.Rows.Count)

                   ' Point 6 of the wall moves from x 0.80 to 0.50; the editor reads it when the
                   ' cursor leaves the cell.
                   d.DataGrid1.CurrentCell = New DataGridCell(5, 0)
                   t.Rows(5)("X") = "0.50"
                   d.DataGrid1.CurrentCell = New DataGridCell(6, 0)
                   ' Checks that the cursor did move, since that move is what makes the editor
                   ' read the cell.
                   Assert.Equal(6, d.DataGrid1.CurrentRowIndex)
                   Assert.Equal(0.5F, X(1, 6))
                   ' Applica takes the value of the current cell without leaving it.
                   t.Rows(6)("X") = "0.60"
                   d.ButtonApplica.PerformClick()
                   Assert.Equal(0.6F, X(1, 7))

                   ' Adding a material starts a second one with a fresh two-row table, so t is
                   ' fetched again.
                   d.ButtonAdd.PerformClick()
                   Application.DoEvents()
                   Assert.Equal(2, Nummat)
                   t = DirectCast(d.DataGrid1.DataSource, DataTable)
                   Assert.Equal(2, t.Rows.Count)
                   t.Rows(0).ItemArray = {"0.50", "4.60"}
                   t.Rows(1).ItemArray = {"0.80", "4.60"}
                   t.Rows.Add("0.80", "5.60")
                   t.Rows.Add("0.50", "5.60")
                   ' The cursor moves so the editor reads the rows, as it does when the user
                   ' leaves a cell.
                   d.DataGrid1.CurrentCell = New DataGridCell(1, 1)
                   d.TB_Gamma.Text = "24"
                   ' Activated first so the Ok below acts on the editor.
                   Attiva(d)
                   d.ButtonOk.PerformClick()
                   Application.DoEvents()

                   Assert.False(d.Visible)
                   Assert.True(f.Visible)
                   Assert.Equal(4, Numnp(2))
                   Assert.Equal({0.5F, 0.8F, 0.8F, 0.5F}, {X(2, 1), X(2, 2), X(2, 3), X(2, 4)})
                   Assert.Equal(5.6F, Y(2, 3))
                   Assert.Equal(24.0F, Gamma_Mat(2))
                   ' Material 1 keeps the point moved earlier.
                   Assert.Equal(0.5F, X(1, 6))
                   ' Editing through Ok drops the results that were set to 1 above.
                   Assert.Equal(0, Calcolato)
                   d.Close()
                   Svuota_Tutto()
               End Sub)
    End Sub

    <Fact>
    Public Sub Elimina_punto_e_subito_Ok_toglie_quel_punto()
        Dim f = Principale()
        Esegui(Sub()
                   Apri(f, "geometria.inp")
                   Dim d As New Form2
                   d.Show()
                   Application.DoEvents()
                   ' The grid's context menu on point 4 (1.60, 0.60), then Ok at once.
                   d.DataGrid1.CurrentCell = New DataGridCell(3, 0)
                   d.MenuCanc.PerformClick()
                   Attiva(d)
                   d.ButtonOk.PerformClick()
                   Application.DoEvents()

                   ' Point 4 is gone, so the outline now goes from (3.00, 0.60) straight to (1.20,
                   ' 4.60).
                   Assert.Equal(7, Numnp(1))
                   Assert.Equal({0.0F, 3.0F, 3.0F, 1.2F, 0.8F, 0.8F, 0.0F}, Enumerable.Range(1, 7).Select(Function(i) X(1, i)).ToArray())
                   Assert.Equal({0.0F, 0.0F, 0.6F, 4.6F, 4.6F, 0.6F, 0.6F}, Enumerable.Range(1, 7).Select(Function(i) Y(1, i)).ToArray())
                   d.Close()
                   Svuota_Tutto()
               End Sub)
    End Sub

    <Fact>
    Public Sub Bordi_fondazione_spostano_il_muro_e_ricalcolano()
        Dim f = Principale()
        Esegui(Sub()
                   Apri(f, "geometria.inp")
                   ' Solving first gives a vertical resultant and a force position to compare
                   ' against.
                   f.MenuSolve.PerformClick()
                   Assert.Equal(1, Calcolato)
                   Dim V = RISULTANTE_V(1)
                   Dim x_Forza = x_FY(1)

                   ' Toe one step longer: the whole wall and its loads move right, the base grows.
                   f.BT_SxM.PerformClick()
                   ' One click moves by 0.05: the base becomes 3.05, while the two points at x 0
                   ' stay put.
                   Assert.Equal(3.05F, B_Fond, 3)
                   Assert.Equal(0.0F, X(1, 1))
                   Assert.Equal(0.0F, X(1, 8))
                   Assert.Equal(3.05F, X(1, 2), 3)
                   ' Point 6, the stem's top front corner at 0.80, moves by the same 0.05 to 0.85.
                   Assert.Equal(0.85F, X(1, 6), 3)
                   Assert.Equal(x_Forza + 0.05F, x_FY(1), 3)
                   Assert.Equal(3.05F, Punto_Base_2.X, 3)
                   ' The buttons solve again on their own, so Calcolato stays 1 and the resultant
                   ' grows with the heavier base.
                   Assert.Equal(1, Calcolato)
                   Assert.True(RISULTANTE_V(1) > V)

                   ' The opposite button takes the step back, and the resultant returns to its
                   ' first value within two decimals.
                   f.BT_SxP.PerformClick()
                   Assert.Equal(3.0F, B_Fond, 3)
                   Assert.Equal(0.8F, X(1, 6), 3)
                   Assert.Equal(V, RISULTANTE_V(1), 2)

                   ' Heel one step longer: only its two corners move.
                   f.BT_DxP.PerformClick()
                   Assert.Equal(3.05F, B_Fond, 3)
                   Assert.Equal({3.05F, 3.05F}, {CSng(Math.Round(X(1, 2), 3)), CSng(Math.Round(X(1, 3), 3))})
                   ' Point 4, where the back face meets the base, stays at 1.60.
                   Assert.Equal(1.6F, X(1, 4), 3)
                   ' The heel is the base less the toe, the stem top and the two batters over the
                   ' stem height, so it grows by the same step as the base.
                   Assert.Equal(B_Fond - (S_Testa + i_Elev * H_elev + i_Post * H_elev + S_Dente), S_DenteM, 3)
                   Assert.True(RISULTANTE_V(1) > V)

                   ' Taking the heel back restores both the base and the resultant.
                   f.BT_DxM.PerformClick()
                   Assert.Equal(3.0F, X(1, 2), 3)
                   Assert.Equal(V, RISULTANTE_V(1), 2)
                   Assert.Equal(1, Calcolato)
                   Svuota_Tutto()
               End Sub)
    End Sub

End Class
