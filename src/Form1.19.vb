' Prints one page of a slope-stability check for a retaining wall. The page has a framed header, a
' legend of soil-layer parameters, a scaled cross-section of the wall, layers, water levels,
' piles, anchors and loads, then the trial slip circles and a text table of safety factors. All of
' this is done by a single PrintPage handler that reads and sometimes writes many form-level
' fields, such as the geometry arrays X and Y, the centre grids X_Centro/Y_Centro, the
' per-combination minima and the moment totals. Calcolato_Gstab switches between a summary page
' covering every combination in Collez_Comb and a detail page for the one combination whose radio
' button is checked. Primo_Calcolo_Gstab decides whether factored soil values and result tables
' are printed at all. The Graphics transform is reset and re-translated several times, so the
' order of the drawing sections matters.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D


Partial Public Class Form1 : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the whole sheet in one pass and never sets HasMorePages, so the job ends after this
    ''' page. Control runs top to bottom through labelled jumps. Label 50 skips the soil legend when
    ''' CB_MNT is ticked. Label 1 skips the downhill load. Label 2 skips the dimension lines when
    ''' the wall profile has only two points. Label 3 skips the slip surfaces when no grid centre is
    ''' valid. An early Exit Sub stops before the tables when Primo_Calcolo_Gstab is False.
    ''' </summary>
    Private Sub PD_Schede_GSTAB_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PD_Schede_GSTAB.PrintPage

        ' i, j and k are counters reused by almost every section, so none of them carries a value
        ' from one section to the next. ip1 holds the index of the neighbouring vertex when a
        ' polygon edge is walked.
        Dim i As Integer, j As Integer, k As Integer, ip1 As Integer
        Dim i_visu As Integer, j_visu As Integer
        ' item is Object because Collection stores its entries boxed. With Option Strict Off,
        ' assigning it back to the Integer Comb_Scelta is converted at run time.
        Dim item As Object
        ' Holds one formatted legend line, such as the unit weight of a layer, before it is
        ' appended to testo_prn.
        Dim parola_qui As String
        ' Model coordinates are multiplied by sclx into these page values. The a/b pairs are the
        ' two ends of each segment passed to DrawLine.
        Dim x_plot_aux As Single, y_plot_aux As Single, xb_plot_aux As Single, yb_plot_aux As Single
        Dim xa_plot_aux As Single, ya_plot_aux As Single
        Dim point_aux_pointf As PointF

        ' Units picks the symbols used for force and moment labels: 1 gives t and tm, 3 gives kN
        ' and kNm. Any value outside 1 to 4 leaves both strings empty, so labels then show no
        ' unit. strings_sforzo_GSTAB is later switched to pressure symbols for the surface loads,
        ' so every force label must be produced before that switch.
        Dim strings_sforzo_GSTAB As String = ""
        Dim strings_momento_GSTAB As String = ""
        Select Case Units
            Case 1
                strings_sforzo_GSTAB = "t"
                strings_momento_GSTAB = "tm"
            Case 2
                strings_sforzo_GSTAB = "kg"
                strings_momento_GSTAB = "kgm"
            Case 3
                strings_sforzo_GSTAB = "kN"
                strings_momento_GSTAB = "kNm"
            Case 4
                strings_sforzo_GSTAB = "MN"
                strings_momento_GSTAB = "MNm"
        End Select


        ' The seven checks run one after another, so if more than one button were checked the
        ' highest number would win. If none is checked, Comb_Scelta stays 0 and every array below
        ' is indexed at 0.
        Dim Comb_Scelta As Integer '-->Combinazione verificata nascosta
        If Comb1.Checked = True Then Comb_Scelta = 1
        If Comb2.Checked = True Then Comb_Scelta = 2
        If Comb3.Checked = True Then Comb_Scelta = 3
        If Comb4.Checked = True Then Comb_Scelta = 4
        If Comb5.Checked = True Then Comb_Scelta = 5
        If Comb6.Checked = True Then Comb_Scelta = 6
        If Comb7.Checked = True Then Comb_Scelta = 7
        ' i_visu and j_visu become the grid indices of the centre with the lowest safety factor
        ' for the chosen method and combination. The force sections use that centre's coordinates
        ' as the pivot for deciding which partial factor applies. If no method button is checked,
        ' both stay 0.
        If RB_Fellenius.Checked = True Then
            i_visu = i_c_min_fellenius(Comb_Scelta)
            j_visu = j_c_min_fellenius(Comb_Scelta)
        End If
        If RB_Bishop.Checked = True Then
            i_visu = i_c_min_bishop(Comb_Scelta)
            j_visu = j_c_min_bishop(Comb_Scelta)
        End If
        If RB_Janbu.Checked = True Then
            i_visu = i_c_min_janbu(Comb_Scelta)
            j_visu = j_c_min_janbu(Comb_Scelta)
        End If


        ' These hold the lever arm of each point force about the chosen centre: a vertical offset
        ' for horizontal forces and a horizontal offset for vertical forces.
        Dim y_centro_max_min As Single
        Dim x_centro_max_min As Single
        ' Becomes the method name printed in the page headings. It stays empty when no method
        ' radio button is checked.
        Dim metodo_combo_checked As String = ""
        If RB_Fellenius.Checked = True Then metodo_combo_checked = "FELLENIUS"
        If RB_Bishop.Checked = True Then metodo_combo_checked = "BISHOP"
        If RB_Janbu.Checked = True Then metodo_combo_checked = "JANBU"

        ' The combinations listed here drive the summary page: one slip circle, one legend line
        ' and one table column for each entry. With Vedi_TUTTE_Comb_GSTAB False, NTC08 gives
        ' combinations 2, 6, 7 and NTC18 gives 2, 4, 5. Any other Normativa leaves the collection
        ' empty, and all those loops then draw nothing.
        Dim Collez_Comb As New Collection 'CONTIENE IL NRO DELLE COMBINAZIONI TENUTE IN CONTO PER IL GSTAB
        If Vedi_TUTTE_Comb_GSTAB = False Then
            If Normativa = "NTC08" Then
                Collez_Comb.Add(Item:=2) : Collez_Comb.Add(Item:=6) : Collez_Comb.Add(Item:=7)
            End If
            If Normativa = "NTC18" Then
                Collez_Comb.Add(Item:=2) : Collez_Comb.Add(Item:=4) : Collez_Comb.Add(Item:=5)
            End If
        Else
            ' When every combination is requested, entries 1 to 7 are added in order. The table
            ' columns follow this same order.
            Collez_Comb.Add(Item:=1) : Collez_Comb.Add(Item:=2) : Collez_Comb.Add(Item:=3) : Collez_Comb.Add(Item:=4)
            Collez_Comb.Add(Item:=5) : Collez_Comb.Add(Item:=6) : Collez_Comb.Add(Item:=7)
        End If

        ' The next six variables are reset before nearly every text call and passed to
        ' Scrivi_Testo as one group: text, font name, size, style, brush and start point.
        Dim testo_prn As String '-->Stringa usata per il testo da stampare
        Dim font_prn As String '-->Stringa x carat. font di stampa
        Dim dim_font_prn As Integer '-->Dimensione font di stampa
        Dim stl_font_prn As FontStyle '-->Stile font di stampa
        Dim colore_font_prn As Brush '-->Colore del testo
        Dim start_x_prn As Single, start_y_prn As Single '-->X-Y inizio del testo

        ' One pen is reused for the whole page. Each section sets its own colour, width and dash
        ' style first. Arrow caps set for the loads persist until the dimension section turns them
        ' off again.
        Dim myPen As Pen = New Pen(Drawing.Color.Black, 0.1F)
        ' From here on every coordinate and pen width is in millimetres on the paper.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' Together with the translation by the margins just below, this puts the page origin 15 mm
        ' right of and 15 mm below the printable corner. The later sections repeat this same pair
        ' of translations after each ResetTransform, so they land in the same frame.
        e.Graphics.TranslateTransform(-5, -5)
        Dim graphicsState As GraphicsState
        Dim x_margin As Single
        x_margin = 20
        Dim y_margin As Single
        y_margin = 20
        ' The frame is 180 mm wide and 265 mm tall, measured from the translated origin.
        Dim x_dw As Single 'Larghezza scheda tecnica contenuta nella pagina
        x_dw = 180
        Dim y_dw As Single 'Altezza scheda tecnica contenuta nella pagina
        y_dw = 265
        e.Graphics.TranslateTransform(x_margin, y_margin)

        '-->Traccio i control-points
        myPen.Color = Drawing.Color.Black : myPen.Width = 0.3 : myPen.DashStyle = Drawing2D.DashStyle.Solid
        ' Four lines close the outer frame of the sheet.
        e.Graphics.DrawLine(myPen, 0, 0, 0, y_dw)
        e.Graphics.DrawLine(myPen, 0, y_dw, x_dw, y_dw)
        e.Graphics.DrawLine(myPen, x_dw, y_dw, x_dw, 0)
        e.Graphics.DrawLine(myPen, x_dw, 0, 0, 0)

        '-->Stampo il titolo col nome del programma
        testo_prn = "MB Muro " & Versione_Programma
        font_prn = "Arial Narrow" : dim_font_prn = 8 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Black
        ' A negative y places the program title just above the frame, outside it.
        start_x_prn = 0 : start_y_prn = -4
        Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)

        '-->Stampo il titoli generali
        testo_prn = Titolo1
        ' The four title lines are spaced 5 mm apart, at y = 3, 8, 13 and 18. Only the first one
        ' is bold.
        font_prn = "Arial Narrow" : dim_font_prn = 12 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Black
        start_x_prn = 3 : start_y_prn = 3
        Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)

        testo_prn = Titolo2
        stl_font_prn = FontStyle.Regular : start_x_prn = 3 : start_y_prn = 8
        Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)

        testo_prn = Titolo3
        stl_font_prn = FontStyle.Regular : start_x_prn = 3 : start_y_prn = 13
        Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)

        testo_prn = Titolo4
        stl_font_prn = FontStyle.Regular : start_x_prn = 3 : start_y_prn = 18
        Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)

        '-->Traccio il control-points
        myPen.Color = Drawing.Color.Black : myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid
        ' This thin rule at 25 mm separates the titles from the section heading.
        e.Graphics.DrawLine(myPen, 0, 25, x_dw, 25)

        font_prn = "Arial Narrow" : dim_font_prn = 10 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.DarkBlue
        start_x_prn = 3 : start_y_prn = 26
        ' Before a detailed calculation the heading names the method. After one, it names the
        ' combination number and, on a second line, its description.
        If Calcolato_Gstab = False Then
            testo_prn = "SINTESI RISULTATI DEL CALCOLO  (Metodo di " & metodo_combo_checked & " )"
        End If
        If Calcolato_Gstab = True Then
            testo_prn = "COMBINAZIONE DI CARICO N. " & Format(Comb_Scelta, "#") & ":" & vbCrLf & Comb_Description(Comb_Scelta)
        End If
        Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)

        ' When CB_MNT is ticked the whole soil legend is skipped, and drawing resumes at the
        ' section.
        If CB_MNT.Checked = True Then
            GoTo 50
        End If

        '-->Stampo le legende dei terreni e del falso terreno
        Dim phi_f As Single, C_f As Single, gamma_f As Single
        ' The uphill legend is drawn in the right margin of the drawing band: a title at x = 155
        ' mm and one block per layer.
        If Vedi_Legenda_Strati = True Then
            testo_prn = "STRATI DI MONTE"
            font_prn = "Arial Narrow" : dim_font_prn = 8 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Black
            start_x_prn = 155 : start_y_prn = 26
            Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)

            ' Each layer block takes 12 mm of height: at 30 mm the first, at 42 mm the second, and
            ' so on. Its three property lines start 3 mm below the underlined title.
            For i = 1 To Numstrati
                start_x_prn = 160 : start_y_prn = 30 + (i - 1) * 12
                testo_prn = "STRATO N." & Format(i, "##")
                font_prn = "Arial Narrow" : dim_font_prn = 6 : stl_font_prn = FontStyle.Underline : colore_font_prn = Brushes.Black
                Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)

                ' Before any stability calculation the legend shows the layers' input values
                ' unchanged.
                If Primo_Calcolo_Gstab = False Then
                    testo_prn = ""
                    parola_qui = "G  = " & Format(Gamma_Strato(i), "####0.00")
                    ' The Mid$ assignment forces a dot as decimal separator whatever the culture
                    ' produces. For example, with Gamma 18.5 under a comma culture, Format gives
                    ' "G  = 18,50". Its length is 10, so position 8 (the comma) becomes ".". The
                    ' same pattern is used for every two-decimal number on the page.
                    Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " " & strings_sforzo_GSTAB & "/m3" : testo_prn = testo_prn & parola_qui & vbLf & vbCr
                    parola_qui = "ø'  = " & Format(Phi_Strato(i), "####0.00")
                    Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " °" : testo_prn = testo_prn & parola_qui & vbLf & vbCr
                    parola_qui = "c'  = " & Format(Coe_Strato(i), "####0.00")
                    Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " " & strings_sforzo_GSTAB & "/m2" : testo_prn = testo_prn & parola_qui
                End If

                '-->CACOLO GSTAB
                If Primo_Calcolo_Gstab = True Then
                    testo_prn = ""
                    '-->Con il caso ATS-Vediamo se sono in condiz.Sismica e se non ho ancora verificato il muro (appena caricato).
                    '-->Se sono in questo caso non cambio gamma,Phi e C con i coeff.M1 e M2, ma visualizzo i valori originali.
                    If Comb_Scelta = 1 Or Comb_Scelta = 3 And Normativa = "NTC18" Or Comb_Scelta = 4 Or Comb_Scelta = 5 Or Comb_Scelta = 8 Or Comb_Scelta = 9 Or Calcolato_Gstab = False Then
                        ' The D1 arrays hold the values used for the combinations that pass the
                        ' test above.
                        parola_qui = "G  = " & Format(Gamma_Strato_D1(i), "####0.00")
                        Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " " & strings_sforzo_GSTAB & "/m3"
                    Else
                        ' The D2 arrays are used for the remaining combinations, for example
                        ' combination 2, or combination 3 under NTC08.
                        parola_qui = "G  = " & Format(Gamma_Strato_D2(i), "####0.00")
                        Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " " & strings_sforzo_GSTAB & "/m3"
                    End If
                    testo_prn = testo_prn & parola_qui & vbLf & vbCr

                    If Comb_Scelta = 1 Or Comb_Scelta = 3 And Normativa = "NTC18" Or Comb_Scelta = 4 Or Comb_Scelta = 5 Or Comb_Scelta = 8 Or Comb_Scelta = 9 Or Calcolato_Gstab = False Then
                        parola_qui = "ø'  = " & Format(Phi_Strato_D1(i), "####0.00")
                        Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " °"
                    Else
                        parola_qui = "ø'  = " & Format(Phi_Strato_D2(i), "####0.00")
                        Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " °"
                    End If
                    testo_prn = testo_prn & parola_qui & vbLf & vbCr

                    If Comb_Scelta = 1 Or Comb_Scelta = 3 And Normativa = "NTC18" Or Comb_Scelta = 4 Or Comb_Scelta = 5 Or Comb_Scelta = 8 Or Comb_Scelta = 9 Or Calcolato_Gstab = False Then
                        parola_qui = "c'  = " & Format(Coe_Strato_D1(i), "####0.00")
                        Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " " & strings_sforzo_GSTAB & "/m2"
                    Else
                        parola_qui = "c'  = " & Format(Coe_Strato_D2(i), "####0.00")
                        Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " " & strings_sforzo_GSTAB & "/m2"
                    End If
                    testo_prn = testo_prn & parola_qui & vbLf & vbCr
                End If
                font_prn = "Arial Narrow" : dim_font_prn = 6 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Black
                ' The property text starts 3 mm under its "STRATO N." caption.
                start_y_prn = start_y_prn + 3
                Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)
            Next i

            '-->STABILIMENTO LE COSTANTI PER IL FALSO TERRENO
            testo_prn = "STRATO FONDAZIONE"
            font_prn = "Arial Narrow" : dim_font_prn = 6 : stl_font_prn = FontStyle.Underline : colore_font_prn = Brushes.Black
            ' The foundation layer block sits at a fixed y of 130 mm, whatever the number of
            ' uphill layers.
            start_x_prn = 157 : start_y_prn = 130
            Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)

            ' Before a calculation the foundation values are printed as entered.
            If Primo_Calcolo_Gstab = False Then
                phi_f = Phi_Base
                C_f = Coe_Base
                gamma_f = Gamma_Base
            Else
                '-->CACOLO GSTAB
                '-->Con il caso ATS-Vediamo se sono in condiz.Sismica e se non ho ancora verificato il muro (appena caricato).
                If Comb_Scelta = 1 Or Comb_Scelta = 3 And Normativa = "NTC18" Or Comb_Scelta = 4 Or Comb_Scelta = 5 Or Comb_Scelta = 8 Or Comb_Scelta = 9 Or Calcolato_Gstab = False Then
                    ' The friction angle is factored through its tangent, not divided directly.
                    ' For example, with Phi_Base = 30° and M1_1 = 1.25: tan 30° = 0.577, divided
                    ' by 1.25 gives 0.462, and atan of that is about 24.8°. Cohesion and unit
                    ' weight are divided directly by M1_2 and M1_4.
                    phi_f = Atan(Tan(Phi_Base * PI / 180) / M1_1) / PI * 180
                    C_f = Coe_Base / M1_2
                    gamma_f = Gamma_Base / M1_4
                Else
                    ' Same factoring as above, but with the M2 coefficients, for the combinations
                    ' that fail the test.
                    phi_f = Atan(Tan(Phi_Base * PI / 180) / M2_1) / PI * 180
                    C_f = Coe_Base / M2_2
                    gamma_f = Gamma_Base / M2_4
                End If
            End If
            ' The foundation values go through the same dot-forcing format as the layer values.
            testo_prn = ""
            parola_qui = "G  = " & Format(gamma_f, "####0.00")
            Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " " & strings_sforzo_GSTAB & "/m3" : testo_prn = testo_prn & parola_qui & vbLf & vbCr
            parola_qui = "ø'  = " & Format(phi_f, "####0.00")
            Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " °" : testo_prn = testo_prn & parola_qui & vbLf & vbCr
            parola_qui = "c'  = " & Format(C_f, "####0.00")
            Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " " & strings_sforzo_GSTAB & "/m2" : testo_prn = testo_prn & parola_qui
            font_prn = "Arial Narrow" : dim_font_prn = 6 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Black
            ' The foundation text starts 3 mm below its caption at 130 mm.
            start_x_prn = 160 : start_y_prn = start_y_prn + 3
            Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)

            '-->STRATI DI VALLE
            If Considera_Terreno_Anteriore = True Then
                If Numstrati_Ant > 0 Then
                    testo_prn = "STRATI DI VALLE"
                    font_prn = "Arial Narrow" : dim_font_prn = 8 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Black
                    start_x_prn = 2 : start_y_prn = 45
                    Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)

                    For i = 1 To Numstrati_Ant
                        ' Downhill blocks also advance 12 mm per layer, starting at 49 mm.
                        start_x_prn = 4 : start_y_prn = 49 + (i - 1) * 12
                        testo_prn = "STRATO N." & Format(i, "##")
                        font_prn = "Arial Narrow" : dim_font_prn = 6 : stl_font_prn = FontStyle.Underline : colore_font_prn = Brushes.Black
                        Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)

                        '-->INSEICO GSTAB
                        If Primo_Calcolo_Gstab = False Then
                            testo_prn = ""
                            parola_qui = "G  = " & Format(Gamma_Strato_Ant(i), "####0.00")
                            Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " " & strings_sforzo_GSTAB & "/m3" : testo_prn = testo_prn & parola_qui & vbLf & vbCr
                            parola_qui = "ø'  = " & Format(Phi_Strato_Ant(i), "####0.00")
                            Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " °" : testo_prn = testo_prn & parola_qui & vbLf & vbCr
                            parola_qui = "c'  = " & Format(Coe_Strato_Ant(i), "####0.00")
                            Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " " & strings_sforzo_GSTAB & "/m2" : testo_prn = testo_prn & parola_qui
                        End If

                        '-->CACOLO GSTAB
                        If Primo_Calcolo_Gstab = True Then
                            testo_prn = ""
                            '-->Con il caso ATS-Vediamo se sono in condiz.Sismica e se non ho ancora verificato il muro (appena caricato).
                            '-->Se sono in questo caso non cambio gamma,Phi e C con i coeff.M1 e M2, ma visualizzo i valori originali.
                            If Comb_Scelta = 1 Or Comb_Scelta = 3 And Normativa = "NTC18" Or Comb_Scelta = 4 Or Comb_Scelta = 5 Or Comb_Scelta = 8 Or Comb_Scelta = 9 Or Calcolato_Gstab = False Then
                                parola_qui = "G  = " & Format(Gamma_StratoA_D1(i), "####0.00")
                                Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " " & strings_sforzo_GSTAB & "/m3"
                            Else
                                parola_qui = "G  = " & Format(Gamma_StratoA_D2(i), "####0.00")
                                Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " " & strings_sforzo_GSTAB & "/m3"
                            End If
                            testo_prn = testo_prn & parola_qui & vbLf & vbCr

                            If Comb_Scelta = 1 Or Comb_Scelta = 3 And Normativa = "NTC18" Or Comb_Scelta = 4 Or Comb_Scelta = 5 Or Comb_Scelta = 8 Or Comb_Scelta = 9 Or Calcolato_Gstab = False Then
                                parola_qui = "ø'  = " & Format(Phi_StratoA_D1(i), "####0.00")
                                Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " °"
                            Else
                                parola_qui = "ø'  = " & Format(Phi_StratoA_D2(i), "####0.00")
                                Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " °"
                            End If
                            testo_prn = testo_prn & parola_qui & vbLf & vbCr

                            If Comb_Scelta = 1 Or Comb_Scelta = 3 And Normativa = "NTC18" Or Comb_Scelta = 4 Or Comb_Scelta = 5 Or Comb_Scelta = 8 Or Comb_Scelta = 9 Or Calcolato_Gstab = False Then
                                parola_qui = "c'  = " & Format(Coe_StratoA_D1(i), "####0.00")
                                Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " " & strings_sforzo_GSTAB & "/m2"
                            Else
                                parola_qui = "c'  = " & Format(Coe_StratoA_D2(i), "####0.00")
                                Mid$(parola_qui, Len(parola_qui) - 2, 1) = "." : parola_qui = parola_qui & " " & strings_sforzo_GSTAB & "/m2"
                            End If
                            testo_prn = testo_prn & parola_qui & vbLf & vbCr
                        End If
                        font_prn = "Arial Narrow" : dim_font_prn = 6 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Black
                        start_y_prn = start_y_prn + 3
                        Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)
                    Next i

                End If
            End If
        End If
50:
        ' The section must fit a box 140 mm wide and 90 mm high inside the drawing band.
        Dim larg_disegno As Single
        Dim alt_disegno As Single
        larg_disegno = 140 : alt_disegno = 90
        myPen.Color = Drawing.Color.Black : myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid
        ' This rule at 150 mm separates the drawing band from the text tables at the bottom.
        e.Graphics.DrawLine(myPen, 0, 150, x_dw, 150)
        ' Calcola_Limiti is called right before xmin, xmax, ymin and ymax are read to build the
        ' scale.
        Calcola_Limiti()

        'ATTENZIONE xmax ymax x tutti

        Dim sclx, scly As Single
        ' One scale is used for both axes: the smaller of 140/(xmax − xmin) and 90/(ymax − ymin).
        ' For example, a 28 m by 30 m extent gives 5 and 3 mm per metre. 3 is kept, so shapes keep
        ' their true proportions.
        sclx = larg_disegno / (xmax - xmin)
        scly = alt_disegno / (ymax - ymin)
        If scly < sclx Then sclx = scly 'cosi rispetta sia orrizzonte che vertic.
        Dim Xo_plot, Yo_Plot As Single
        ' With this x origin, xmin lands 10 mm from the frame. For example, xmin = −4 m and sclx =
        ' 3 give Xo = 22 mm.
        Xo_plot = 10 + -xmin * sclx
        ' The y origin is set 45 mm down plus half the box height, shifted by half of ymax. For
        ' example, ymax = 10 m and sclx = 3 give Yo = 105 mm, so y = 10 m is drawn at 75 mm.
        Yo_Plot = 45 + alt_disegno / 2 + ymax / 2 * sclx
        ' From here on, coordinates are relative to the model origin. Every y is passed negated
        ' because page y grows downward.
        e.Graphics.TranslateTransform(Xo_plot, Yo_Plot) '<--Questo è l'orgine con x=0 e y=0 riportato nel foglio

        ' Each material polygon is drawn edge by edge. Material 1 (the wall profile used
        ' throughout the handler) gets a 0.3 mm pen, the others 0.1 mm.
        For k = 1 To Nummat
            Dim npaux2 As Integer
            npaux2 = Numnp(k)
            For i = 1 To npaux2
                ip1 = i + 1
                ' At the last vertex the next index wraps to 1, which closes the polygon.
                If i = Numnp(k) Then ip1 = 1
                Dim aux_xpc As Single, aux_ypc As Single, aux_xbc As Single, aux_ybc As Single
                ' Both coordinates use sclx, the common scale chosen above.
                aux_xpc = X(k, i) * sclx : aux_ypc = Y(k, i) * sclx : aux_xbc = X(k, ip1) * sclx : aux_ybc = Y(k, ip1) * sclx
                myPen.Color = Drawing.Color.Black : myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid
                If k = 1 Then myPen.Width = 0.3
                e.Graphics.DrawLine(myPen, aux_xpc, -aux_ypc, aux_xbc, -aux_ybc)
            Next i
        Next k

        '-->TRACCIO GLI STRATI
        myPen.Color = Drawing.Color.Black : myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid      'tessitura
        Dim xestremo_strato_plot As Single
        Dim yestremo_strato_plot As Single
        Dim xestremo_destro_strato_plot As Single
        Dim yestremo_destro_strato_plot As Single
        ' The loop below leaves the last layer's right end in xestremo_destro_strato_plot and
        ' yestremo_destro_strato_plot. The surface-load section reads those values later as the
        ' slope of the ground surface.
        yestremo_strato_plot = 0
        ' Each uphill layer boundary is a straight line from its stored left end to its right end,
        ' in metres.
        For i = 1 To Numstrati
            xestremo_strato_plot = Estremo_SX_Strato_Plot(i).X
            yestremo_strato_plot = Estremo_SX_Strato_Plot(i).Y
            xestremo_destro_strato_plot = Estremo_DX_Strato_Plot(i).X
            yestremo_destro_strato_plot = Estremo_DX_Strato_Plot(i).Y
            x_plot_aux = xestremo_strato_plot * sclx : y_plot_aux = yestremo_strato_plot * sclx : xb_plot_aux = xestremo_destro_strato_plot * sclx : yb_plot_aux = yestremo_destro_strato_plot * sclx
            e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
        Next i

        '-->Quote strati
        If Vedi_Legenda_Strati = False Then
        Else
            Dim y1q_strato As Single
            Dim y2q_strato As Single
            ' Each label's height starts from the sum of the thicknesses of the layers above it.
            ' For example, with thicknesses 2 and 3 m, layer 2 runs from 2 to 5 m.
            For i = 1 To Numstrati
                y1q_strato = 0
                If i = 1 Then
                    y1q_strato = 0
                Else
                    For k = 1 To i - 1
                        y1q_strato = y1q_strato + H_Strato(k)
                    Next k
                End If
                y2q_strato = y1q_strato + H_Strato(i)
                '-->Rivedere quote strati
                y1q_strato = y1q_strato + (xmax - Estremo_SX_Strato_Plot(i - 1).X) * Tan(Alpha_Strato(i - 1) * PI / 180)
                ' The two boundary heights are raised by each boundary's slope over the distance
                ' from its left end to xmax. This keeps the number between the two inclined lines
                ' at the right edge of the drawing.
                y2q_strato = y2q_strato + (xmax - Estremo_SX_Strato_Plot(i).X) * Tan(Alpha_Strato(i) * PI / 180)
                testo_prn = i.ToString
                font_prn = "Arial Narrow" : dim_font_prn = 10 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Black
                ' The label sits 3 mm inside xmax, and 2 mm is added to the mid height of the two
                ' boundaries.
                start_x_prn = xmax * sclx - 3 : start_y_prn = (y1q_strato + y2q_strato) / 2 * sclx + 2
                ' With a single layer no number is printed.
                If Numstrati > 1 Then Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
            Next i
        End If

        myPen.Color = Drawing.Color.Black : myPen.Width = 0.3 : myPen.DashStyle = Drawing2D.DashStyle.Solid      'tessitura
        ' The downhill base line runs from xmin to the model origin. It is computed in paper
        ' units, since x is already scaled.
        x_plot_aux = xmin * sclx
        If Considera_Terreno_Anteriore = True Then
            x_plot_aux = xmin * sclx
        End If
        ' The height is taken along the downhill base slope. Because x_plot_aux is already scaled,
        ' the result is in mm as well and is not multiplied by sclx again.
        y_plot_aux = (0 - x_plot_aux * Tan(Alpha_Valle_Base * PI / 180)) '-->Punto inf-sx strato se ci fosse
        xb_plot_aux = 0 * sclx : yb_plot_aux = 0 * sclx   'base muro spiovente
        e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
        ' The uphill base line starts at the second wall vertex and rises at Alpha_Monte_Base out
        ' to xmax, again computed in mm.
        x_plot_aux = X(1, 2) * sclx 'base muro
        y_plot_aux = 0 * sclx
        xb_plot_aux = xmax * sclx 'fine disegno lato destro
        yb_plot_aux = 0 + (xb_plot_aux - x_plot_aux) * Tan(Alpha_Monte_Base * PI / 180)
        e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)

        myPen.Color = Drawing.Color.Black : myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid      'tessitura
        '-->Disegno terreno anteriore, se necessario
        If Considera_Terreno_Anteriore = True Then
            ' y1qant is the total thickness of the front soil. It is compared below with the
            ' height of the wall vertex.
            Dim y1qant As Single
            y1qant = 0
            For k = 1 To Numstrati_Ant
                y1qant = y1qant + H_Strato_Ant(k)
            Next k

            ' Calcola_XminMuro is called before XminMuro is read in the vertex scan below.
            Calcola_XminMuro()
            ' Only the top front layer line is drawn here. The lower boundaries follow in the loop
            ' further down.
            xestremo_strato_plot = Estremo_SX_Strato_Ant_Plot(Numstrati_Ant).X
            yestremo_strato_plot = Estremo_SX_Strato_Ant_Plot(Numstrati_Ant).Y
            Dim xestremo_destro_strato_ant_plot As Single
            Dim yestremo_destro_strato_ant_plot As Single
            xestremo_destro_strato_ant_plot = Estremo_DX_Strato_Ant_Plot(Numstrati_Ant).X
            yestremo_destro_strato_ant_plot = Estremo_DX_Strato_Ant_Plot(Numstrati_Ant).Y
            x_plot_aux = xestremo_strato_plot * sclx : y_plot_aux = yestremo_strato_plot * sclx : xb_plot_aux = xestremo_destro_strato_ant_plot * sclx : yb_plot_aux = yestremo_destro_strato_ant_plot * sclx
            e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)

            '-->Trovo il top (da verif.) del punto terreno ad xmimMuro
            If Considera_Terreno_Su_Fondazione = False Then
                Dim xterr As Single
                Dim yterr As Single
                ' The scan walks the wall vertices from the last one back to the second and stops
                ' at the first with X ≤ XminMuro + Tolleranza. If none matches, it falls back to
                ' vertex 1. The result is kept in the form-level Punto_di_XminMuro.
                Punto_di_XminMuro = 1
                For k = Numnp(1) To 2 Step -1
                    If X(1, k) <= XminMuro + Tolleranza Then
                        Punto_di_XminMuro = k
                        Exit For
                    End If
                Next k
                xterr = X(1, Punto_di_XminMuro) : yterr = Y(1, Punto_di_XminMuro)
                x_plot_aux = xterr * sclx : y_plot_aux = yterr * sclx : xb_plot_aux = xterr * sclx : yb_plot_aux = y1qant * sclx
                ' The vertical edge of the front soil is drawn only when its top lies more than
                ' the tolerance above the wall vertex.
                If y1qant > yterr + Tolleranza Then e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
            End If

            ' The boundaries between front layers are drawn after the top line. There are
            ' Numstrati_Ant − 1 of them.
            If Numstrati_Ant > 1 Then
                For k = 1 To Numstrati_Ant - 1
                    xestremo_strato_plot = Estremo_SX_Strato_Ant_Plot(k).X
                    yestremo_strato_plot = Estremo_SX_Strato_Ant_Plot(k).Y
                    xestremo_destro_strato_ant_plot = Estremo_DX_Strato_Ant_Plot(k).X
                    yestremo_destro_strato_ant_plot = Estremo_DX_Strato_Ant_Plot(k).Y
                    x_plot_aux = xestremo_strato_plot * sclx : y_plot_aux = yestremo_strato_plot * sclx : xb_plot_aux = xestremo_destro_strato_ant_plot * sclx : yb_plot_aux = yestremo_destro_strato_ant_plot * sclx
                    e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                Next k
            End If

            '-->Quote strati di valle
            If Vedi_Legenda_Strati = False Then
                'niente
            Else
                Dim y1q_strato_ant As Single, y2q_strato_ant As Single
                For i = 1 To Numstrati_Ant
                    y1q_strato_ant = 0
                    If i = 1 Then
                        y1q_strato_ant = 0
                    Else
                        For k = 1 To i - 1
                            y1q_strato_ant = y1q_strato_ant + H_Strato_Ant(k)
                        Next k
                    End If
                    y2q_strato_ant = y1q_strato_ant + H_Strato_Ant(i)
                    ' Downhill labels are offset by 1.3·|xmin| along each boundary slope (xmin is
                    ' negative on this side). This places them near the left edge.
                    y1q_strato_ant = y1q_strato_ant - 1.3 * xmin * Tan(Alpha_Strato_Ant(i - 1) * PI / 180)
                    y2q_strato_ant = y2q_strato_ant - 1.3 * xmin * Tan(Alpha_Strato_Ant(i) * PI / 180)
                    testo_prn = i.ToString
                    font_prn = "Arial Narrow" : dim_font_prn = 10 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Black
                    ' Downhill layer numbers are placed at x = xmin, on the left border of the
                    ' drawing.
                    start_x_prn = xmin * sclx + 0 : start_y_prn = (y1q_strato_ant + y2q_strato_ant) / 2 * sclx + 2
                    If Numstrati_Ant > 1 Then Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
                Next i
            End If
        End If

        '-->WL
        Dim hw_plot As Single '-->variabili con suf. _plot
        Dim xhw_plot As Single '-->variabili con suf. _plot

        myPen.Color = Drawing.Color.Blue : myPen.Width = 0.3 : myPen.DashStyle = Drawing2D.DashStyle.Dash
        ' A water level at or above the base is drawn from where it crosses the wall profile out
        ' to xmax. The crossing is searched along the vertices of material 1.
        If Hw >= 0 Then
            For i = 1 To Numnp(1)
                ip1 = i + 1
                ' A vertex within tolerance of Hw is taken as the crossing directly.
                If Math.Abs(Y(1, i) - Hw) <= Tolleranza Then
                    xhw_plot = X(1, i)
                    Exit For
                Else
                    ' Only rising edges that straddle Hw are taken. A vertical edge gives its x
                    ' directly.
                    If Y(1, i) < Hw And Y(1, ip1) > Hw Then
                        If X(1, i) = X(1, ip1) Then
                            xhw_plot = X(1, i)
                            Exit For
                        Else
                            ' Linear interpolation along the edge. For example, from (2, 0) to
                            ' (2.5, 5) with Hw = 2: x = 2 + 2/5 × 0.5 = 2.2 m. If no edge
                            ' qualifies, xhw_plot keeps its default of 0 and the line starts at
                            ' the origin.
                            xhw_plot = X(1, i) + (Hw - Y(1, i)) / (Y(1, ip1) - Y(1, i)) * (X(1, ip1) - X(1, i))
                            Exit For
                        End If
                    End If
                End If
            Next i
            hw_plot = Hw
            x_plot_aux = xhw_plot * sclx : y_plot_aux = hw_plot * sclx : xb_plot_aux = xmax * sclx : yb_plot_aux = hw_plot * sclx
            e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
            testo_prn = "WL" : font_prn = "Arial Narrow" : dim_font_prn = 8 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Blue
            start_x_prn = xmax * sclx - 10 : start_y_prn = hw_plot * sclx + 3.5
            Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
        Else
            ' A negative level is drawn across the full width only when its depth is no more than
            ' half the distance between the first two wall vertices. Deeper levels are not drawn.
            Dim travettura_base_muro As Single
            travettura_base_muro = (X(1, 2) - X(1, 1)) / 2
            If Math.Abs(Hw) <= travettura_base_muro Then
                hw_plot = Hw
                x_plot_aux = xmin * sclx : y_plot_aux = hw_plot * sclx : xb_plot_aux = xmax * sclx : yb_plot_aux = hw_plot * sclx
                e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                testo_prn = "WL" : font_prn = "Arial Narrow" : dim_font_prn = 8 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Blue
                start_x_prn = xmax * sclx - 10 : start_y_prn = hw_plot * sclx + 3.5
                Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
            End If
        End If

        '-->WL ANTERIORE (inserisco un punto fasullo per avere un'intersez.e non un punto di estremo)
        myPen.Color = Drawing.Color.Blue : myPen.Width = 0.3 : myPen.DashStyle = Drawing2D.DashStyle.Dash
        ' The front water level is searched backwards along the profile, from the closing edge
        ' toward vertex 1, so it meets the downhill face first.
        If HwA >= 0 Then
            ' This writes an extra vertex equal to vertex 1 into slot Numnp(1)+1 of the form-level
            ' arrays. The backward scan can then test the closing edge. The slot stays changed
            ' after printing.
            X(1, Numnp(1) + 1) = X(1, 1) : Y(1, Numnp(1) + 1) = Y(1, 1)
            Dim xhwA_plot As Single 'VARIABILI CON SUFF. PLOT
            Dim hwA_plot As Single '-->VARIABILI CON SUFF. PLOT
            For i = Numnp(1) + 1 To 1 Step -1
                ip1 = i - 1
                If Math.Abs(Y(1, i) - HwA) <= Tolleranza Then
                    xhwA_plot = X(1, i)
                    Exit For
                Else
                    ' Going backwards, the straddle test is mirrored: the current vertex is below
                    ' HwA and the previous one above it.
                    If Y(1, i) < HwA And Y(1, ip1) > HwA Then
                        If X(1, i) = X(1, ip1) Then
                            xhwA_plot = X(1, i)
                            Exit For
                        Else
                            xhwA_plot = X(1, i) + (HwA - Y(1, i)) / (Y(1, ip1) - Y(1, i)) * (X(1, ip1) - X(1, i))
                            Exit For
                        End If
                    End If
                End If
            Next i
            hwA_plot = HwA
            ' The front level runs from the crossing out to xmin, the left edge of the drawing,
            ' and is labelled there.
            x_plot_aux = xhwA_plot * sclx : y_plot_aux = hwA_plot * sclx : xb_plot_aux = xmin * sclx : yb_plot_aux = hwA_plot * sclx
            e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
            testo_prn = "WL" : font_prn = "Arial Narrow" : dim_font_prn = 8 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Blue
            start_x_prn = xmin * sclx - 0 : start_y_prn = hwA_plot * sclx + 3.5
            Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
        End If

        ' Micropiles are drawn as dash-dot verticals down to ymin. Their top depends on where they
        ' stand relative to the wall.
        If i_micro <> 0 Then '-->Palo di micropali presente
            myPen.Color = Drawing.Color.Black : myPen.Width = 0.4 : myPen.DashStyle = Drawing2D.DashStyle.DashDot
            ' A pile at or left of the second wall vertex, or beyond X_Massimo_Muro, starts at y =
            ' 0.
            If xm_Micro <= X(1, 2) + Tolleranza Then
                x_plot_aux = xm_Micro * sclx : y_plot_aux = 0 * sclx : xb_plot_aux = xm_Micro * sclx : yb_plot_aux = ymin * sclx
                e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
            End If
            If xm_Micro > X_Massimo_Muro + Tolleranza Then
                x_plot_aux = xm_Micro * sclx : y_plot_aux = 0 * sclx : xb_plot_aux = xm_Micro * sclx : yb_plot_aux = ymin * sclx
                e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
            End If
            ' A pile between those limits starts on the wall profile. Its top comes from
            ' interpolating the edge that ends at the first vertex from index 3 whose x reaches
            ' the pile.
            If xm_Micro > X(1, 2) + Tolleranza And xm_Micro <= X_Massimo_Muro + Tolleranza Then
                Dim ym_Micro As Single
                For i = 3 To Numnp(1) - 1
                    If X(1, i) <= xm_Micro - Tolleranza Then
                        '-->NON FARE NULLA
                    End If
                    If X(1, i) >= xm_Micro - Tolleranza Then
                        ' Straight-line interpolation between vertices i−1 and i, evaluated at the
                        ' pile's x.
                        ym_Micro = Y(1, i - 1) + (Y(1, i) - Y(1, i - 1)) / (X(1, i) - X(1, i - 1)) * (xm_Micro - X(1, i - 1))
                        x_plot_aux = xm_Micro * sclx : y_plot_aux = ym_Micro * sclx : xb_plot_aux = xm_Micro * sclx : yb_plot_aux = ymin * sclx
                        e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                        Exit For
                    End If
                Next i
            End If
            ' A downhill pile right of the first vertex, or left of X_Minimo_Muro, starts at y =
            ' 0.
            If xv_Micro >= X(1, 1) - Tolleranza Then
                x_plot_aux = xv_Micro * sclx : y_plot_aux = 0 * sclx : xb_plot_aux = xv_Micro * sclx : yb_plot_aux = ymin * sclx
                e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
            End If
            If xv_Micro < X_Minimo_Muro - Tolleranza Then
                x_plot_aux = xv_Micro * sclx : y_plot_aux = 0 * sclx : xb_plot_aux = xv_Micro * sclx : yb_plot_aux = ymin * sclx
                e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
            End If
            If xv_Micro < X(1, 1) - Tolleranza And xv_Micro >= X_Minimo_Muro - Tolleranza Then
                ' Slot Numnp(1)+1 is overwritten with x = 0 here, replacing the value set for the
                ' front water level. The backward scan reads it as the x of vertex i+1 when i =
                ' Numnp(1).
                X(1, Numnp(1) + 1) = 0
                Dim ym_Micro As Single
                For i = Numnp(1) To 2 Step -1
                    If X(1, i) >= xv_Micro + Tolleranza Then
                        '-->NON FARE NULLA
                    End If
                    If X(1, i) <= xv_Micro + Tolleranza Then
                        ' The top is interpolated backwards from vertex i+1 on the first vertex at
                        ' or left of the pile's x.
                        ym_Micro = Y(1, i + 1) - (Y(1, i + 1) - Y(1, i)) / (X(1, i + 1) - X(1, i)) * (X(1, i + 1) - xv_Micro)
                        x_plot_aux = xv_Micro * sclx : y_plot_aux = ym_Micro * sclx : xb_plot_aux = xv_Micro * sclx : yb_plot_aux = ymin * sclx
                        e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                        Exit For
                    End If
                Next i
            End If
        End If

        '-->TIRANTI
        If i_tiranti <> 0 Then '-->Ci sono tiranti
            '-->Misure qx e qy da sectio. vengono gia fatte in xmax e ymax
            myPen.Color = Drawing.Color.Red : myPen.Width = 0.3 : myPen.DashStyle = Drawing2D.DashStyle.DashDot
            ' The anchor is drawn from its head down to xmax, falling at alpha_Tir. For example,
            ' 15° over 10 m gives a drop of 2.68 m.
            x_plot_aux = xo_Tir * sclx : y_plot_aux = yo_Tir * sclx
            xb_plot_aux = xmax * sclx : yb_plot_aux = (yo_Tir - (xmax - xo_Tir) * Tan(alpha_Tir * PI / 180)) * sclx
            e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
        End If

        '-->FORZE ORIZZONTALI 'lasciare la riga sotto altrimenti variabile sovrapposte
        Dim str_tx_print As String
        Dim i_print As Integer
        Dim Csi_FX_max_min As Single

        '-->Disegno forze orrizzontali (configurazioni prec.associate)
        If Vedi_FX = 1 Then
            If Num_FX > 0 Then
                myPen.Color = Drawing.Color.Brown : myPen.Width = 0.6 : myPen.DashStyle = Drawing2D.DashStyle.Solid
                myPen.EndCap = Drawing2D.LineCap.ArrowAnchor
                '-->Cerco valore più forte
                ScalaFX = 25 / Forza_Max 'è una misura ma mi ci da un'idea comoda
                '-->Combinazioni di carico che considero x trovare FS minimo
                For i_print = 1 To Num_FX
                    '-->RACCOLTA DATI DI STAMPA
                    y_centro_max_min = Y_Centro(i_visu, j_visu) - y_FX(i_print)
                    ' Before a calculation the label is the unfactored magnitude.
                    If Calcolato_Gstab = False Then
                        str_tx_print = Format(Math.Abs(FX(i_print)), "######0.00")
                        Mid$(str_tx_print, Len(str_tx_print) - 2, 1) = "." : str_tx_print = str_tx_print & " " & strings_sforzo_GSTAB
                    End If
                    If Calcolato_Gstab = True Then

                        ' When the force and its lever arm have the same sign (or either is zero),
                        ' the odd-numbered partial factor for its type is used. The type-3 default
                        ' applies when the type matches none of the four.
                        If FX(i_print) * y_centro_max_min >= 0 Then
                            If Comb_Scelta = 1 Then
                                Csi_FX_max_min = A1_5
                                If Tipo_FX(i_print) = Tipo_Forza(1) Then Csi_FX_max_min = A1_1
                                If Tipo_FX(i_print) = Tipo_Forza(2) Then Csi_FX_max_min = A1_3
                                If Tipo_FX(i_print) = Tipo_Forza(3) Then Csi_FX_max_min = A1_5
                                If Tipo_FX(i_print) = Tipo_Forza(4) Then Csi_FX_max_min = A1_7
                            End If
                            If Comb_Scelta = 2 Then
                                Csi_FX_max_min = A2_5
                                If Tipo_FX(i_print) = Tipo_Forza(1) Then Csi_FX_max_min = A2_1
                                If Tipo_FX(i_print) = Tipo_Forza(2) Then Csi_FX_max_min = A2_3
                                If Tipo_FX(i_print) = Tipo_Forza(3) Then Csi_FX_max_min = A2_5
                                If Tipo_FX(i_print) = Tipo_Forza(4) Then Csi_FX_max_min = A2_7
                            End If
                            If Comb_Scelta = 3 Then
                                Csi_FX_max_min = EQU_5
                                If Tipo_FX(i_print) = Tipo_Forza(1) Then Csi_FX_max_min = EQU_1
                                If Tipo_FX(i_print) = Tipo_Forza(2) Then Csi_FX_max_min = EQU_3
                                If Tipo_FX(i_print) = Tipo_Forza(3) Then Csi_FX_max_min = EQU_5
                                If Tipo_FX(i_print) = Tipo_Forza(4) Then Csi_FX_max_min = EQU_7
                            End If
                            ' Combinations above 3 use each force's own Csi2_FX. Type 3 is set to
                            ' 0 in this branch only, so it then gets no arrow.
                            If Comb_Scelta > 3 Then
                                Csi_FX_max_min = Csi2_FX(i_print)
                                If Tipo_FX(i_print) = Tipo_Forza(3) Then Csi_FX_max_min = 0
                            End If
                        End If

                        ' An opposite sign between force and lever arm selects the even-numbered
                        ' factors.
                        If FX(i_print) * y_centro_max_min < 0 Then
                            If Comb_Scelta = 1 Then
                                Csi_FX_max_min = A1_6
                                If Tipo_FX(i_print) = Tipo_Forza(1) Then Csi_FX_max_min = A1_2
                                If Tipo_FX(i_print) = Tipo_Forza(2) Then Csi_FX_max_min = A1_4
                                If Tipo_FX(i_print) = Tipo_Forza(3) Then Csi_FX_max_min = A1_6
                                If Tipo_FX(i_print) = Tipo_Forza(4) Then Csi_FX_max_min = A1_8
                            End If
                            If Comb_Scelta = 2 Then
                                Csi_FX_max_min = A2_6
                                If Tipo_FX(i_print) = Tipo_Forza(1) Then Csi_FX_max_min = A2_2
                                If Tipo_FX(i_print) = Tipo_Forza(2) Then Csi_FX_max_min = A2_4
                                If Tipo_FX(i_print) = Tipo_Forza(3) Then Csi_FX_max_min = A2_6
                                If Tipo_FX(i_print) = Tipo_Forza(4) Then Csi_FX_max_min = A2_8
                            End If
                            If Comb_Scelta = 3 Then
                                Csi_FX_max_min = EQU_6
                                If Tipo_FX(i_print) = Tipo_Forza(1) Then Csi_FX_max_min = EQU_2
                                If Tipo_FX(i_print) = Tipo_Forza(2) Then Csi_FX_max_min = EQU_4
                                If Tipo_FX(i_print) = Tipo_Forza(3) Then Csi_FX_max_min = EQU_6
                                If Tipo_FX(i_print) = Tipo_Forza(4) Then Csi_FX_max_min = EQU_8
                            End If
                            If Comb_Scelta > 3 Then Csi_FX_max_min = Csi2_FX(i_print)
                        End If
                        ' The label shows the factored magnitude.
                        str_tx_print = Format(Math.Abs(FX(i_print) * Csi_FX_max_min), "######0.00")
                        Mid$(str_tx_print, Len(str_tx_print) - 2, 1) = "." : str_tx_print = str_tx_print & " " & strings_sforzo_GSTAB
                        ' A force whose factored value is exactly zero is skipped: no arrow and no
                        ' label.
                        If Math.Abs(FX(i_print) * Csi_FX_max_min) = 0 Then Continue For
                    End If

                    x_plot_aux = x_FX(i_print) * sclx : y_plot_aux = y_FX(i_print) * sclx
                    ' The arrow length uses the unfactored FX, so its size does not change with
                    ' the combination. Its sign sets the direction.
                    xb_plot_aux = x_FX(i_print) * sclx + FX(i_print) * ScalaFX : yb_plot_aux = y_FX(i_print) * sclx
                    e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                    testo_prn = str_tx_print : font_prn = "Arial Narrow" : dim_font_prn = 8 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Brown
                    If FX(i_print) > 0 Then
                        start_x_prn = xb_plot_aux + 2 : start_y_prn = yb_plot_aux + 2
                        Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
                    End If
                    If FX(i_print) < 0 Then
                        ' For leftward forces the label is shifted left by about 1.5 mm per
                        ' character, so it ends near the arrow tip.
                        start_x_prn = xb_plot_aux - Len(testo_prn) * 1.5 : start_y_prn = yb_plot_aux + 2
                        Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
                    End If
                Next i_print
            End If
        End If

        Dim str_ty_print As String
        Dim Csi_FY_max_min As Single
        '-->Disegno delle forze verticali(configurazione precedente associate)
        If Vedi_FY = 1 Then
            If Num_FY > 0 Then
                myPen.Color = Drawing.Color.Brown : myPen.Width = 0.6 : myPen.DashStyle = Drawing2D.DashStyle.Solid
                myPen.EndCap = Drawing2D.LineCap.ArrowAnchor
                ScalaFY = 25 / Forza_Max 'è una misura ma mi ci dà un'idea comoda
                '-->COMBINAZIONI DI CARICO CHE CONSIDERO X TROVARE FS MINIMO
                For i_print = 1 To Num_FY
                    '-->RACCOLTA DATI DI STAMPA
                    x_centro_max_min = x_FY(i_print) - X_Centro(i_visu, j_visu)
                    If Calcolato_Gstab = False Then
                        str_ty_print = Format(Math.Abs(FY(i_print)), "######0.00")
                        Mid$(str_ty_print, Len(str_ty_print) - 2, 1) = "." : str_ty_print = str_ty_print & " " & strings_sforzo_GSTAB
                    End If
                    If Calcolato_Gstab = True Then

                        ' Same sign rule as for horizontal forces: same sign picks the odd
                        ' factors, opposite sign the even ones. Here the lever arm is a horizontal
                        ' offset.
                        If FY(i_print) * x_centro_max_min >= 0 Then
                            If Comb_Scelta = 1 Then
                                Csi_FY_max_min = A1_5
                                If Tipo_FY(i_print) = Tipo_Forza(1) Then Csi_FY_max_min = A1_1
                                If Tipo_FY(i_print) = Tipo_Forza(2) Then Csi_FY_max_min = A1_3
                                If Tipo_FY(i_print) = Tipo_Forza(3) Then Csi_FY_max_min = A1_5
                                If Tipo_FY(i_print) = Tipo_Forza(4) Then Csi_FY_max_min = A1_7
                            End If
                            If Comb_Scelta = 2 Then
                                Csi_FY_max_min = A2_5
                                If Tipo_FY(i_print) = Tipo_Forza(1) Then Csi_FY_max_min = A2_1
                                If Tipo_FY(i_print) = Tipo_Forza(2) Then Csi_FY_max_min = A2_3
                                If Tipo_FY(i_print) = Tipo_Forza(3) Then Csi_FY_max_min = A2_5
                                If Tipo_FY(i_print) = Tipo_Forza(4) Then Csi_FY_max_min = A2_7
                            End If
                            If Comb_Scelta = 3 Then
                                Csi_FY_max_min = EQU_5
                                If Tipo_FY(i_print) = Tipo_Forza(1) Then Csi_FY_max_min = EQU_1
                                If Tipo_FY(i_print) = Tipo_Forza(2) Then Csi_FY_max_min = EQU_3
                                If Tipo_FY(i_print) = Tipo_Forza(3) Then Csi_FY_max_min = EQU_5
                                If Tipo_FY(i_print) = Tipo_Forza(4) Then Csi_FY_max_min = EQU_7
                            End If
                            If Comb_Scelta > 3 Then
                                Csi_FY_max_min = Csi2_FY(i_print)
                                If Tipo_FY(i_print) = Tipo_Forza(3) Then Csi_FY_max_min = 0
                            End If
                        End If

                        If FY(i_print) * x_centro_max_min < 0 Then
                            If Comb_Scelta = 1 Then
                                Csi_FY_max_min = A1_6
                                If Tipo_FY(i_print) = Tipo_Forza(1) Then Csi_FY_max_min = A1_2
                                If Tipo_FY(i_print) = Tipo_Forza(2) Then Csi_FY_max_min = A1_4
                                If Tipo_FY(i_print) = Tipo_Forza(3) Then Csi_FY_max_min = A1_6
                                If Tipo_FY(i_print) = Tipo_Forza(4) Then Csi_FY_max_min = A1_8
                            End If
                            If Comb_Scelta = 2 Then
                                Csi_FY_max_min = A2_6
                                If Tipo_FY(i_print) = Tipo_Forza(1) Then Csi_FY_max_min = A2_2
                                If Tipo_FY(i_print) = Tipo_Forza(2) Then Csi_FY_max_min = A2_4
                                If Tipo_FY(i_print) = Tipo_Forza(3) Then Csi_FY_max_min = A2_6
                                If Tipo_FY(i_print) = Tipo_Forza(4) Then Csi_FY_max_min = A2_8
                            End If
                            If Comb_Scelta = 3 Then
                                Csi_FY_max_min = EQU_6
                                If Tipo_FY(i_print) = Tipo_Forza(1) Then Csi_FY_max_min = EQU_2
                                If Tipo_FY(i_print) = Tipo_Forza(2) Then Csi_FY_max_min = EQU_4
                                If Tipo_FY(i_print) = Tipo_Forza(3) Then Csi_FY_max_min = EQU_6
                                If Tipo_FY(i_print) = Tipo_Forza(4) Then Csi_FY_max_min = EQU_8
                            End If
                            If Comb_Scelta > 3 Then Csi_FY_max_min = Csi2_FY(i_print)
                        End If
                        str_ty_print = Format(Math.Abs(FY(i_print) * Csi_FY_max_min), "######0.00")
                        Mid$(str_ty_print, Len(str_ty_print) - 2, 1) = "." : str_ty_print = str_ty_print & " " & strings_sforzo_GSTAB
                        If Math.Abs(FY(i_print) * Csi_FY_max_min) = 0 Then Continue For
                    End If

                    x_plot_aux = x_FY(i_print) * sclx : y_plot_aux = y_FY(i_print) * sclx
                    ' Vertical arrows change only y, starting at the point of application.
                    xb_plot_aux = x_FY(i_print) * sclx : yb_plot_aux = y_FY(i_print) * sclx + FY(i_print) * ScalaFY
                    e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                    testo_prn = str_ty_print : font_prn = "Arial Narrow" : dim_font_prn = 8 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Brown
                    ' The label is placed 2 mm right of and 2 mm above the arrow tip, whatever the
                    ' direction.
                    start_x_prn = xb_plot_aux + 2 : start_y_prn = yb_plot_aux + 2
                    Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
                Next i_print
            End If
        End If

        Dim str_mom_print As String 'è un momento plottato come angolo
        Dim x0_cerchio As Single, y0_cerchio As Single, R_cerchio As Single
        Dim Angolo_Partenza_Cerchio As Single, Angolo_Arco_Cerchio As Single
        Dim Csi_Ce_max_min As Single
        '-->Disegno momenti (configurazioni prec.associate)
        If Vedi_Ce = 1 Then
            If Num_Ce > 0 Then
                myPen.Color = Drawing.Color.Brown : myPen.Width = 0.6 : myPen.DashStyle = Drawing2D.DashStyle.Solid
                myPen.EndCap = Drawing2D.LineCap.ArrowAnchor
                ' The radius scale makes the largest moment a 12.5 mm circle.
                ScalaCe = 12.5 / (Ce_max)
                '-->CONFIGURAZIONI DI CARICO CHE CONSIDERO X TROVARE FS minimo
                For i_print = 1 To Num_Ce
                    '-->RACCOLTA DATI DI STAMPA
                    If Calcolato_Gstab = False Then
                        str_mom_print = Format(Math.Abs(Ce(i_print)), "######0.00")
                        Mid$(str_mom_print, Len(str_mom_print) - 2, 1) = "." : str_mom_print = str_mom_print & " " & strings_momento_GSTAB
                    End If
                    If Calcolato_Gstab = True Then

                        ' For moments the sign of Ce alone decides: negative picks the odd
                        ' factors, zero or positive the even ones.
                        If Ce(i_print) < 0 Then

                            If Comb_Scelta = 1 Then
                                Csi_Ce_max_min = A1_5
                                If Tipo_Ce(i_print) = Tipo_Forza(1) Then Csi_Ce_max_min = A1_1
                                If Tipo_Ce(i_print) = Tipo_Forza(2) Then Csi_Ce_max_min = A1_3
                                If Tipo_Ce(i_print) = Tipo_Forza(3) Then Csi_Ce_max_min = A1_5
                                If Tipo_Ce(i_print) = Tipo_Forza(4) Then Csi_Ce_max_min = A1_7
                            End If
                            If Comb_Scelta = 2 Then
                                Csi_Ce_max_min = A2_5
                                If Tipo_Ce(i_print) = Tipo_Forza(1) Then Csi_Ce_max_min = A2_1
                                If Tipo_Ce(i_print) = Tipo_Forza(2) Then Csi_Ce_max_min = A2_3
                                If Tipo_Ce(i_print) = Tipo_Forza(3) Then Csi_Ce_max_min = A2_5
                                If Tipo_Ce(i_print) = Tipo_Forza(4) Then Csi_Ce_max_min = A2_7
                            End If
                            If Comb_Scelta = 3 Then
                                Csi_Ce_max_min = EQU_5
                                If Tipo_Ce(i_print) = Tipo_Forza(1) Then Csi_Ce_max_min = EQU_1
                                If Tipo_Ce(i_print) = Tipo_Forza(2) Then Csi_Ce_max_min = EQU_3
                                If Tipo_Ce(i_print) = Tipo_Forza(3) Then Csi_Ce_max_min = EQU_5
                                If Tipo_Ce(i_print) = Tipo_Forza(4) Then Csi_Ce_max_min = EQU_7
                            End If
                            If Comb_Scelta > 3 Then
                                Csi_Ce_max_min = Csi2_Ce(i_print)
                                If Tipo_Ce(i_print) = Tipo_Forza(3) Then Csi_Ce_max_min = 0
                            End If
                        End If

                        If Ce(i_print) >= 0 Then
                            If Comb_Scelta = 1 Then
                                Csi_Ce_max_min = A1_6
                                If Tipo_Ce(i_print) = Tipo_Forza(1) Then Csi_Ce_max_min = A1_2
                                If Tipo_Ce(i_print) = Tipo_Forza(2) Then Csi_Ce_max_min = A1_4
                                If Tipo_Ce(i_print) = Tipo_Forza(3) Then Csi_Ce_max_min = A1_6
                                If Tipo_Ce(i_print) = Tipo_Forza(4) Then Csi_Ce_max_min = A1_8
                            End If
                            If Comb_Scelta = 2 Then
                                Csi_Ce_max_min = A2_6
                                If Tipo_Ce(i_print) = Tipo_Forza(1) Then Csi_Ce_max_min = A2_2
                                If Tipo_Ce(i_print) = Tipo_Forza(2) Then Csi_Ce_max_min = A2_4
                                If Tipo_Ce(i_print) = Tipo_Forza(3) Then Csi_Ce_max_min = A2_6
                                If Tipo_Ce(i_print) = Tipo_Forza(4) Then Csi_Ce_max_min = A2_8
                            End If
                            If Comb_Scelta = 3 Then
                                Csi_Ce_max_min = EQU_6
                                If Tipo_Ce(i_print) = Tipo_Forza(1) Then Csi_Ce_max_min = EQU_2
                                If Tipo_Ce(i_print) = Tipo_Forza(2) Then Csi_Ce_max_min = EQU_4
                                If Tipo_Ce(i_print) = Tipo_Forza(3) Then Csi_Ce_max_min = EQU_6
                                If Tipo_Ce(i_print) = Tipo_Forza(4) Then Csi_Ce_max_min = EQU_8
                            End If
                            If Comb_Scelta > 3 Then Csi_Ce_max_min = Csi2_Ce(i_print)
                        End If
                        str_mom_print = Format(Math.Abs(Ce(i_print) * Csi_Ce_max_min), "######0.00")
                        Mid$(str_mom_print, Len(str_mom_print) - 2, 1) = "." : str_mom_print = str_mom_print & " " & strings_momento_GSTAB
                        If Math.Abs(Ce(i_print) * Csi_Ce_max_min) = 0 Then Continue For
                    End If

                    x0_cerchio = x_Ce(i_print) * sclx
                    y0_cerchio = y_Ce(i_print) * sclx

                    ' The arc radius follows the unfactored moment.
                    R_cerchio = Math.Abs(Ce(i_print) * ScalaCe)

                    ' A zero radius is replaced by a tiny value so the arc rectangle keeps a
                    ' nonzero size.
                    If R_cerchio = 0 Then R_cerchio = 0.000001

                    ' DrawArc takes a bounding box. Shifting by R left and R up centres the circle
                    ' on the moment's point.
                    x0_cerchio = x0_cerchio - R_cerchio : y0_cerchio = y0_cerchio + R_cerchio
                    Angolo_Partenza_Cerchio = 0
                    Angolo_Arco_Cerchio = 270
                    ' A 270° arc with its arrow cap shows the turning sense. A negative moment
                    ' sweeps the other way.
                    If Ce(i_print) < 0 Then Angolo_Arco_Cerchio = -270

                    e.Graphics.DrawArc(myPen, x0_cerchio, -y0_cerchio, 2 * (R_cerchio), 2 * (R_cerchio), Angolo_Partenza_Cerchio, Angolo_Arco_Cerchio)
                    testo_prn = str_mom_print : font_prn = "Arial Narrow" : dim_font_prn = 8 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Brown
                    ' The label goes to the left of the circle, 1.5 mm above its centre.
                    start_x_prn = x0_cerchio - Len(str_mom_print) * 1.5 : start_y_prn = y0_cerchio - R_cerchio + 1.5
                    Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
                Next i_print
            End If
        End If

        Dim qmax As Single
        ' qmax is the larger of the two surface loads in absolute value. It normalises the arrow
        ' heights of both loads, so they stay comparable.
        qmax = Math.Abs(Sovra) : If Math.Abs(QValle) > qmax Then qmax = Math.Abs(QValle)
        Dim Csi_Sovra_max_min As Single
        '-->CARICHI SUPERFICIALI
        If Vedi_Sovra = 1 Then
            ' The uphill surface load is drawn only when this flag equals 1 and the load is
            ' nonzero.
            If Sovra <> 0 Then
                myPen.Color = Drawing.Color.Brown : myPen.Width = 0.6 : myPen.DashStyle = Drawing2D.DashStyle.Solid
                myPen.EndCap = Drawing2D.LineCap.ArrowAnchor
                ' From here on, strings_sforzo_GSTAB holds pressure units for the load labels. The
                ' force labels above have already been printed with force units.
                Select Case Units
                    Case 1
                        strings_sforzo_GSTAB = "t/m2"
                    Case 2
                        strings_sforzo_GSTAB = "kg/m2"
                    Case 3
                        strings_sforzo_GSTAB = "kPa"
                    Case 4
                        strings_sforzo_GSTAB = "MPa"
                End Select

                If Calcolato_Gstab = False Then
                    Dim dis_max_xmin As Single, dis_max_y As Single
                    ' Arrow height in metres: 10 mm times the load's share of qmax. For example,
                    ' Sovra = 10, qmax = 20 and sclx = 3 give 1.67 m, drawn as 5 mm.
                    dis_max_y = Math.Abs(Sovra) / qmax * (10 / sclx)
                    ' The two clamps keep every arrow between 3 and 15 mm on paper.
                    If dis_max_y > 15 / sclx Then dis_max_y = 15 / sclx
                    If dis_max_y < 3 / sclx Then dis_max_y = 3 / sclx
                    ' The target spacing between arrows is 2 mm on paper.
                    dis_max_xmin = 2 / sclx
                    Dim x1_s As Single, y1_s As Single, x2_s As Single, y2_s As Single
                    x1_s = Xt_tot : y1_s = Ht_tot
                    ' The load starts at (Xt_tot, Ht_tot), shifted x1_Sovra along the slope of the
                    ' last layer's top line when the offset is positive.
                    If x1_Sovra > 0 Then
                        x1_s = Xt_tot + x1_Sovra
                        y1_s = Ht_tot + (yestremo_destro_strato_plot - Ht_tot) / (xestremo_destro_strato_plot - Xt_tot) * x1_Sovra
                    End If
                    x2_s = xestremo_destro_strato_plot : y2_s = yestremo_destro_strato_plot
                    ' An x2_Sovra of 999 means the load reaches the right end of the last layer
                    ' line. Any other value ends it at Xt_tot + x2_Sovra on the same slope.
                    If x2_Sovra <> 999 Then
                        x2_s = Xt_tot + x2_Sovra
                        y2_s = y1_s + (yestremo_destro_strato_plot - Ht_tot) / (xestremo_destro_strato_plot - Xt_tot) * (x2_s - x1_s)
                    End If
                    Dim num_qsup As Integer
                    ' The spacing is rounded so arrows divide the span evenly. For example, a 6 m
                    ' span at sclx = 3 gives a target of 0.667 m, 9 intervals and 10 arrows. A
                    ' span shorter than one spacing still gets 1 interval.
                    num_qsup = Int((x2_s - x1_s) / dis_max_xmin)
                    If num_qsup = 0 Then num_qsup = 1
                    dis_max_xmin = (x2_s - x1_s) / num_qsup
                    ' From 0 to num_qsup inclusive, so both ends get an arrow.
                    For i = 0 To num_qsup
                        x_plot_aux = x1_s + dis_max_xmin * i : y_plot_aux = y1_s + (y2_s - y1_s) / (x2_s - x1_s) * dis_max_xmin * i
                        xb_plot_aux = x_plot_aux * sclx : yb_plot_aux = y_plot_aux * sclx
                        x_plot_aux = x_plot_aux * sclx : y_plot_aux = (y_plot_aux + dis_max_y) * sclx
                        ' A negative load swaps tail and tip, so the arrow head points away from
                        ' the ground instead of onto it.
                        If Sovra < 0 Then
                            point_aux_pointf = New PointF(x_plot_aux, y_plot_aux)
                            x_plot_aux = xb_plot_aux : y_plot_aux = yb_plot_aux
                            xb_plot_aux = point_aux_pointf.X : yb_plot_aux = point_aux_pointf.Y
                        End If
                        e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                    Next i
                    Dim str2_print As String
                    str2_print = Format(Math.Abs(Sovra), "######0.00")
                    Mid$(str2_print, Len(str2_print) - 2, 1) = "." : str2_print = "q= " & str2_print & " " & strings_sforzo_GSTAB
                    If x2_Sovra <> 999 Then
                        x2_s = Xt_tot + x2_Sovra
                        y2_s = y1_s + (yestremo_destro_strato_plot - Ht_tot) / (xestremo_destro_strato_plot - Xt_tot) * (x2_s - x1_s)
                    End If
                    testo_prn = str2_print : font_prn = "Arial Narrow" : dim_font_prn = 9 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Brown

                    ' The label is centred over the span, 5 mm above the arrow tops. Its
                    ' half-width is estimated at 1.5 mm per character.
                    start_x_prn = (x1_s + x2_s) / 2 * sclx : start_y_prn = ((y1_s + y2_s) / 2 + dis_max_y) * sclx
                    start_x_prn = start_x_prn - Len(str2_print) * 1.5 / 2 : start_y_prn = start_y_prn + 5
                    Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
                End If

                ' After a calculation the load is split at the chosen centre, because each side
                ' gets its own partial factor.
                If Calcolato_Gstab = True Then
                    Dim Xsovra_1 As Single, Xsovra_2 As Single
                    Xsovra_1 = Xt_tot + x1_Sovra
                    Xsovra_2 = Xt_tot + x2_Sovra
                    'STUDIO LA CONDIZ.DI MIN FS
                    If Xsovra_1 < X_Centro(i_visu, j_visu) Then
                        If Xsovra_2 < X_Centro(i_visu, j_visu) Then
                            '-->NON FACCIO NULLA
                        Else
                            Xsovra_2 = X_Centro(i_visu, j_visu)
                        End If
                        Dim bsovra As Single, xmed_sovra As Single, xsovra As Single, ysovra As Single
                        Dim Qsovra_tot As Single, Momento_Sovra As Single
                        ' Load width on the left side. The resultant acts at its midpoint.
                        bsovra = Xsovra_2 - Xsovra_1 '-->Misura da sinistra a destra del carico 'ATTENZIONE 1 E 2
                        'ATTENZIONE iND.RISPECCHIA GLI STRATI
                        xmed_sovra = (Xsovra_2 + Xsovra_1) / 2
                        xsovra = xmed_sovra - X_Centro(i_visu, j_visu)
                        ' The midpoint height follows the slope of the top layer from (Xt_tot,
                        ' Ht_tot).
                        ysovra = Ht_tot + (xmed_sovra - Xt_tot) * Tan(Alpha_Strato(Numstrati) * PI / 180) 'LO FACCIO PASSARE PER IL MEDIO
                        'COSTANTE IDEM
                        Qsovra_tot = bsovra * Sovra
                        ' The sign of the resultant's moment about the centre picks the factor
                        ' set. Zero or positive takes the even factors, negative the odd ones.
                        Momento_Sovra = Qsovra_tot * xsovra
                        If Comb_Scelta = 1 Then
                            If Momento_Sovra >= 0 Then
                                Csi_Sovra_max_min = A1_6
                                If Tipo_Sovra = Tipo_Forza(1) Then Csi_Sovra_max_min = A1_2
                                If Tipo_Sovra = Tipo_Forza(2) Then Csi_Sovra_max_min = A1_4
                                If Tipo_Sovra = Tipo_Forza(3) Then Csi_Sovra_max_min = A1_6
                                If Tipo_Sovra = Tipo_Forza(4) Then Csi_Sovra_max_min = A1_8
                            End If
                            If Momento_Sovra < 0 Then
                                Csi_Sovra_max_min = A1_5
                                If Tipo_Sovra = Tipo_Forza(1) Then Csi_Sovra_max_min = A1_1
                                If Tipo_Sovra = Tipo_Forza(2) Then Csi_Sovra_max_min = A1_3
                                If Tipo_Sovra = Tipo_Forza(3) Then Csi_Sovra_max_min = A1_5
                                If Tipo_Sovra = Tipo_Forza(4) Then Csi_Sovra_max_min = A1_7
                            End If
                        End If
                        If Comb_Scelta = 2 Then
                            If Momento_Sovra >= 0 Then
                                Csi_Sovra_max_min = A2_6
                                If Tipo_Sovra = Tipo_Forza(1) Then Csi_Sovra_max_min = A2_2
                                If Tipo_Sovra = Tipo_Forza(2) Then Csi_Sovra_max_min = A2_4
                                If Tipo_Sovra = Tipo_Forza(3) Then Csi_Sovra_max_min = A2_6
                                If Tipo_Sovra = Tipo_Forza(4) Then Csi_Sovra_max_min = A2_8
                            End If
                            If Momento_Sovra < 0 Then
                                Csi_Sovra_max_min = A2_5
                                If Tipo_Sovra = Tipo_Forza(1) Then Csi_Sovra_max_min = A2_1
                                If Tipo_Sovra = Tipo_Forza(2) Then Csi_Sovra_max_min = A2_3
                                If Tipo_Sovra = Tipo_Forza(3) Then Csi_Sovra_max_min = A2_5
                                If Tipo_Sovra = Tipo_Forza(4) Then Csi_Sovra_max_min = A2_7
                            End If
                        End If
                        If Comb_Scelta = 3 Then
                            If Momento_Sovra >= 0 Then
                                Csi_Sovra_max_min = EQU_6
                                If Tipo_Sovra = Tipo_Forza(1) Then Csi_Sovra_max_min = EQU_2
                                If Tipo_Sovra = Tipo_Forza(2) Then Csi_Sovra_max_min = EQU_4
                                If Tipo_Sovra = Tipo_Forza(3) Then Csi_Sovra_max_min = EQU_6
                                If Tipo_Sovra = Tipo_Forza(4) Then Csi_Sovra_max_min = EQU_8
                            End If
                            If Momento_Sovra < 0 Then
                                Csi_Sovra_max_min = EQU_5
                                If Tipo_Sovra = Tipo_Forza(1) Then Csi_Sovra_max_min = EQU_1
                                If Tipo_Sovra = Tipo_Forza(2) Then Csi_Sovra_max_min = EQU_3
                                If Tipo_Sovra = Tipo_Forza(3) Then Csi_Sovra_max_min = EQU_5
                                If Tipo_Sovra = Tipo_Forza(4) Then Csi_Sovra_max_min = EQU_7
                            End If
                        End If

                        ' Above combination 3 every type first takes CSI2(3), which Csi2_Sovra
                        ' then replaces. Only type 3 with a negative moment gets 0, which
                        ' suppresses the drawing.
                        If Comb_Scelta > 3 Then
                            Csi_Sovra_max_min = CSI2(3)
                            If Momento_Sovra >= 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Momento_Sovra < 0 Then
                                Csi_Sovra_max_min = Csi2_Sovra
                                If Tipo_Sovra = Tipo_Forza(3) Then Csi_Sovra_max_min = 0
                            End If
                        End If
                        ' Combinations 4 and 6 scale a downward (positive) load by 1 − kV and an
                        ' upward one by 1 + kV. 5 and 7 do the reverse. For example, kV = 0.1
                        ' turns a factor of 1.0 into 0.9 or 1.1.
                        If Comb_Scelta = 4 Or Comb_Scelta = 6 Then
                            If Qsovra_tot >= 0 Then Csi_Sovra_max_min = Csi_Sovra_max_min * (1 - kV_GSTAB)
                            If Qsovra_tot < 0 Then Csi_Sovra_max_min = Csi_Sovra_max_min * (1 + kV_GSTAB)
                        End If
                        If Comb_Scelta = 5 Or Comb_Scelta = 7 Then
                            If Qsovra_tot >= 0 Then Csi_Sovra_max_min = Csi_Sovra_max_min * (1 + kV_GSTAB)
                            If Qsovra_tot < 0 Then Csi_Sovra_max_min = Csi_Sovra_max_min * (1 - kV_GSTAB)
                        End If
                        ' Nothing is drawn when the combined factor is zero.
                        If Csi_Sovra_max_min <> 0 Then
                            Dim dis_max_xmin As Single, dis_max_y As Single
                            ' Same height rule as before, but with the factored load, so the
                            ' arrows grow or shrink with the factor.
                            dis_max_y = Math.Abs(Sovra * Csi_Sovra_max_min) / qmax * (10 / sclx)
                            If dis_max_y > 15 / sclx Then dis_max_y = 15 / sclx
                            If dis_max_y < 3 / sclx Then dis_max_y = 3 / sclx
                            Dim x1_s As Single, y1_s As Single, x2_s As Single, y2_s As Single
                            'ORIG. IN xt_tot E y_t
                            x1_s = Xsovra_1 : y1_s = Ht_tot + (yestremo_destro_strato_plot - Ht_tot) / (xestremo_destro_strato_plot - Xt_tot) * x1_Sovra
                            x2_s = Xsovra_2 : y2_s = Ht_tot + (Xsovra_2 - Xt_tot) * Tan(Alpha_Strato(Numstrati) * PI / 180)
                            ' Arrows on this clipped part are spaced 1 mm, half the spacing used
                            ' elsewhere.
                            dis_max_xmin = 1 / sclx
                            Dim num_qsup As Integer
                            num_qsup = Int((x2_s - x1_s) / dis_max_xmin)
                            If num_qsup = 0 Then num_qsup = 1
                            dis_max_xmin = (x2_s - x1_s) / num_qsup
                            For i = 0 To num_qsup
                                x_plot_aux = x1_s + (x2_s - x1_s) / num_qsup * i : y_plot_aux = y1_s + (y2_s - y1_s) / num_qsup * i
                                xb_plot_aux = x_plot_aux * sclx : yb_plot_aux = y_plot_aux * sclx
                                x_plot_aux = x_plot_aux * sclx : y_plot_aux = (y_plot_aux + dis_max_y) * sclx
                                If Sovra < 0 Then
                                    point_aux_pointf = New PointF(x_plot_aux, y_plot_aux)
                                    x_plot_aux = xb_plot_aux : y_plot_aux = yb_plot_aux
                                    xb_plot_aux = point_aux_pointf.X : yb_plot_aux = point_aux_pointf.Y
                                End If
                                e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                            Next i
                            Dim str2_print As String
                            str2_print = Format(Math.Abs(Sovra * Csi_Sovra_max_min), "######0.00")
                            Mid$(str2_print, Len(str2_print) - 2, 1) = "." : str2_print = "q= " & str2_print & " " & strings_sforzo_GSTAB

                            testo_prn = str2_print : font_prn = "Arial Narrow" : dim_font_prn = 9 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Brown
                            start_x_prn = (x1_s + x2_s) / 2 * sclx : start_y_prn = ((y1_s + y2_s) / 2 + dis_max_y) * sclx
                            start_x_prn = start_x_prn - Len(str2_print) * 1.5 / 2 : start_y_prn = start_y_prn + 5
                            Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
                        End If
                    End If

                    'MURO CON X_CENTRO MAGGIORI DELLE DUE DEL CARICO ATTENZIONE
                    Xsovra_1 = X_Centro(i_visu, j_visu)
                    If Xt_tot + x1_Sovra > Xsovra_1 Then Xsovra_1 = Xt_tot + x1_Sovra
                    Xsovra_2 = Xt_tot + x2_Sovra
                    ' It is drawn only if the load extends past the centre.
                    If Xsovra_2 > X_Centro(i_visu, j_visu) Then
                        If Comb_Scelta = 1 Then
                            Csi_Sovra_max_min = A1_6
                            ' On this side the sign of Sovra, not a moment, selects the factor:
                            ' positive takes the even-numbered set, zero or negative the
                            ' odd-numbered one.
                            If Tipo_Sovra = Tipo_Forza(1) And Sovra > 0 Then Csi_Sovra_max_min = A1_2
                            If Tipo_Sovra = Tipo_Forza(2) And Sovra > 0 Then Csi_Sovra_max_min = A1_4
                            If Tipo_Sovra = Tipo_Forza(3) And Sovra > 0 Then Csi_Sovra_max_min = A1_6
                            If Tipo_Sovra = Tipo_Forza(4) And Sovra > 0 Then Csi_Sovra_max_min = A1_8
                            If Tipo_Sovra = Tipo_Forza(1) And Sovra <= 0 Then Csi_Sovra_max_min = A1_1
                            If Tipo_Sovra = Tipo_Forza(2) And Sovra <= 0 Then Csi_Sovra_max_min = A1_3
                            If Tipo_Sovra = Tipo_Forza(3) And Sovra <= 0 Then Csi_Sovra_max_min = A1_5
                            If Tipo_Sovra = Tipo_Forza(4) And Sovra <= 0 Then Csi_Sovra_max_min = A1_7
                        End If
                        If Comb_Scelta = 2 Then
                            Csi_Sovra_max_min = A2_6
                            If Tipo_Sovra = Tipo_Forza(1) And Sovra > 0 Then Csi_Sovra_max_min = A2_2
                            If Tipo_Sovra = Tipo_Forza(2) And Sovra > 0 Then Csi_Sovra_max_min = A2_4
                            If Tipo_Sovra = Tipo_Forza(3) And Sovra > 0 Then Csi_Sovra_max_min = A2_6
                            If Tipo_Sovra = Tipo_Forza(4) And Sovra > 0 Then Csi_Sovra_max_min = A2_8
                            If Tipo_Sovra = Tipo_Forza(1) And Sovra <= 0 Then Csi_Sovra_max_min = A2_1
                            If Tipo_Sovra = Tipo_Forza(2) And Sovra <= 0 Then Csi_Sovra_max_min = A2_3
                            If Tipo_Sovra = Tipo_Forza(3) And Sovra <= 0 Then Csi_Sovra_max_min = A2_5
                            If Tipo_Sovra = Tipo_Forza(4) And Sovra <= 0 Then Csi_Sovra_max_min = A2_7
                        End If
                        If Comb_Scelta = 3 Then
                            Csi_Sovra_max_min = EQU_6
                            If Tipo_Sovra = Tipo_Forza(1) And Sovra > 0 Then Csi_Sovra_max_min = EQU_2
                            If Tipo_Sovra = Tipo_Forza(2) And Sovra > 0 Then Csi_Sovra_max_min = EQU_4
                            If Tipo_Sovra = Tipo_Forza(3) And Sovra > 0 Then Csi_Sovra_max_min = EQU_6
                            If Tipo_Sovra = Tipo_Forza(4) And Sovra > 0 Then Csi_Sovra_max_min = EQU_8
                            If Tipo_Sovra = Tipo_Forza(1) And Sovra <= 0 Then Csi_Sovra_max_min = EQU_1
                            If Tipo_Sovra = Tipo_Forza(2) And Sovra <= 0 Then Csi_Sovra_max_min = EQU_3
                            If Tipo_Sovra = Tipo_Forza(3) And Sovra <= 0 Then Csi_Sovra_max_min = EQU_5
                            If Tipo_Sovra = Tipo_Forza(4) And Sovra <= 0 Then Csi_Sovra_max_min = EQU_7
                        End If

                        ' For the seismic combinations every type uses Csi2_Sovra, except type 3
                        ' with a non-positive load, which gets 0. The vertical coefficient is then
                        ' applied by the sign of Sovra.
                        If Comb_Scelta = 4 Or Comb_Scelta = 6 Then
                            Csi_Sovra_max_min = CSI2(3)
                            If Tipo_Sovra = Tipo_Forza(1) And Sovra > 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(2) And Sovra > 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(3) And Sovra > 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(4) And Sovra > 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(1) And Sovra <= 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(2) And Sovra <= 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(3) And Sovra <= 0 Then Csi_Sovra_max_min = 0
                            If Tipo_Sovra = Tipo_Forza(4) And Sovra <= 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Sovra >= 0 Then Csi_Sovra_max_min = Csi_Sovra_max_min * (1 - kV_GSTAB)
                            If Sovra < 0 Then Csi_Sovra_max_min = Csi_Sovra_max_min * (1 + kV_GSTAB)
                        End If
                        If Comb_Scelta = 5 Or Comb_Scelta = 7 Then
                            Csi_Sovra_max_min = CSI2(3)
                            If Tipo_Sovra = Tipo_Forza(1) And Sovra > 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(2) And Sovra > 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(3) And Sovra > 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(4) And Sovra > 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(1) And Sovra <= 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(2) And Sovra <= 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Tipo_Sovra = Tipo_Forza(3) And Sovra <= 0 Then Csi_Sovra_max_min = 0
                            If Tipo_Sovra = Tipo_Forza(4) And Sovra <= 0 Then Csi_Sovra_max_min = Csi2_Sovra
                            If Sovra >= 0 Then Csi_Sovra_max_min = Csi_Sovra_max_min * (1 + kV_GSTAB)
                            If Sovra < 0 Then Csi_Sovra_max_min = Csi_Sovra_max_min * (1 - kV_GSTAB)
                        End If

                        If Csi_Sovra_max_min <> 0 Then
                            Dim dis_max_xmin As Single, dis_max_y As Single
                            dis_max_y = Math.Abs(Sovra * Csi_Sovra_max_min) / qmax * (10 / sclx)
                            If dis_max_y > 15 / sclx Then dis_max_y = 15 / sclx
                            If dis_max_y < 3 / sclx Then dis_max_y = 3 / sclx
                            Dim x1_s As Single, y1_s As Single, x2_s As Single, y2_s As Single
                            ' The left end height follows the top-layer slope from Xt_tot. The
                            ' right end uses the same 999 rule as before the calculation.
                            x1_s = Xsovra_1 : y1_s = Ht_tot + (Xsovra_1 - Xt_tot) * Tan(Alpha_Strato(Numstrati) * PI / 180)
                            x2_s = xestremo_destro_strato_plot : y2_s = yestremo_destro_strato_plot
                            If x2_Sovra <> 999 Then
                                x2_s = Xt_tot + x2_Sovra
                                y2_s = y1_s + (yestremo_destro_strato_plot - Ht_tot) / (xestremo_destro_strato_plot - Xt_tot) * (x2_s - x1_s)
                            End If
                            dis_max_xmin = 2 / sclx
                            Dim num_qsup As Integer
                            num_qsup = Int((x2_s - x1_s) / dis_max_xmin)
                            If num_qsup = 0 Then num_qsup = 1
                            dis_max_xmin = (x2_s - x1_s) / num_qsup
                            For i = 0 To num_qsup
                                x_plot_aux = x1_s + dis_max_xmin * i : y_plot_aux = y1_s + (y2_s - y1_s) / (x2_s - x1_s) * dis_max_xmin * i
                                xb_plot_aux = x_plot_aux * sclx : yb_plot_aux = y_plot_aux * sclx
                                x_plot_aux = x_plot_aux * sclx : y_plot_aux = (y_plot_aux + dis_max_y) * sclx
                                If Sovra < 0 Then
                                    point_aux_pointf = New PointF(x_plot_aux, y_plot_aux)
                                    x_plot_aux = xb_plot_aux : y_plot_aux = yb_plot_aux
                                    xb_plot_aux = point_aux_pointf.X : yb_plot_aux = point_aux_pointf.Y
                                End If
                                e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                            Next i
                            Dim str2_print As String
                            str2_print = Format(Math.Abs(Sovra * Csi_Sovra_max_min), "######0.00")
                            Mid$(str2_print, Len(str2_print) - 2, 1) = "." : str2_print = "q= " & str2_print & " " & strings_sforzo_GSTAB
                            testo_prn = str2_print : font_prn = "Arial Narrow" : dim_font_prn = 9 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Brown
                            start_x_prn = (x1_s + x2_s) / 2 * sclx : start_y_prn = ((y1_s + y2_s) / 2 + dis_max_y) * sclx
                            start_x_prn = start_x_prn - Len(str2_print) * 1.5 / 2 : start_y_prn = start_y_prn + 5
                            Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
                        End If
                    End If

                End If
            End If
        End If

        Dim Csi_Qvalle_max_min As Single
        ' Both checks jump to label 1, skipping the downhill load entirely when it is zero or
        ' hidden.
        If QValle = 0 Then GoTo 1
        If Vedi_Qvalle = False Then GoTo 1
        myPen.Color = Drawing.Color.Brown : myPen.Width = 0.6 : myPen.DashStyle = Drawing2D.DashStyle.Solid
        myPen.EndCap = Drawing2D.LineCap.ArrowAnchor
        ' Pressure units are set again here, so this section labels correctly even when the uphill
        ' load section did not run.
        Select Case Units
            Case 1
                strings_sforzo_GSTAB = "t/m2"
            Case 2
                strings_sforzo_GSTAB = "kg/m2"
            Case 3
                strings_sforzo_GSTAB = "kPa"
            Case 4
                strings_sforzo_GSTAB = "MPa"
        End Select

        If Calcolato_Gstab = False Then
            Dim dis_max_xmin As Single, dis_max_y As Single
            dis_max_y = Math.Abs(QValle) / qmax * (10 / sclx)
            If dis_max_y > 15 / sclx Then dis_max_y = 15 / sclx
            If dis_max_y < 3 / sclx Then dis_max_y = 3 / sclx
            dis_max_xmin = 2 / sclx

            ' Without front soil, the downhill load lies on the base line, from xmin to the model
            ' origin.
            If Considera_Terreno_Anteriore = False Then
                Dim x1_s As Single, y1_s As Single, x2_s As Single, y2_s As Single

                ' Start height on the base slope. For example, xmin = −4 m and Alpha_Valle_Base =
                ' 10° give y = 0.705 m, falling to 0 at x = 0.
                x1_s = xmin : y1_s = (0 - xmin * Tan(Alpha_Valle_Base * PI / 180))
                x2_s = 0 : y2_s = 0
                Dim num_qsup As Integer
                num_qsup = Int((x2_s - x1_s) / dis_max_xmin)
                If num_qsup = 0 Then num_qsup = 1
                dis_max_xmin = (x2_s - x1_s) / num_qsup
                For i = 0 To num_qsup
                    x_plot_aux = x1_s + dis_max_xmin * i
                    ' Each step moves down the slope by the tangent, so the last arrow lands at
                    ' (0, 0).
                    y_plot_aux = y1_s - dis_max_xmin * i * Tan(Alpha_Valle_Base * PI / 180)
                    xb_plot_aux = x_plot_aux * sclx : yb_plot_aux = y_plot_aux * sclx
                    x_plot_aux = x_plot_aux * sclx : y_plot_aux = (y_plot_aux + dis_max_y) * sclx
                    If QValle < 0 Then
                        point_aux_pointf = New PointF(x_plot_aux, y_plot_aux)
                        x_plot_aux = xb_plot_aux : y_plot_aux = yb_plot_aux
                        xb_plot_aux = point_aux_pointf.X : yb_plot_aux = point_aux_pointf.Y
                    End If
                    e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                Next i
                Dim str2_print As String
                str2_print = Format(Math.Abs(QValle), "######0.00")
                Mid$(str2_print, Len(str2_print) - 2, 1) = "." : str2_print = "qv= " & str2_print & " " & strings_sforzo_GSTAB
                testo_prn = str2_print : font_prn = "Arial Narrow" : dim_font_prn = 9 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Brown
                start_x_prn = (x1_s + x2_s) / 2 * sclx : start_y_prn = ((y1_s + y2_s) / 2 + dis_max_y) * sclx
                start_x_prn = start_x_prn - Len(str2_print) * 1.5 / 2 : start_y_prn = start_y_prn + 5
                Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
            End If

            ' With front soil, the load follows the top front layer line between its stored left
            ' and right ends.
            If Considera_Terreno_Anteriore = True Then 'SONO SUL TERRENO DA A FINO A Q SIN.DI U
                Dim x1_s As Single, y1_s As Single, x2_s As Single, y2_s As Single
                '-->ORIGINE IN XMIN ED 0
                x1_s = Estremo_SX_Strato_Ant_Plot(Numstrati_Ant).X : y1_s = Estremo_SX_Strato_Ant_Plot(Numstrati_Ant).Y
                x2_s = Estremo_DX_Strato_Ant_Plot(Numstrati_Ant).X : y2_s = Estremo_DX_Strato_Ant_Plot(Numstrati_Ant).Y
                Dim num_qsup As Integer
                num_qsup = Int((x2_s - x1_s) / dis_max_xmin)
                If num_qsup = 0 Then num_qsup = 1
                dis_max_xmin = (x2_s - x1_s) / num_qsup
                For i = 0 To num_qsup
                    x_plot_aux = x1_s + dis_max_xmin * i
                    ' Height is interpolated along that line's own slope.
                    y_plot_aux = y1_s + dis_max_xmin * i * (y2_s - y1_s) / (x2_s - x1_s)
                    xb_plot_aux = x_plot_aux * sclx : yb_plot_aux = y_plot_aux * sclx
                    x_plot_aux = x_plot_aux * sclx : y_plot_aux = (y_plot_aux + dis_max_y) * sclx
                    If QValle < 0 Then
                        point_aux_pointf = New PointF(x_plot_aux, y_plot_aux)
                        x_plot_aux = xb_plot_aux : y_plot_aux = yb_plot_aux
                        xb_plot_aux = point_aux_pointf.X : yb_plot_aux = point_aux_pointf.Y
                    End If
                    e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                Next i
                Dim str2_print As String
                str2_print = Format(Math.Abs(QValle), "######0.00")
                Mid$(str2_print, Len(str2_print) - 2, 1) = "." : str2_print = "qv= " & str2_print & " " & strings_sforzo_GSTAB
                testo_prn = str2_print : font_prn = "Arial Narrow" : dim_font_prn = 9 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Brown
                start_x_prn = (x1_s + x2_s) / 2 * sclx : start_y_prn = ((y1_s + y2_s) / 2 + dis_max_y) * sclx
                start_x_prn = start_x_prn - Len(str2_print) * 1.5 / 2 : start_y_prn = start_y_prn + 5
                Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
            End If

        End If

        ' The partial factor for the downhill load depends only on the sign of QValle, not on a
        ' moment about the centre.
        If Calcolato_Gstab = True Then
            If Comb_Scelta = 1 Then
                Csi_Qvalle_max_min = A1_5
                ' For combination 1, an upward load takes the even factors and a downward one the
                ' odd factors. The type-3 default A1_5 applies when the type matches none of the
                ' four.
                If QValle < 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then Csi_Qvalle_max_min = A1_2
                    If Tipo_QValle = Tipo_Forza(2) Then Csi_Qvalle_max_min = A1_4
                    If Tipo_QValle = Tipo_Forza(3) Then Csi_Qvalle_max_min = A1_6
                    If Tipo_QValle = Tipo_Forza(4) Then Csi_Qvalle_max_min = A1_8
                End If
                If QValle > 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then Csi_Qvalle_max_min = A1_1
                    If Tipo_QValle = Tipo_Forza(2) Then Csi_Qvalle_max_min = A1_3
                    If Tipo_QValle = Tipo_Forza(3) Then Csi_Qvalle_max_min = A1_5
                    If Tipo_QValle = Tipo_Forza(4) Then Csi_Qvalle_max_min = A1_7
                End If
            End If
            If Comb_Scelta = 2 Then
                Csi_Qvalle_max_min = A2_5
                If QValle < 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then Csi_Qvalle_max_min = A2_2
                    If Tipo_QValle = Tipo_Forza(2) Then Csi_Qvalle_max_min = A2_4
                    If Tipo_QValle = Tipo_Forza(3) Then Csi_Qvalle_max_min = A2_6
                    If Tipo_QValle = Tipo_Forza(4) Then Csi_Qvalle_max_min = A2_8
                End If
                If QValle > 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then Csi_Qvalle_max_min = A2_1
                    If Tipo_QValle = Tipo_Forza(2) Then Csi_Qvalle_max_min = A2_3
                    If Tipo_QValle = Tipo_Forza(3) Then Csi_Qvalle_max_min = A2_5
                    If Tipo_QValle = Tipo_Forza(4) Then Csi_Qvalle_max_min = A2_7
                End If
            End If
            If Comb_Scelta = 3 Then
                Csi_Qvalle_max_min = EQU_5
                If QValle < 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then Csi_Qvalle_max_min = EQU_2
                    If Tipo_QValle = Tipo_Forza(2) Then Csi_Qvalle_max_min = EQU_4
                    If Tipo_QValle = Tipo_Forza(3) Then Csi_Qvalle_max_min = EQU_6
                    If Tipo_QValle = Tipo_Forza(4) Then Csi_Qvalle_max_min = EQU_8
                End If
                If QValle > 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then Csi_Qvalle_max_min = EQU_1
                    If Tipo_QValle = Tipo_Forza(2) Then Csi_Qvalle_max_min = EQU_3
                    If Tipo_QValle = Tipo_Forza(3) Then Csi_Qvalle_max_min = EQU_5
                    If Tipo_QValle = Tipo_Forza(4) Then Csi_Qvalle_max_min = EQU_7
                End If
            End If
            ' Above combination 3 every type uses Csi2_QValle. Only a positive type-3 load is
            ' zeroed.
            If Comb_Scelta > 3 Then
                Csi_Qvalle_max_min = CSI2(3)
                If QValle < 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then Csi_Qvalle_max_min = Csi2_QValle
                    If Tipo_QValle = Tipo_Forza(2) Then Csi_Qvalle_max_min = Csi2_QValle
                    If Tipo_QValle = Tipo_Forza(3) Then Csi_Qvalle_max_min = Csi2_QValle
                    If Tipo_QValle = Tipo_Forza(4) Then Csi_Qvalle_max_min = Csi2_QValle
                End If
                If QValle > 0 Then
                    If Tipo_QValle = Tipo_Forza(1) Then Csi_Qvalle_max_min = Csi2_QValle
                    If Tipo_QValle = Tipo_Forza(2) Then Csi_Qvalle_max_min = Csi2_QValle
                    If Tipo_QValle = Tipo_Forza(3) Then Csi_Qvalle_max_min = 0
                    If Tipo_QValle = Tipo_Forza(4) Then Csi_Qvalle_max_min = Csi2_QValle
                End If
            End If
            ' The vertical seismic coefficient is applied exactly as for the uphill load. A QValle
            ' of exactly zero never reaches here, because of the jump above.
            If Comb_Scelta = 4 Or Comb_Scelta = 6 Then
                If QValle > 0 Then Csi_Qvalle_max_min = Csi_Qvalle_max_min * (1 - kV_GSTAB)
                If QValle < 0 Then Csi_Qvalle_max_min = Csi_Qvalle_max_min * (1 + kV_GSTAB)
            End If
            If Comb_Scelta = 5 Or Comb_Scelta = 7 Then
                If QValle > 0 Then Csi_Qvalle_max_min = Csi_Qvalle_max_min * (1 + kV_GSTAB)
                If QValle < 0 Then Csi_Qvalle_max_min = Csi_Qvalle_max_min * (1 - kV_GSTAB)
            End If

            ' When the factor is zero, the load is printed neither on the base line nor on the
            ' front soil.
            If Csi_Qvalle_max_min <> 0 Then
                Dim dis_max_xmin As Single, dis_max_y As Single
                dis_max_y = Math.Abs(QValle * Csi_Qvalle_max_min) / qmax * (10 / sclx)
                If dis_max_y > 15 / sclx Then dis_max_y = 15 / sclx
                If dis_max_y < 3 / sclx Then dis_max_y = 3 / sclx
                dis_max_xmin = 2 / sclx

                If Considera_Terreno_Anteriore = False Then
                    Dim x1_s As Single, y1_s As Single, x2_s As Single, y2_s As Single

                    x1_s = xmin : y1_s = (0 - xmin * Tan(Alpha_Valle_Base * PI / 180))
                    x2_s = 0 : y2_s = 0
                    Dim num_qsup As Integer
                    num_qsup = Int((x2_s - x1_s) / dis_max_xmin)
                    If num_qsup = 0 Then num_qsup = 1
                    dis_max_xmin = (x2_s - x1_s) / num_qsup
                    For i = 0 To num_qsup
                        x_plot_aux = x1_s + dis_max_xmin * i
                        y_plot_aux = y1_s - dis_max_xmin * i * Tan(Alpha_Valle_Base * PI / 180)
                        xb_plot_aux = x_plot_aux * sclx : yb_plot_aux = y_plot_aux * sclx
                        x_plot_aux = x_plot_aux * sclx : y_plot_aux = (y_plot_aux + dis_max_y) * sclx
                        If QValle < 0 Then
                            point_aux_pointf = New PointF(x_plot_aux, y_plot_aux)
                            x_plot_aux = xb_plot_aux : y_plot_aux = yb_plot_aux
                            xb_plot_aux = point_aux_pointf.X : yb_plot_aux = point_aux_pointf.Y
                        End If
                        e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                    Next i
                    Dim str2_print As String
                    str2_print = Format(Math.Abs(QValle * Csi_Qvalle_max_min), "######0.00")
                    Mid$(str2_print, Len(str2_print) - 2, 1) = "." : str2_print = "qv= " & str2_print & " " & strings_sforzo_GSTAB
                    testo_prn = str2_print : font_prn = "Arial Narrow" : dim_font_prn = 9 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Brown
                    start_x_prn = (x1_s + x2_s) / 2 * sclx : start_y_prn = ((y1_s + y2_s) / 2 + dis_max_y) * sclx
                    start_x_prn = start_x_prn - Len(str2_print) * 1.5 / 2 : start_y_prn = start_y_prn + 5
                    Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
                End If

                If Considera_Terreno_Anteriore = True Then 'SONO SUL TERRENO DA a A FINO A Q sin U
                    Dim x1_s As Single, y1_s As Single, x2_s As Single, y2_s As Single
                    x1_s = Estremo_SX_Strato_Ant_Plot(Numstrati_Ant).X : y1_s = Estremo_SX_Strato_Ant_Plot(Numstrati_Ant).Y
                    x2_s = Estremo_DX_Strato_Ant_Plot(Numstrati_Ant).X : y2_s = Estremo_DX_Strato_Ant_Plot(Numstrati_Ant).Y
                    Dim num_qsup As Integer
                    num_qsup = Int((x2_s - x1_s) / dis_max_xmin)
                    If num_qsup = 0 Then num_qsup = 1
                    dis_max_xmin = (x2_s - x1_s) / num_qsup
                    For i = 0 To num_qsup
                        x_plot_aux = x1_s + dis_max_xmin * i
                        y_plot_aux = y1_s + dis_max_xmin * i * (y2_s - y1_s) / (x2_s - x1_s)
                        xb_plot_aux = x_plot_aux * sclx : yb_plot_aux = y_plot_aux * sclx
                        x_plot_aux = x_plot_aux * sclx : y_plot_aux = (y_plot_aux + dis_max_y) * sclx
                        If QValle < 0 Then
                            point_aux_pointf = New PointF(x_plot_aux, y_plot_aux)
                            x_plot_aux = xb_plot_aux : y_plot_aux = yb_plot_aux
                            xb_plot_aux = point_aux_pointf.X : yb_plot_aux = point_aux_pointf.Y
                        End If
                        e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                    Next i
                    Dim str2_print As String
                    str2_print = Format(Math.Abs(QValle * Csi_Qvalle_max_min), "######0.00")
                    Mid$(str2_print, Len(str2_print) - 2, 1) = "." : str2_print = "qv= " & str2_print & " " & strings_sforzo_GSTAB
                    testo_prn = str2_print : font_prn = "Arial Narrow" : dim_font_prn = 9 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Brown
                    start_x_prn = (x1_s + x2_s) / 2 * sclx : start_y_prn = ((y1_s + y2_s) / 2 + dis_max_y) * sclx
                    start_x_prn = start_x_prn - Len(str2_print) * 1.5 / 2 : start_y_prn = start_y_prn + 5
                    Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
                End If
            End If
        End If

1:

        ' With a two-point wall profile, the dimension lines are skipped.
        If Numnp(1) = 2 Then GoTo 2
        Dim quota As Single
        If Vedi_Quote = 1 Then
            myPen.Color = Drawing.Color.Black : myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid
            myPen.StartCap = Drawing2D.LineCap.ArrowAnchor : myPen.EndCap = Drawing2D.LineCap.ArrowAnchor
            ' The horizontal dimension is the distance between the first two wall vertices,
            ' printed in metres.
            x_plot_aux = X(1, 1) : xb_plot_aux = X(1, 2)
            quota = xb_plot_aux - x_plot_aux
            Dim quota_str As String
            quota_str = Format(quota, "######0.00")
            Mid$(quota_str, Len(quota_str) - 2, 1) = "." : quota_str = quota_str & " m"
            testo_prn = quota_str
            ' The dimension line is drawn at ymin, with arrow caps at both ends.
            x_plot_aux = X(1, 1) * sclx : y_plot_aux = ymin * sclx : xb_plot_aux = X(1, 2) * sclx : yb_plot_aux = ymin * sclx
            e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
            font_prn = "Arial Narrow" : dim_font_prn = 8 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Black
            ' Here x and y are already in mm, so the label offsets are added without scaling.
            start_x_prn = (x_plot_aux + xb_plot_aux) / 2 : start_y_prn = y_plot_aux
            start_x_prn = start_x_prn - Len(quota_str) * 1.5 / 2 : start_y_prn = start_y_prn + 4
            Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)

            myPen.Color = Drawing.Color.Black : myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid
            myPen.StartCap = Drawing2D.LineCap.NoAnchor : myPen.EndCap = Drawing2D.LineCap.NoAnchor
            ' Extension ticks at each vertex run from 3/4 to 5/4 of ymin. For example, ymin = −4 m
            ' gives a tick from −3 to −5 m.
            x_plot_aux = X(1, 1) * sclx : y_plot_aux = 3 * ymin / 4 * sclx : xb_plot_aux = X(1, 1) * sclx : yb_plot_aux = 5 * ymin / 4 * sclx
            e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
            x_plot_aux = X(1, 2) * sclx : y_plot_aux = 3 * ymin / 4 * sclx : xb_plot_aux = X(1, 2) * sclx : yb_plot_aux = 5 * ymin / 4 * sclx
            e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)

            ' The height dimension uses the highest wall vertex, starting from 0, so a profile
            ' entirely below the base gives a zero height.
            Dim ymax_terreno_to_print As Single
            ymax_terreno_to_print = 0
            For i = 1 To Numnp(1)
                If Y(1, i) > ymax_terreno_to_print Then ymax_terreno_to_print = Y(1, i)
            Next i
            myPen.Color = Drawing.Color.Black : myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid
            myPen.StartCap = Drawing2D.LineCap.ArrowAnchor : myPen.EndCap = Drawing2D.LineCap.ArrowAnchor
            ' The vertical dimension stands 10 mm right of xmin, from y = 0 to the highest vertex.
            x_plot_aux = xmin * sclx + 10 : y_plot_aux = 0 * sclx : xb_plot_aux = xmin * sclx + 10 : yb_plot_aux = ymax_terreno_to_print * sclx
            e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
            quota_str = Format(ymax_terreno_to_print, "######0.00")
            Mid$(quota_str, Len(quota_str) - 2, 1) = "." : quota_str = quota_str & " m"
            testo_prn = quota_str
            font_prn = "Arial Narrow" : dim_font_prn = 8 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Black
            ' The label is rotated −90°, so it reads bottom to top. Its start point is pulled 4 mm
            ' left and shifted by half its estimated length.
            start_x_prn = x_plot_aux - 4 'ATTENZIONE RUOTA NEL VERSO NEG
            start_y_prn = (y_plot_aux + yb_plot_aux) / 2
            start_y_prn = start_y_prn - Len(quota_str) * 1.5 / 2
            ' Save and Restore confine the rotation to this one string, so the model transform is
            ' intact for what follows.
            graphicsState = e.Graphics.Save()
            e.Graphics.TranslateTransform(start_x_prn, -start_y_prn)
            e.Graphics.RotateTransform(-90)
            e.Graphics.DrawString(testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, 0, 0)
            e.Graphics.Restore(graphicsState)

            myPen.Color = Drawing.Color.Black : myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid
            myPen.StartCap = Drawing2D.LineCap.NoAnchor : myPen.EndCap = Drawing2D.LineCap.NoAnchor
            ' Ticks 5 mm long on each side mark both ends of the height dimension.
            x_plot_aux = xmin * sclx + 10 - 5 : y_plot_aux = 0 : xb_plot_aux = xmin * sclx + 10 + 5 : yb_plot_aux = 0
            e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
            x_plot_aux = xmin * sclx + 10 - 5 : y_plot_aux = ymax_terreno_to_print * sclx : xb_plot_aux = xmin * sclx + 10 + 5 : yb_plot_aux = ymax_terreno_to_print * sclx
            e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
        End If

2:
        If Vedi_Aree_Terreno = 1 Then
            ' Calcola_Aree_Terreno_su_Ciabatta is called before the loop that reads x_MT, y_MT and
            ' the centroids.
            Calcola_Aree_Terreno_su_Ciabatta()

            myPen.Color = Drawing.Color.DarkOrange : myPen.Width = 0.2 : myPen.DashStyle = Drawing2D.DashStyle.Solid
            myPen.StartCap = Drawing2D.LineCap.NoAnchor : myPen.EndCap = Drawing2D.LineCap.NoAnchor
            ' Each soil area is a quadrilateral. The fourth edge wraps back to point 1.
            For k = 1 To Num_Aree_Terreno
                For i = 1 To 4
                    Dim inx_aux_punti_figura As Integer
                    inx_aux_punti_figura = i + 1 : If i = 4 Then inx_aux_punti_figura = 1
                    x_plot_aux = x_MT(k, i) * sclx : y_plot_aux = y_MT(k, i) * sclx : xb_plot_aux = x_MT(k, inx_aux_punti_figura) * sclx : yb_plot_aux = y_MT(k, inx_aux_punti_figura) * sclx
                    e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                Next i
                testo_prn = Format(k, "##")
                font_prn = "Arial Narrow" : dim_font_prn = 10 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.DarkOrange
                ' The area number is placed on its stored centroid, nudged 1 mm left and 1.5 mm
                ' up.
                start_x_prn = Xg_massa_Terreno(k) * sclx - 1 : start_y_prn = Yg_Massa_Terreno(k) * sclx + 1.5
                Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
            Next k

        End If

        If Vedi_Aree_Terreno = 1 Then
            ' Front-soil areas are added only when front soil is considered and lies on the
            ' foundation.
            If Considera_Terreno_Anteriore = True And Considera_Terreno_Su_Fondazione = True Then
                Calcola_Aree_Terreno_su_Fondazione()
                myPen.Color = Drawing.Color.DarkOrange : myPen.Width = 0.2 : myPen.DashStyle = Drawing2D.DashStyle.Solid
                myPen.StartCap = Drawing2D.LineCap.NoAnchor : myPen.EndCap = Drawing2D.LineCap.NoAnchor
                For k = 1 To Num_Aree_TerrenoA
                    For i = 1 To 4
                        Dim inx_aux_punti_figura As Integer
                        inx_aux_punti_figura = i + 1 : If i = 4 Then inx_aux_punti_figura = 1
                        x_plot_aux = x_MTA(k, i) * sclx : y_plot_aux = y_MTA(k, i) * sclx : xb_plot_aux = x_MTA(k, inx_aux_punti_figura) * sclx : yb_plot_aux = y_MTA(k, inx_aux_punti_figura) * sclx
                        e.Graphics.DrawLine(myPen, x_plot_aux, -y_plot_aux, xb_plot_aux, -yb_plot_aux)
                    Next i
                    ' Front areas continue the numbering after the uphill ones, so the labels
                    ' never repeat.
                    testo_prn = Format(Num_Aree_Terreno + k, "##")
                    font_prn = "Arial Narrow" : dim_font_prn = 10 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.DarkOrange
                    start_x_prn = Xg_massa_TerrenoA(k) * sclx - 1 : start_y_prn = Yg_Massa_TerrenoA(k) * sclx + 1.5
                    Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
                Next k
            End If
        End If

        myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid
        myPen.StartCap = Drawing2D.LineCap.NoAnchor : myPen.EndCap = Drawing2D.LineCap.NoAnchor
        ' Every valid centre of the search grid can show a 1 mm cross, a pale arc, or both,
        ' depending on the two menu checks.
        For i = 0 To Nro_Centri_X - 1
            For j = 0 To Nro_Centri_Y - 1
                If Centro_Valido(i, j) = False Then Continue For
                myPen.Color = Drawing.Color.Gray
                Dim x_centro_disegno_griglia As Single, y_centro_disegno_griglia As Single
                x_centro_disegno_griglia = X_Centro(i, j)
                y_centro_disegno_griglia = Y_Centro(i, j)
                If MenuVediMagliaCentri.Checked = True Then
                    Dim xc_plot_aux As Single, yc_plot_aux As Single
                    xc_plot_aux = x_centro_disegno_griglia * sclx : yc_plot_aux = y_centro_disegno_griglia * sclx
                    ' The cross arms extend 0.5 mm each way from the centre.
                    x_plot_aux = x_centro_disegno_griglia * sclx - 0.5 : y_plot_aux = y_centro_disegno_griglia * sclx - 0.5
                    xb_plot_aux = x_centro_disegno_griglia * sclx + 0.5 : yb_plot_aux = y_centro_disegno_griglia * sclx + 0.5
                    e.Graphics.DrawLine(myPen, x_plot_aux, -yc_plot_aux, xb_plot_aux, -yc_plot_aux)
                    e.Graphics.DrawLine(myPen, xc_plot_aux, -y_plot_aux, xc_plot_aux, -yb_plot_aux)
                End If

                If MenuVediCurve.Checked = True Then
                    myPen.Color = Drawing.Color.LightGray
                    Dim R As Single, xa As Single, ya As Single, xb As Single, yb As Single
                    R = R_Centro(i, j)
                    xa = XA_Centro(i, j) : ya = YA_Centro(i, j)
                    xb = XB_Centro(i, j) : yb = YB_Centro(i, j)
                    Dim xpos_plot_arc As Single, ypos_plot_arc As Single
                    Dim width_of_rect_arc_plot As Single, heigth_of_rect_arc_plot As Single
                    Dim angolo_di_partenza As Single, angolo_di_arco As Single
                    ' The arc's bounding box is the full circle of radius R around the centre. Its
                    ' top-left corner is drawn at negated y.
                    xpos_plot_arc = (x_centro_disegno_griglia - R) * sclx : ypos_plot_arc = (y_centro_disegno_griglia + R) * sclx
                    width_of_rect_arc_plot = 2 * R * sclx : heigth_of_rect_arc_plot = 2 * R * sclx

                    ' DrawArc measures angles clockwise from the page's x axis, so with y flipped,
                    ' positive angles point below the centre. The start angle points at exit point
                    ' B. For example, centre (0, 10) and B (6, 2) give atan(8/6) = 53.13°.
                    angolo_di_partenza = Atan((y_centro_disegno_griglia - yb) / (xb - x_centro_disegno_griglia)) * (180 / PI)
                    ' The sweep ends at entry point A. For example, A (−4, 2) gives atan(4/8) =
                    ' 26.57°, and 26.57 + 90 − 53.13 = 63.43°. The arc then ends at 116.57°, which
                    ' is exactly the direction of A.
                    angolo_di_arco = Atan((x_centro_disegno_griglia - xa) / (y_centro_disegno_griglia - ya)) * (180 / PI) + 90 - angolo_di_partenza
                    e.Graphics.DrawArc(myPen, xpos_plot_arc, -ypos_plot_arc, width_of_rect_arc_plot, heigth_of_rect_arc_plot, angolo_di_partenza, angolo_di_arco)
                End If
            Next j
        Next i

        ' Before a detailed calculation, the summary draws the minimum-Fs circle of every listed
        ' combination, each in its own colour.
        If Calcolato_Gstab = False Then
            For Each item In Collez_Comb

                ' Comb_Scelta is overwritten by each loop entry. After the loop it holds the last
                ' listed combination, not the checked one.
                Comb_Scelta = item
                myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid : myPen.StartCap = Drawing2D.LineCap.NoAnchor : myPen.EndCap = Drawing2D.LineCap.NoAnchor
                myPen.Color = Drawing.Color.Black
                ' Colours depend on the combination number: red for 2 under both standards, green
                ' for 6 or 4, blue for 7 or 5. Anything else stays black.
                If Normativa = "NTC08" Then
                    If Comb_Scelta = 2 Then myPen.Color = Drawing.Color.Red
                    If Comb_Scelta = 6 Then myPen.Color = Drawing.Color.Green
                    If Comb_Scelta = 7 Then myPen.Color = Drawing.Color.Blue
                End If
                If Normativa = "NTC18" Then
                    If Comb_Scelta = 2 Then myPen.Color = Drawing.Color.Red
                    If Comb_Scelta = 4 Then myPen.Color = Drawing.Color.Green
                    If Comb_Scelta = 5 Then myPen.Color = Drawing.Color.Blue
                End If

                ' The minimum-Fs centre is looked up again for the current loop entry, using the
                ' checked method.
                If RB_Fellenius.Checked = True Then
                    i_visu = i_c_min_fellenius(Comb_Scelta)
                    j_visu = j_c_min_fellenius(Comb_Scelta)
                End If
                If RB_Bishop.Checked = True Then
                    i_visu = i_c_min_bishop(Comb_Scelta)
                    j_visu = j_c_min_bishop(Comb_Scelta)
                End If
                If RB_Janbu.Checked = True Then
                    i_visu = i_c_min_janbu(Comb_Scelta)
                    j_visu = j_c_min_janbu(Comb_Scelta)
                End If
                Dim x_centro_disegno_griglia As Single, y_centro_disegno_griglia As Single
                x_centro_disegno_griglia = X_Centro(i_visu, j_visu)
                y_centro_disegno_griglia = Y_Centro(i_visu, j_visu)
                Dim xc_plot_aux_griglia As Single, yc_plot_aux_griglia As Single
                xc_plot_aux_griglia = x_centro_disegno_griglia * sclx : yc_plot_aux_griglia = y_centro_disegno_griglia * sclx
                x_plot_aux = x_centro_disegno_griglia * sclx - 0.5 : y_plot_aux = y_centro_disegno_griglia * sclx - 0.5
                xb_plot_aux = x_centro_disegno_griglia * sclx + 0.5 : yb_plot_aux = y_centro_disegno_griglia * sclx + 0.5
                e.Graphics.DrawLine(myPen, x_plot_aux, -yc_plot_aux_griglia, xb_plot_aux, -yc_plot_aux_griglia)
                e.Graphics.DrawLine(myPen, xc_plot_aux_griglia, -y_plot_aux, xc_plot_aux_griglia, -yb_plot_aux)

                Dim R As Single, xa As Single, ya As Single, xb As Single, yb As Single
                R = R_Centro(i_visu, j_visu)
                xa = XA_Centro(i_visu, j_visu) : ya = YA_Centro(i_visu, j_visu)
                xb = XB_Centro(i_visu, j_visu) : yb = YB_Centro(i_visu, j_visu)

                Dim xpos_plot_arc As Single, ypos_plot_arc As Single
                Dim width_of_rect_arc_plot As Single, heigth_of_rect_arc_plot As Single
                Dim angolo_di_partenza As Single, angolo_di_arco As Single
                xpos_plot_arc = (x_centro_disegno_griglia - R) * sclx : ypos_plot_arc = (y_centro_disegno_griglia + R) * sclx
                width_of_rect_arc_plot = 2 * R * sclx : heigth_of_rect_arc_plot = 2 * R * sclx

                angolo_di_partenza = Atan((y_centro_disegno_griglia - yb) / (xb - x_centro_disegno_griglia)) * (180 / PI)
                angolo_di_arco = Atan((x_centro_disegno_griglia - xa) / (y_centro_disegno_griglia - ya)) * (180 / PI) + 90 - angolo_di_partenza
                e.Graphics.DrawArc(myPen, xpos_plot_arc, -ypos_plot_arc, width_of_rect_arc_plot, heigth_of_rect_arc_plot, angolo_di_partenza, angolo_di_arco)

                ' Two radii from the centre to the circle's end points complete the wedge of the
                ' slip surface.
                xa_plot_aux = x_centro_disegno_griglia * sclx : ya_plot_aux = y_centro_disegno_griglia * sclx
                x_plot_aux = xa * sclx : y_plot_aux = ya * sclx : xb_plot_aux = xb * sclx : yb_plot_aux = yb * sclx
                e.Graphics.DrawLine(myPen, xa_plot_aux, -ya_plot_aux, x_plot_aux, -y_plot_aux)
                e.Graphics.DrawLine(myPen, xa_plot_aux, -ya_plot_aux, xb_plot_aux, -yb_plot_aux)
            Next
        Else 'chi cala min fs su tutte le combinazio(console->caso ATS-Vedi <> di calc.)
            ' Finds whether any grid centre is valid. The inner Exit For leaves only the j loop,
            ' so the flag is tested again to leave the i loop.
            Dim Almeno_Uno_OK As Boolean
            Almeno_Uno_OK = False
            For i = 0 To Nro_Centri_X - 1
                For j = 0 To Nro_Centri_Y - 1
                    If Centro_Valido(i, j) = True Then
                        Almeno_Uno_OK = True
                        Exit For
                    End If
                Next j
                If Almeno_Uno_OK = True Then Exit For
            Next i
            ' With no valid centre there is nothing to show, so the surfaces and slices are
            ' skipped.
            If Almeno_Uno_OK = False Then GoTo 3
            ' The checked combination is read again because the summary loop may have changed
            ' Comb_Scelta. This branch, though, never ran that loop.
            If Comb1.Checked = True Then Comb_Scelta = 1
            If Comb2.Checked = True Then Comb_Scelta = 2
            If Comb3.Checked = True Then Comb_Scelta = 3
            If Comb4.Checked = True Then Comb_Scelta = 4
            If Comb5.Checked = True Then Comb_Scelta = 5
            If Comb6.Checked = True Then Comb_Scelta = 6
            If Comb7.Checked = True Then Comb_Scelta = 7
            ' Vedi_Fellenius, Vedi_Bishop and Vedi_Janbu are form-level flags set from the method
            ' buttons. The slice sections and the tables below read them, so only the checked
            ' method adds output there.
            Vedi_Fellenius = False
            If RB_Fellenius.Checked = True Then
                Vedi_Fellenius = True
                i_visu = i_c_min_fellenius(Comb_Scelta)
                j_visu = j_c_min_fellenius(Comb_Scelta)
                Dim x_centro_disegno_griglia As Single, y_centro_disegno_griglia As Single
                x_centro_disegno_griglia = X_Centro(i_visu, j_visu)
                y_centro_disegno_griglia = Y_Centro(i_visu, j_visu)
                ' Fellenius is drawn in red, Bishop in green and Janbu in blue. Those colours
                ' carry over to the slices and their numbers.
                myPen.Color = Drawing.Color.Red
                myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid : myPen.StartCap = Drawing2D.LineCap.NoAnchor : myPen.EndCap = Drawing2D.LineCap.NoAnchor
                Dim xc_plot_aux_griglia As Single, yc_plot_aux_griglia As Single
                xc_plot_aux_griglia = x_centro_disegno_griglia * sclx : yc_plot_aux_griglia = y_centro_disegno_griglia * sclx
                x_plot_aux = x_centro_disegno_griglia * sclx - 0.5 : y_plot_aux = y_centro_disegno_griglia * sclx - 0.5
                xb_plot_aux = x_centro_disegno_griglia * sclx + 0.5 : yb_plot_aux = y_centro_disegno_griglia * sclx + 0.5
                e.Graphics.DrawLine(myPen, x_plot_aux, -yc_plot_aux_griglia, xb_plot_aux, -yc_plot_aux_griglia)
                e.Graphics.DrawLine(myPen, xc_plot_aux_griglia, -y_plot_aux, xc_plot_aux_griglia, -yb_plot_aux)

                Dim R As Single, xa As Single, ya As Single, xb As Single, yb As Single
                R = R_Centro(i_visu, j_visu)
                xa = XA_Centro(i_visu, j_visu) : ya = YA_Centro(i_visu, j_visu)
                xb = XB_Centro(i_visu, j_visu) : yb = YB_Centro(i_visu, j_visu)
                ' The slip arc is drawn at 0.4 mm to stand out from the 0.1 mm grid arcs.
                myPen.Width = 0.4

                Dim xpos_plot_arc As Single, ypos_plot_arc As Single
                Dim width_of_rect_arc_plot As Single, heigth_of_rect_arc_plot As Single
                Dim angolo_di_partenza As Single, angolo_di_arco As Single
                xpos_plot_arc = (x_centro_disegno_griglia - R) * sclx : ypos_plot_arc = (y_centro_disegno_griglia + R) * sclx
                width_of_rect_arc_plot = 2 * R * sclx : heigth_of_rect_arc_plot = 2 * R * sclx

                angolo_di_partenza = Atan((y_centro_disegno_griglia - yb) / (xb - x_centro_disegno_griglia)) * (180 / PI)
                angolo_di_arco = Atan((x_centro_disegno_griglia - xa) / (y_centro_disegno_griglia - ya)) * (180 / PI) + 90 - angolo_di_partenza
                e.Graphics.DrawArc(myPen, xpos_plot_arc, -ypos_plot_arc, width_of_rect_arc_plot, heigth_of_rect_arc_plot, angolo_di_partenza, angolo_di_arco)
                myPen.Width = 0.1

                xa_plot_aux = x_centro_disegno_griglia * sclx : ya_plot_aux = y_centro_disegno_griglia * sclx
                x_plot_aux = xa * sclx : y_plot_aux = ya * sclx : xb_plot_aux = xb * sclx : yb_plot_aux = yb * sclx
                e.Graphics.DrawLine(myPen, xa_plot_aux, -ya_plot_aux, x_plot_aux, -y_plot_aux)
                e.Graphics.DrawLine(myPen, xa_plot_aux, -ya_plot_aux, xb_plot_aux, -yb_plot_aux)

                ' The Fs line is written in page coordinates. The transform is saved, reset to the
                ' frame origin, and then restored, so the slices still draw in model coordinates
                ' afterwards.
                graphicsState = e.Graphics.Save()
                e.Graphics.ResetTransform()
                e.Graphics.TranslateTransform(-5, -5)
                e.Graphics.TranslateTransform(20, 20) '<-centro margine orig.legenda control-pts-pagina

                Dim str2_print As String
                font_prn = "Arial Narrow" : dim_font_prn = 10 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Black
                start_x_prn = 3 : start_y_prn = 35
                str2_print = Format(FsMin_Fellenius(Comb_Scelta), "#0.000")
                ' The value is left-padded to width 6 before the separator is fixed. For example,
                ' "1,234" becomes " 1,234", and position 3 becomes ".".
                If Len(str2_print) < 6 Then str2_print = StrDup(6 - Len(str2_print), " ") & str2_print
                Mid$(str2_print, Len(str2_print) - 3, 1) = "." '-->Vado sempre a tre cifre decimali
                ' In the demo version the value is replaced by a dash.
                If Versione_DEMO = 1 Then str2_print = " - "
                str2_print = "Fellenius: Fs min = " & str2_print
                Scrivi_Testo(e.Graphics, str2_print, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)
                e.Graphics.Restore(graphicsState)
            End If

            ' Bishop repeats the Fellenius steps with its own centre, colour and minimum. With
            ' more than one flag it would print at the same spot, but the radio buttons allow only
            ' one.
            Vedi_Bishop = False
            If RB_Bishop.Checked = True Then
                Vedi_Bishop = True
                i_visu = i_c_min_bishop(Comb_Scelta)
                j_visu = j_c_min_bishop(Comb_Scelta)
                Dim x_centro_disegno_griglia As Single, y_centro_disegno_griglia As Single
                x_centro_disegno_griglia = X_Centro(i_visu, j_visu)
                y_centro_disegno_griglia = Y_Centro(i_visu, j_visu)
                myPen.Color = Drawing.Color.Green
                myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid : myPen.StartCap = Drawing2D.LineCap.NoAnchor : myPen.EndCap = Drawing2D.LineCap.NoAnchor
                Dim xc_plot_aux_griglia As Single, yc_plot_aux_griglia As Single
                xc_plot_aux_griglia = x_centro_disegno_griglia * sclx : yc_plot_aux_griglia = y_centro_disegno_griglia * sclx
                x_plot_aux = x_centro_disegno_griglia * sclx - 0.5 : y_plot_aux = y_centro_disegno_griglia * sclx - 0.5
                xb_plot_aux = x_centro_disegno_griglia * sclx + 0.5 : yb_plot_aux = y_centro_disegno_griglia * sclx + 0.5
                e.Graphics.DrawLine(myPen, x_plot_aux, -yc_plot_aux_griglia, xb_plot_aux, -yc_plot_aux_griglia)
                e.Graphics.DrawLine(myPen, xc_plot_aux_griglia, -y_plot_aux, xc_plot_aux_griglia, -yb_plot_aux)

                Dim R As Single, xa As Single, ya As Single, xb As Single, yb As Single
                R = R_Centro(i_visu, j_visu)
                xa = XA_Centro(i_visu, j_visu) : ya = YA_Centro(i_visu, j_visu)
                xb = XB_Centro(i_visu, j_visu) : yb = YB_Centro(i_visu, j_visu)
                myPen.Width = 0.4

                Dim xpos_plot_arc As Single, ypos_plot_arc As Single
                Dim width_of_rect_arc_plot As Single, heigth_of_rect_arc_plot As Single
                Dim angolo_di_partenza As Single, angolo_di_arco As Single
                xpos_plot_arc = (x_centro_disegno_griglia - R) * sclx : ypos_plot_arc = (y_centro_disegno_griglia + R) * sclx
                width_of_rect_arc_plot = 2 * R * sclx : heigth_of_rect_arc_plot = 2 * R * sclx

                angolo_di_partenza = Atan((y_centro_disegno_griglia - yb) / (xb - x_centro_disegno_griglia)) * (180 / PI)
                angolo_di_arco = Atan((x_centro_disegno_griglia - xa) / (y_centro_disegno_griglia - ya)) * (180 / PI) + 90 - angolo_di_partenza
                e.Graphics.DrawArc(myPen, xpos_plot_arc, -ypos_plot_arc, width_of_rect_arc_plot, heigth_of_rect_arc_plot, angolo_di_partenza, angolo_di_arco)
                myPen.Width = 0.1

                xa_plot_aux = x_centro_disegno_griglia * sclx : ya_plot_aux = y_centro_disegno_griglia * sclx
                x_plot_aux = xa * sclx : y_plot_aux = ya * sclx : xb_plot_aux = xb * sclx : yb_plot_aux = yb * sclx
                e.Graphics.DrawLine(myPen, xa_plot_aux, -ya_plot_aux, x_plot_aux, -y_plot_aux)
                e.Graphics.DrawLine(myPen, xa_plot_aux, -ya_plot_aux, xb_plot_aux, -yb_plot_aux)

                graphicsState = e.Graphics.Save()
                e.Graphics.ResetTransform()
                e.Graphics.TranslateTransform(-5, -5)
                e.Graphics.TranslateTransform(20, 20) '<-centro margine orig.legenda control-pts-pagina

                Dim str2_print As String
                font_prn = "Arial Narrow" : dim_font_prn = 10 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Black
                start_x_prn = 3 : start_y_prn = 35
                str2_print = Format(FsMin_Bishop(Comb_Scelta), "#0.000")
                If Len(str2_print) < 6 Then str2_print = StrDup(6 - Len(str2_print), " ") & str2_print
                Mid$(str2_print, Len(str2_print) - 3, 1) = "." '-->Vado sempre a tre cifre decimali
                If Versione_DEMO = 1 Then str2_print = " - "
                str2_print = "Bishop: Fs min = " & str2_print
                Scrivi_Testo(e.Graphics, str2_print, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)
                e.Graphics.Restore(graphicsState)
            End If

            ' Janbu follows the same steps in blue, reading its own centre indices and minimum.
            Vedi_Janbu = False
            If RB_Janbu.Checked = True Then
                Vedi_Janbu = True
                i_visu = i_c_min_janbu(Comb_Scelta)
                j_visu = j_c_min_janbu(Comb_Scelta)
                Dim x_centro_disegno_griglia As Single, y_centro_disegno_griglia As Single
                x_centro_disegno_griglia = X_Centro(i_visu, j_visu)
                y_centro_disegno_griglia = Y_Centro(i_visu, j_visu)
                myPen.Color = Drawing.Color.Blue
                myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid : myPen.StartCap = Drawing2D.LineCap.NoAnchor : myPen.EndCap = Drawing2D.LineCap.NoAnchor
                Dim xc_plot_aux_griglia As Single, yc_plot_aux_griglia As Single
                xc_plot_aux_griglia = x_centro_disegno_griglia * sclx : yc_plot_aux_griglia = y_centro_disegno_griglia * sclx
                x_plot_aux = x_centro_disegno_griglia * sclx - 0.5 : y_plot_aux = y_centro_disegno_griglia * sclx - 0.5
                xb_plot_aux = x_centro_disegno_griglia * sclx + 0.5 : yb_plot_aux = y_centro_disegno_griglia * sclx + 0.5
                e.Graphics.DrawLine(myPen, x_plot_aux, -yc_plot_aux_griglia, xb_plot_aux, -yc_plot_aux_griglia)
                e.Graphics.DrawLine(myPen, xc_plot_aux_griglia, -y_plot_aux, xc_plot_aux_griglia, -yb_plot_aux)

                Dim R As Single, xa As Single, ya As Single, xb As Single, yb As Single
                R = R_Centro(i_visu, j_visu)
                xa = XA_Centro(i_visu, j_visu) : ya = YA_Centro(i_visu, j_visu)
                xb = XB_Centro(i_visu, j_visu) : yb = YB_Centro(i_visu, j_visu)
                myPen.Width = 0.4

                Dim xpos_plot_arc As Single, ypos_plot_arc As Single
                Dim width_of_rect_arc_plot As Single, heigth_of_rect_arc_plot As Single
                Dim angolo_di_partenza As Single, angolo_di_arco As Single
                xpos_plot_arc = (x_centro_disegno_griglia - R) * sclx : ypos_plot_arc = (y_centro_disegno_griglia + R) * sclx
                width_of_rect_arc_plot = 2 * R * sclx : heigth_of_rect_arc_plot = 2 * R * sclx

                angolo_di_partenza = Atan((y_centro_disegno_griglia - yb) / (xb - x_centro_disegno_griglia)) * (180 / PI)
                angolo_di_arco = Atan((x_centro_disegno_griglia - xa) / (y_centro_disegno_griglia - ya)) * (180 / PI) + 90 - angolo_di_partenza
                e.Graphics.DrawArc(myPen, xpos_plot_arc, -ypos_plot_arc, width_of_rect_arc_plot, heigth_of_rect_arc_plot, angolo_di_partenza, angolo_di_arco)
                myPen.Width = 0.1

                xa_plot_aux = x_centro_disegno_griglia * sclx : ya_plot_aux = y_centro_disegno_griglia * sclx
                x_plot_aux = xa * sclx : y_plot_aux = ya * sclx : xb_plot_aux = xb * sclx : yb_plot_aux = yb * sclx
                e.Graphics.DrawLine(myPen, xa_plot_aux, -ya_plot_aux, x_plot_aux, -y_plot_aux)
                e.Graphics.DrawLine(myPen, xa_plot_aux, -ya_plot_aux, xb_plot_aux, -yb_plot_aux)

                graphicsState = e.Graphics.Save()
                e.Graphics.ResetTransform()
                e.Graphics.TranslateTransform(-5, -5)
                e.Graphics.TranslateTransform(20, 20) '<-centro margine orig.legenda control-pts-pagina

                Dim str2_print As String
                font_prn = "Arial Narrow" : dim_font_prn = 10 : stl_font_prn = FontStyle.Regular : colore_font_prn = Brushes.Black
                start_x_prn = 3 : start_y_prn = 35
                str2_print = Format(FsMin_Janbu(Comb_Scelta), "#0.000")
                If Len(str2_print) < 6 Then str2_print = StrDup(6 - Len(str2_print), " ") & str2_print
                Mid$(str2_print, Len(str2_print) - 3, 1) = "." '-->Vado sempre a tre cifre decimali
                If Versione_DEMO = 1 Then str2_print = " - "
                str2_print = "Janbu: Fs min = " & str2_print
                Scrivi_Testo(e.Graphics, str2_print, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)
                e.Graphics.Restore(graphicsState)
            End If

            ' Slice boundaries are drawn for the centre of the checked method. A later flag
            ' overrides an earlier one.
            If MenuVediConci.Checked = True Then
                If Vedi_Fellenius = True Then
                    i_visu = i_c_min_fellenius(Comb_Scelta)
                    j_visu = j_c_min_fellenius(Comb_Scelta)
                    myPen.Color = Drawing.Color.Red
                    myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid : myPen.StartCap = Drawing2D.LineCap.NoAnchor : myPen.EndCap = Drawing2D.LineCap.NoAnchor
                End If
                If Vedi_Bishop = True Then
                    i_visu = i_c_min_bishop(Comb_Scelta)
                    j_visu = j_c_min_bishop(Comb_Scelta)
                    myPen.Color = Drawing.Color.Green
                    myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid : myPen.StartCap = Drawing2D.LineCap.NoAnchor : myPen.EndCap = Drawing2D.LineCap.NoAnchor
                End If
                If Vedi_Janbu = True Then
                    i_visu = i_c_min_janbu(Comb_Scelta)
                    j_visu = j_c_min_janbu(Comb_Scelta)
                    myPen.Color = Drawing.Color.Blue
                    myPen.Width = 0.1 : myPen.DashStyle = Drawing2D.DashStyle.Solid : myPen.StartCap = Drawing2D.LineCap.NoAnchor : myPen.EndCap = Drawing2D.LineCap.NoAnchor
                End If

                Dim y01, y02, x0 As Single
                ' NCONCI slices have NCONCI + 1 boundaries, indexed 0 to NCONCI. Each is a
                ' vertical segment between its two stored heights.
                For k = 0 To NCONCI(i_visu, j_visu)
                    x0 = XCONCI(i_visu, j_visu, k) * sclx
                    y01 = Y1CONCI(i_visu, j_visu, k) * sclx
                    y02 = Y2CONCI(i_visu, j_visu, k) * sclx
                    e.Graphics.DrawLine(myPen, x0, -y01, x0, -y02)
                Next k
            End If

            If MenuVediNriConci.Checked = True Then
                '-->INSERISCO IL NUMERO DEL CONCIO
                font_prn = "Arial Narrow" : dim_font_prn = 8 : stl_font_prn = FontStyle.Regular
                If Vedi_Fellenius = True Then
                    i_visu = i_c_min_fellenius(Comb_Scelta)
                    j_visu = j_c_min_fellenius(Comb_Scelta)
                    colore_font_prn = Brushes.Red
                End If
                If Vedi_Bishop = True Then
                    i_visu = i_c_min_bishop(Comb_Scelta)
                    j_visu = j_c_min_bishop(Comb_Scelta)
                    colore_font_prn = Brushes.Green
                End If
                If Vedi_Janbu = True Then
                    i_visu = i_c_min_janbu(Comb_Scelta)
                    j_visu = j_c_min_janbu(Comb_Scelta)
                    colore_font_prn = Brushes.Blue
                End If

                Dim start_y1c, start_y2c As Single
                Dim start_y1s, start_y2s As Single
                ' Slice k lies between boundaries k−1 and k, so its number is centred between
                ' them.
                For k = 1 To NCONCI(i_visu, j_visu)
                    start_x_prn = (XCONCI(i_visu, j_visu, k - 1) + XCONCI(i_visu, j_visu, k)) / 2
                    'PER OGNI TRATTO DEL CONCIO CONSIDERO FINO AL SUPERIORE
                    start_y1s = Y1s_Tratto(i_visu, j_visu, k, Ntratti_Concio(i_visu, j_visu, k))
                    start_y2s = Y2s_Tratto(i_visu, j_visu, k, Ntratti_Concio(i_visu, j_visu, k))
                    start_y1c = Y1i_Tratto(i_visu, j_visu, k, 1)
                    start_y2c = Y2i_Tratto(i_visu, j_visu, k, 1)
                    start_y_prn = (start_y1c + start_y1s + start_y2c + start_y2s) / 4

                    testo_prn = Format(k, "##")
                    ' The number is shifted left by about half its width: 1, 1.5 or 2 mm for one
                    ' to three digits.
                    If Len(testo_prn) = 1 Then start_x_prn = start_x_prn * sclx - 1
                    If Len(testo_prn) = 2 Then start_x_prn = start_x_prn * sclx - 1.5
                    If Len(testo_prn) = 3 Then start_x_prn = start_x_prn * sclx - 2

                    ' The y is scaled and raised 2 mm, then negated when passed, as for every
                    ' other section label.
                    start_y_prn = start_y_prn * sclx + 2
                    Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, -start_y_prn)
                Next k

            End If
        End If
3:
        '-->> SCRITTE SUL GRAFICO 2 <<--
        If Primo_Calcolo_Gstab = False Then Exit Sub

        ' On the summary page, a colour key for the listed combinations is written in page
        ' coordinates. Its origin is 15 mm right and 40 mm down.
        If Calcolato_Gstab = False Then
            e.Graphics.ResetTransform()
            e.Graphics.TranslateTransform(-5, -5)
            e.Graphics.TranslateTransform(20, 45) '<-centro margine orig.legenda control-pts-pagina
            font_prn = "Arial Narrow" : dim_font_prn = 8 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Black
            ' The key starts at x = 110 mm of that origin, and each combination line goes 3 mm
            ' lower.
            start_x_prn = 110 : start_y_prn = 1
            testo_prn = "(Superfici con Fs min)"
            'Scrivo il titolo della verifica
            Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)
            start_y_prn = start_y_prn + 1

            ' Each line uses the same colour rule as the summary circles, so the key matches them.
            For Each item In Collez_Comb
                Comb_Scelta = item
                start_y_prn = start_y_prn + 3
                colore_font_prn = Brushes.Black
                testo_prn = "Comb. n." & Format(Comb_Scelta, "##") & ": " & Comb_Description(Comb_Scelta)
                If Normativa = "NTC08" Then
                    If Comb_Scelta = 2 Then colore_font_prn = Brushes.Red
                    If Comb_Scelta = 6 Then colore_font_prn = Brushes.Green
                    If Comb_Scelta = 7 Then colore_font_prn = Brushes.Blue
                End If
                If Normativa = "NTC18" Then
                    If Comb_Scelta = 2 Then colore_font_prn = Brushes.Red
                    If Comb_Scelta = 4 Then colore_font_prn = Brushes.Green
                    If Comb_Scelta = 5 Then colore_font_prn = Brushes.Blue
                End If
                Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)
            Next
        End If

        e.Graphics.ResetTransform()
        e.Graphics.TranslateTransform(-5, -5)
        ' The tables use an origin 15 mm right and 165 mm down, just under the rule at 150 mm.
        e.Graphics.TranslateTransform(20, 170) '<-centro margine orig.legenda control-pts-pagina
        font_prn = "Arial Narrow" : dim_font_prn = 10 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.DarkBlue
        start_x_prn = 3 : start_y_prn = 1
        If Calcolato_Gstab = False Then
            testo_prn = "TABELLA DI SINTESI DELLE VERIFICHE (Metodo di " & metodo_combo_checked & " )"
        End If
        If Calcolato_Gstab = True Then
            testo_prn = "DETTAGLI CALCOLO FATTORE DI SICUREZZA (Metodo di " & metodo_combo_checked & " )"
        End If
        'Scrivo il titolo della verifica
        Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)

        Dim parola_prn As String
        ' The summary table is built as one string with CR/LF line ends and drawn at the end in
        ' one call.
        If Calcolato_Gstab = False Then
            'Inizio a scrivere la stringa
            testo_prn = ""
            testo_prn = testo_prn & "  CARATTERISTICHE DELLE SUPERFICI DI SCIVOLAMENTO e RELATIVI FATTORI DI SICUREZZA  " & vbCrLf
            testo_prn = testo_prn & "===================================================================================" & vbCrLf
            testo_prn = testo_prn & "Legenda:" & vbCrLf
            testo_prn = testo_prn & " i,j   = indici numerazione centri" & vbCrLf
            testo_prn = testo_prn & " Xc,Yc = Coordinate del centro" & vbCrLf
            ' The legend gets one line per listed combination. The columns below follow the same
            ' order.
            For Each item In Collez_Comb
                Comb_Scelta = item
                testo_prn = testo_prn & " Fs(C" & Comb_Scelta.ToString & ")= Fattore di Sicurezza per Combinazione " & Comb_Scelta.ToString & ": " & Comb_Description(Comb_Scelta) & vbCrLf
            Next
            testo_prn = testo_prn & vbCrLf
            ' The header adds a column per combination. The 9-character width of "   Fs(Cn)"
            ' matches the values padded to 9 below.
            testo_prn = testo_prn & "Centro      Xc       Yc     Raggio"
            For Each item In Collez_Comb
                Comb_Scelta = item
                testo_prn = testo_prn & "   Fs(C" & Comb_Scelta.ToString & ")"
            Next
            testo_prn = testo_prn & vbCrLf
            testo_prn = testo_prn & " i   j      [m]      [m]      [m] "
            For Each item In Collez_Comb
                Comb_Scelta = item
                testo_prn = testo_prn & "     [-] "
            Next
            testo_prn = testo_prn & vbCrLf
            testo_prn = testo_prn & "----------------------------------"
            For Each item In Collez_Comb
                Comb_Scelta = item
                testo_prn = testo_prn & "---------"
            Next
            testo_prn = testo_prn & vbCrLf
            ' Caps how many centre rows are printed, so the table fits in its space on the page.
            Dim NroRighe_Riportate_Centri As Integer
            NroRighe_Riportate_Centri = 0
            ' The form-level Nro_Tot_Centri is recomputed here as the full grid size, invalid
            ' centres included.
            Nro_Tot_Centri = Nro_Centri_X * Nro_Centri_Y
            For i = 0 To Nro_Centri_X - 1
                For j = 0 To Nro_Centri_Y - 1
                    If Centro_Valido(i, j) = False Then Continue For
                    ' Showing only the standard combinations with more than 15 centres stops at 13
                    ' rows. Showing all with more than 11 centres stops at 9. Exit For leaves only
                    ' the j loop, but the counter stays over the cap, so every later valid centre
                    ' is skipped too.
                    If Vedi_TUTTE_Comb_GSTAB = False Then
                        If Nro_Tot_Centri > 15 Then
                            NroRighe_Riportate_Centri = NroRighe_Riportate_Centri + 1
                            If NroRighe_Riportate_Centri > 13 Then Exit For
                        End If
                    End If
                    If Vedi_TUTTE_Comb_GSTAB = True Then
                        If Nro_Tot_Centri > 11 Then
                            NroRighe_Riportate_Centri = NroRighe_Riportate_Centri + 1
                            If NroRighe_Riportate_Centri > 9 Then Exit For
                        End If
                    End If
                    ' Row indices are printed 1-based with two digits. For example, i = 0 and j =
                    ' 4 give "01  05".
                    testo_prn = testo_prn & Format(i + 1, "00")
                    testo_prn = testo_prn & Format(j + 1, "  00")
                    parola_prn = Format(X_Centro(i, j), "#####0.00")
                    ' Coordinates are right-aligned in 9 characters before the dot is forced, so
                    ' the columns line up.
                    If Len(parola_prn) < 9 Then parola_prn = StrDup(9 - Len(parola_prn), " ") & parola_prn
                    Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                    testo_prn = testo_prn & parola_prn
                    parola_prn = Format(Y_Centro(i, j), "#####0.00")
                    If Len(parola_prn) < 9 Then parola_prn = StrDup(9 - Len(parola_prn), " ") & parola_prn
                    Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                    testo_prn = testo_prn & parola_prn
                    parola_prn = Format(R_Centro(i, j), "#####0.00")
                    If Len(parola_prn) < 9 Then parola_prn = StrDup(9 - Len(parola_prn), " ") & parola_prn
                    Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                    testo_prn = testo_prn & parola_prn
                    ' Each combination's value is taken for whichever method flags are set. Those
                    ' flags are set only on the calculated path of this handler; here they keep
                    ' their earlier values.
                    For Each item In Collez_Comb
                        Comb_Scelta = item
                        If Vedi_Fellenius = True Then
                            parola_prn = Format(FS_Fellenius(i, j, Comb_Scelta), "####0.000")
                            If Len(parola_prn) < 9 Then parola_prn = StrDup(9 - Len(parola_prn), " ") & parola_prn
                            Mid$(parola_prn, Len(parola_prn) - 3, 1) = "." '-->Vado sempre a tre cifre decimali
                            If Versione_DEMO = 1 Then parola_prn = "       - "
                            testo_prn = testo_prn & parola_prn
                        End If
                        If Vedi_Bishop = True Then
                            parola_prn = Format(FS_Bishop(i, j, Comb_Scelta), "####0.000")
                            If Len(parola_prn) < 9 Then parola_prn = StrDup(9 - Len(parola_prn), " ") & parola_prn
                            Mid$(parola_prn, Len(parola_prn) - 3, 1) = "." '-->Vado sempre a tre cifre decimali
                            If Versione_DEMO = 1 Then parola_prn = "       - "
                            testo_prn = testo_prn & parola_prn
                        End If
                        If Vedi_Janbu = True Then
                            parola_prn = Format(FS_Janbu(i, j, Comb_Scelta), "####0.000")
                            If Len(parola_prn) < 9 Then parola_prn = StrDup(9 - Len(parola_prn), " ") & parola_prn
                            Mid$(parola_prn, Len(parola_prn) - 3, 1) = "." '-->Vado sempre a tre cifre decimali
                            If Versione_DEMO = 1 Then parola_prn = "       - "
                            testo_prn = testo_prn & parola_prn
                        End If
                    Next
                    testo_prn = testo_prn & vbCrLf
                Next j
            Next i
            ' Two rows of dots mark the cut-off when the grid is larger than 15 centres.
            If Nro_Tot_Centri > 15 Then
                testo_prn = testo_prn & "................ " & vbCrLf
                testo_prn = testo_prn & "................ " & vbCrLf
            End If
            testo_prn = testo_prn & "----------------------------------"
            For Each item In Collez_Comb
                Comb_Scelta = item
                testo_prn = testo_prn & "---------"
            Next
            testo_prn = testo_prn & vbCrLf
            ' The last rows repeat, per combination, the minimum over the grid and a pass mark.
            testo_prn = testo_prn & "Fs min                           "
            For Each item In Collez_Comb
                Comb_Scelta = item
                If Vedi_Fellenius = True Then
                    parola_prn = Format(FsMin_Fellenius(Comb_Scelta), "####0.000")
                    If Len(parola_prn) < 9 Then parola_prn = StrDup(9 - Len(parola_prn), " ") & parola_prn
                    Mid$(parola_prn, Len(parola_prn) - 3, 1) = "." '-->Vado sempre a tre cifre decimali
                    If Versione_DEMO = 1 Then parola_prn = "       - "
                    testo_prn = testo_prn & parola_prn
                End If
                If Vedi_Bishop = True Then
                    parola_prn = Format(FsMin_Bishop(Comb_Scelta), "####0.000")
                    If Len(parola_prn) < 9 Then parola_prn = StrDup(9 - Len(parola_prn), " ") & parola_prn
                    Mid$(parola_prn, Len(parola_prn) - 3, 1) = "." '-->Vado sempre a tre cifre decimali
                    If Versione_DEMO = 1 Then parola_prn = "       - "
                    testo_prn = testo_prn & parola_prn
                End If
                If Vedi_Janbu = True Then
                    parola_prn = Format(FsMin_Janbu(Comb_Scelta), "####0.000")
                    If Len(parola_prn) < 9 Then parola_prn = StrDup(9 - Len(parola_prn), " ") & parola_prn
                    Mid$(parola_prn, Len(parola_prn) - 3, 1) = "." '-->Vado sempre a tre cifre decimali
                    If Versione_DEMO = 1 Then parola_prn = "       - "
                    testo_prn = testo_prn & parola_prn
                End If
            Next
            testo_prn = testo_prn & vbCrLf
            testo_prn = testo_prn & "Verifiche:                       "
            ' In the demo version the pass marks are replaced by three fixed dashes, whatever the
            ' number of columns.
            If Versione_DEMO = 1 Then
                testo_prn = testo_prn & "       -        -        - "
            Else
                For Each item In Collez_Comb
                    Comb_Scelta = item
                    If Vedi_Fellenius = True Then
                        ' The check passes when the minimum equals or exceeds the required factor
                        ' Fs_Gstab.
                        If FsMin_Fellenius(Comb_Scelta) >= Fs_Gstab Then
                            testo_prn = testo_prn & "      ok!"
                        Else
                            testo_prn = testo_prn & "      NV!"
                        End If
                    End If
                    If Vedi_Bishop = True Then
                        If FsMin_Bishop(Comb_Scelta) >= Fs_Gstab Then
                            testo_prn = testo_prn & "      ok!"
                        Else
                            testo_prn = testo_prn & "      NV!"
                        End If
                    End If
                    If Vedi_Janbu = True Then
                        If FsMin_Janbu(Comb_Scelta) >= Fs_Gstab Then
                            testo_prn = testo_prn & "      ok!"
                        Else
                            testo_prn = testo_prn & "      NV!"
                        End If
                    End If
                Next
            End If

            testo_prn = testo_prn & vbCrLf
            testo_prn = testo_prn & "----------------------------------"
            For Each item In Collez_Comb
                Comb_Scelta = item
                testo_prn = testo_prn & "---------"
            Next
            testo_prn = testo_prn & vbCrLf

            ' The required factor is printed with two decimals, followed by a reference label for
            ' the active standard.
            parola_prn = Format(Fs_Gstab, "0.00")
            Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
            If Normativa = "NTC08" Then
                parola_prn = "Coeff. parz.     R = " & parola_prn
                parola_prn = parola_prn & " (NTC08-Tab.6.8.I)"
            End If
            If Normativa = "NTC18" Then
                parola_prn = "Coeff. parz.     R = " & parola_prn
                parola_prn = parola_prn & " (NTC18-Tab.6.8.I)"
            End If
            testo_prn = testo_prn & parola_prn & vbCrLf

            ' Courier New is fixed-width, so the space padding keeps the columns aligned.
            font_prn = "Courier New" : dim_font_prn = 8 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Black
            ' start_y is −8 and is negated when applied, so the table starts 8 mm below the
            ' tables' origin. Save and Restore keep the transform at that origin.
            start_x_prn = 10 : start_y_prn = -8
            graphicsState = e.Graphics.Save()
            e.Graphics.TranslateTransform(start_x_prn, -start_y_prn)
            e.Graphics.DrawString(testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, 0, 0)
            e.Graphics.Restore(graphicsState)
        End If

        If Calcolato_Gstab = True Then
            font_prn = "Courier New" : dim_font_prn = 8 : stl_font_prn = FontStyle.Bold : colore_font_prn = Brushes.Black
            ' The detail text is passed with a positive y, unlike the section labels, which pass a
            ' negated one.
            start_x_prn = 10 : start_y_prn = 12
            If Vedi_Fellenius = True Then
                ' Neither returned string is used, since testo_prn is cleared before it is read.
                ' The calls come right before the sums that read Mrib_1 to Mrib_4 and Mstab_1 to
                ' Mstab_4 for this centre and combination.
                testo_prn = Scrivi_MRIB(i_c_min_fellenius(Comb_Scelta), j_c_min_fellenius(Comb_Scelta), Comb_Scelta)
                testo_prn = Scrivi_MSTAB_FELLENIUS(i_c_min_fellenius(Comb_Scelta), j_c_min_fellenius(Comb_Scelta), Comb_Scelta)
                ' The totals go into form-level fields Mrib_Somma and Mstab_Somma.
                Mrib_Somma = Mrib_1 + Mrib_2 + Mrib_3 + Mrib_4
                Mstab_Somma = Mstab_1 + Mstab_2 + Mstab_3 + Mstab_4

                testo_prn = ""
                testo_prn = testo_prn & "MOMENTO RIBALTANTE TOTALE (Rispetto al centro curva):" & vbCrLf
                testo_prn = testo_prn & "============================================================" & vbCrLf
                ' Each component is right-aligned to 16 characters, so the figures line up under
                ' the dotted labels.
                parola_prn = Format(Mrib_1, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " PESI PROPRI DEI CONCI ....................." & parola_prn & vbCrLf
                parola_prn = Format(Mrib_2, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " SOVRACCARICO SULLA SUPERFICIE ............." & parola_prn & vbCrLf
                parola_prn = Format(Mrib_3, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " P.P. MURO, TERRENO E SOVRACC. SU MURO ....." & parola_prn & vbCrLf
                parola_prn = Format(Mrib_4, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " FORZE E COPPIE ESTERNE ...................." & parola_prn & vbCrLf
                testo_prn = testo_prn & "------------------------------------------------------------" & vbCrLf
                parola_prn = Format(Mrib_Somma, "##########0.00")
                If Len(parola_prn) < 14 Then parola_prn = StrDup(14 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "           -  "
                ' The total is padded to 14 characters to fit behind "M_Rib =".
                testo_prn = testo_prn & " MOMENTO RIBALTANTE TOTALE:            M_Rib =" & parola_prn
                ' Only Units 1 to 3 append a unit and a line end here.
                If Units = 3 Then testo_prn = testo_prn & " kNm" & vbCrLf
                If Units = 2 Then testo_prn = testo_prn & " kgm" & vbCrLf
                If Units = 1 Then testo_prn = testo_prn & " tm" & vbCrLf
                testo_prn = testo_prn & vbCrLf
                testo_prn = testo_prn & vbCrLf
                testo_prn = testo_prn & "MOMENTO STABILIZZANTE TOTALE (Rispetto al centro curva):" & vbCrLf
                testo_prn = testo_prn & "============================================================" & vbCrLf
                parola_prn = Format(Mstab_1, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " ATTR. e COES. LUNGO LA SUP. DI SCIVOL. ...." & parola_prn & vbCrLf
                parola_prn = Format(Mstab_2, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " FORZE E COPPIE ESTERNE ...................." & parola_prn & vbCrLf
                parola_prn = Format(Mstab_3, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " RESISTENZA PALI DI FONDAZIONE ............." & parola_prn & vbCrLf
                parola_prn = Format(Mstab_4, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " RESISTENZA TIRANTI DI ANCORAGGIO .........." & parola_prn & vbCrLf
                testo_prn = testo_prn & "------------------------------------------------------------" & vbCrLf
                parola_prn = Format(Mstab_Somma, "##########0.00")
                If Len(parola_prn) < 14 Then parola_prn = StrDup(14 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "           -  "
                testo_prn = testo_prn & " MOMENTO STABILIZZANTE TOTALE:        M_Stab =" & parola_prn
                If Units = 3 Then testo_prn = testo_prn & " kNm" & vbCrLf
                If Units = 2 Then testo_prn = testo_prn & " kgm" & vbCrLf
                If Units = 1 Then testo_prn = testo_prn & " tm" & vbCrLf
                testo_prn = testo_prn & vbCrLf
                testo_prn = testo_prn & vbCrLf
                testo_prn = testo_prn & "VERIFICA:" & vbCrLf
                testo_prn = testo_prn & "============================================================" & vbCrLf
                parola_prn = Format(Mrib_Somma, "#######0.00")
                If Len(parola_prn) < 11 Then parola_prn = StrDup(11 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "        -  "
                testo_prn = testo_prn & " Azione:                      M_rib              " & parola_prn & vbCrLf
                parola_prn = Format(Mstab_Somma, "#######0.00")
                If Len(parola_prn) < 11 Then parola_prn = StrDup(11 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "        -  "
                testo_prn = testo_prn & " Resistenza:                  M_stab             " & parola_prn & vbCrLf
                parola_prn = Format(Fs_Gstab, "#######0.00")
                If Len(parola_prn) < 11 Then parola_prn = StrDup(11 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Normativa = "NTC08" Then testo_prn = testo_prn & " Coeffic. parziale:           R                  " & parola_prn & " (NTC08 - Tab.6.8.I)" & vbCrLf
                If Normativa = "NTC18" Then testo_prn = testo_prn & " Coeffic. parziale:           R                  " & parola_prn & " (NTC18 - Tab.6.8.I)" & vbCrLf
                ' The printed Fs is the stored minimum for the combination. The ok verdict below
                ' is decided from the ratio of the two totals just listed.
                parola_prn = Format(FsMin_Fellenius(Comb_Scelta), "#######0.000")
                If Len(parola_prn) < 12 Then parola_prn = StrDup(12 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 3, 1) = "." '-->Vado sempre a tre cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "        -  "
                testo_prn = testo_prn & " Verifica:                    Fs = M_Stab / M_Rib" & parola_prn
                If Versione_DEMO = 1 Then
                    testo_prn = testo_prn & vbCrLf
                Else
                    ' The totals pass when their ratio equals or exceeds Fs_Gstab.
                    If Mstab_Somma / Mrib_Somma >= Fs_Gstab Then
                        testo_prn = testo_prn & " ---> ok!" & vbCrLf
                    Else
                        testo_prn = testo_prn & " ---> NON Verificato!" & vbCrLf
                    End If
                End If
                testo_prn = testo_prn & "------------------------------------------------------------" & vbCrLf
                Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)
            End If
            If Vedi_Bishop = True Then
                ' Bishop uses the same detail layout and Scrivi_MRIB call, with its own
                ' stabilising routine and minimum.
                testo_prn = Scrivi_MRIB(i_c_min_bishop(Comb_Scelta), j_c_min_bishop(Comb_Scelta), Comb_Scelta)
                testo_prn = Scrivi_MSTAB_BISHOP(i_c_min_bishop(Comb_Scelta), j_c_min_bishop(Comb_Scelta), Comb_Scelta)
                Mrib_Somma = Mrib_1 + Mrib_2 + Mrib_3 + Mrib_4
                Mstab_Somma = Mstab_1 + Mstab_2 + Mstab_3 + Mstab_4

                testo_prn = ""
                testo_prn = testo_prn & "MOMENTO RIBALTANTE TOTALE (Rispetto al centro curva):" & vbCrLf
                testo_prn = testo_prn & "============================================================" & vbCrLf
                parola_prn = Format(Mrib_1, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " PESI PROPRI DEI CONCI ....................." & parola_prn & vbCrLf
                parola_prn = Format(Mrib_2, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " SOVRACCARICO SULLA SUPERFICIE ............." & parola_prn & vbCrLf
                parola_prn = Format(Mrib_3, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " P.P. MURO, TERRENO E SOVRACC. SU MURO ....." & parola_prn & vbCrLf
                parola_prn = Format(Mrib_4, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " FORZE E COPPIE ESTERNE ...................." & parola_prn & vbCrLf
                testo_prn = testo_prn & "------------------------------------------------------------" & vbCrLf
                parola_prn = Format(Mrib_Somma, "##########0.00")
                If Len(parola_prn) < 14 Then parola_prn = StrDup(14 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "           -  "
                testo_prn = testo_prn & " MOMENTO RIBALTANTE TOTALE:            M_Rib =" & parola_prn
                If Units = 3 Then testo_prn = testo_prn & " kNm" & vbCrLf
                If Units = 2 Then testo_prn = testo_prn & " kgm" & vbCrLf
                If Units = 1 Then testo_prn = testo_prn & " tm" & vbCrLf
                testo_prn = testo_prn & vbCrLf
                testo_prn = testo_prn & vbCrLf
                testo_prn = testo_prn & "MOMENTO STABILIZZANTE TOTALE (Rispetto al centro curva):" & vbCrLf
                testo_prn = testo_prn & "============================================================" & vbCrLf
                parola_prn = Format(Mstab_1, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " ATTR. e COES. LUNGO LA SUP. DI SCIVOL. ...." & parola_prn & vbCrLf
                parola_prn = Format(Mstab_2, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " FORZE E COPPIE ESTERNE ...................." & parola_prn & vbCrLf
                parola_prn = Format(Mstab_3, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " RESISTENZA PALI DI FONDAZIONE ............." & parola_prn & vbCrLf
                parola_prn = Format(Mstab_4, "############0.00")
                If Len(parola_prn) < 16 Then parola_prn = StrDup(16 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "             -  "
                testo_prn = testo_prn & " RESISTENZA TIRANTI DI ANCORAGGIO .........." & parola_prn & vbCrLf
                testo_prn = testo_prn & "------------------------------------------------------------" & vbCrLf
                parola_prn = Format(Mstab_Somma, "##########0.00")
                If Len(parola_prn) < 14 Then parola_prn = StrDup(14 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "           -  "
                testo_prn = testo_prn & " MOMENTO STABILIZZANTE TOTALE:        M_Stab =" & parola_prn
                If Units = 3 Then testo_prn = testo_prn & " kNm" & vbCrLf
                If Units = 2 Then testo_prn = testo_prn & " kgm" & vbCrLf
                If Units = 1 Then testo_prn = testo_prn & " tm" & vbCrLf
                testo_prn = testo_prn & vbCrLf
                testo_prn = testo_prn & vbCrLf
                testo_prn = testo_prn & "VERIFICA:" & vbCrLf
                testo_prn = testo_prn & "============================================================" & vbCrLf
                parola_prn = Format(Mrib_Somma, "#######0.00")
                If Len(parola_prn) < 11 Then parola_prn = StrDup(11 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "        -  "
                testo_prn = testo_prn & " Azione:                      M_rib              " & parola_prn & vbCrLf
                parola_prn = Format(Mstab_Somma, "#######0.00")
                If Len(parola_prn) < 11 Then parola_prn = StrDup(11 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "        -  "
                testo_prn = testo_prn & " Resistenza:                  M_stab             " & parola_prn & vbCrLf
                parola_prn = Format(Fs_Gstab, "#######0.00")
                If Len(parola_prn) < 11 Then parola_prn = StrDup(11 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Normativa = "NTC08" Then testo_prn = testo_prn & " Coeffic. parziale:           R                  " & parola_prn & " (NTC08 - Tab.6.8.I)" & vbCrLf
                If Normativa = "NTC18" Then testo_prn = testo_prn & " Coeffic. parziale:           R                  " & parola_prn & " (NTC18 - Tab.6.8.I)" & vbCrLf
                parola_prn = Format(FsMin_Bishop(Comb_Scelta), "#######0.000")
                If Len(parola_prn) < 12 Then parola_prn = StrDup(12 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 3, 1) = "." '-->Vado sempre a tre cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "        -  "
                testo_prn = testo_prn & " Verifica:                    Fs = M_Stab / M_Rib" & parola_prn
                If Versione_DEMO = 1 Then
                    testo_prn = testo_prn & vbCrLf
                Else
                    If Mstab_Somma / Mrib_Somma >= Fs_Gstab Then
                        testo_prn = testo_prn & " ---> ok!" & vbCrLf
                    Else
                        testo_prn = testo_prn & " ---> NON Verificato!" & vbCrLf
                    End If
                End If
                testo_prn = testo_prn & "------------------------------------------------------------" & vbCrLf
                Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)
            End If

            If Vedi_Janbu = True Then
                ' Janbu reports forces, not moments. Its detail routine is called for the chosen
                ' centre, and its text is discarded like the others.
                testo_prn = Scrivi_Dettaglio_Fs_JANBU(i_c_min_janbu(Comb_Scelta), j_c_min_janbu(Comb_Scelta), Comb_Scelta)
                ' Only two driving components are summed for Janbu, against four resisting ones.
                Mrib_Somma = Mrib_1 + Mrib_2
                Mstab_Somma = Mstab_1 + Mstab_2 + Mstab_3 + Mstab_4

                testo_prn = ""
                ' The table has two value columns: driving forces under F_sciv and resisting
                ' forces under F_Stab.
                testo_prn = testo_prn & "FORZE ORIZZONTALI SCIVOLANTI/STABILIZZANTI:" & vbCrLf
                testo_prn = testo_prn & "=====================================================================" & vbCrLf
                testo_prn = testo_prn & "                                                   F_sciv      F_Stab" & vbCrLf
                testo_prn = testo_prn & " Componente                                  "
                If Units = 3 Then testo_prn = testo_prn & "        [kN]        [kN]" & vbCrLf
                If Units = 2 Then testo_prn = testo_prn & "        [kg]        [kg]" & vbCrLf
                If Units = 1 Then testo_prn = testo_prn & "         [t]         [t]" & vbCrLf
                testo_prn = testo_prn & "---------------------------------------------------------------------" & vbCrLf
                ' Driving and resisting values of the same component share one line, each padded
                ' to 12 characters.
                parola_prn = Format(Mrib_1, "########0.00")
                If Len(parola_prn) < 12 Then parola_prn = StrDup(12 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "         -  "
                testo_prn = testo_prn & " AZIONI LUNGO LA SUP. DI SCIVOL. ........... " & parola_prn
                parola_prn = Format(Mstab_1, "########0.00")
                If Len(parola_prn) < 12 Then parola_prn = StrDup(12 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "         -  "
                testo_prn = testo_prn & parola_prn & vbCrLf
                parola_prn = Format(Mrib_2, "########0.00")
                If Len(parola_prn) < 12 Then parola_prn = StrDup(12 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "         -  "
                testo_prn = testo_prn & " FORZE ESTERNE AGGIUNTIVE (ORIZZONTALI) .... " & parola_prn
                parola_prn = Format(Mstab_2, "########0.00")
                If Len(parola_prn) < 12 Then parola_prn = StrDup(12 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "         -  "
                testo_prn = testo_prn & parola_prn & vbCrLf
                parola_prn = Format(Mstab_3, "########0.00")
                If Len(parola_prn) < 12 Then parola_prn = StrDup(12 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "         -  "
                ' Pile and anchor resistance have no driving part, so their value is indented into
                ' the F_Stab column.
                testo_prn = testo_prn & " RESISTENZA PALI DI FONDAZIONE .............             " & parola_prn & vbCrLf
                parola_prn = Format(Mstab_4, "########0.00")
                If Len(parola_prn) < 12 Then parola_prn = StrDup(12 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "         -  "
                testo_prn = testo_prn & " RESISTENZA TIRANTI DI ANCORAGGIO ..........             " & parola_prn & vbCrLf
                testo_prn = testo_prn & "---------------------------------------------------------------------" & vbCrLf
                parola_prn = Format(Mrib_Somma, "########0.00")
                If Len(parola_prn) < 12 Then parola_prn = StrDup(12 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "         -  "
                testo_prn = testo_prn & "TOTALI:                                      " & parola_prn
                parola_prn = Format(Mstab_Somma, "########0.00")
                If Len(parola_prn) < 12 Then parola_prn = StrDup(12 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "         -  "
                testo_prn = testo_prn & parola_prn & vbCrLf

                testo_prn = testo_prn & vbCrLf
                testo_prn = testo_prn & vbCrLf
                testo_prn = testo_prn & "VERIFICA:" & vbCrLf
                testo_prn = testo_prn & "============================================================" & vbCrLf
                parola_prn = Format(Mrib_Somma, "#######0.00")
                If Len(parola_prn) < 11 Then parola_prn = StrDup(11 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "        -  "
                testo_prn = testo_prn & " Azione:                      F_Sciv             " & parola_prn & vbCrLf
                parola_prn = Format(Mstab_Somma, "#######0.00")
                If Len(parola_prn) < 11 Then parola_prn = StrDup(11 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "        -  "
                testo_prn = testo_prn & " Resistenza:                  F_stab             " & parola_prn & vbCrLf
                parola_prn = Format(Fs_Gstab, "#######0.00")
                If Len(parola_prn) < 11 Then parola_prn = StrDup(11 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 2, 1) = "." '-->Vado sempre a 2 cifre decimali
                If Normativa = "NTC08" Then testo_prn = testo_prn & " Coeffic. parziale:           R                  " & parola_prn & " (NTC08 - Tab.6.8.I)" & vbCrLf
                If Normativa = "NTC18" Then testo_prn = testo_prn & " Coeffic. parziale:           R                  " & parola_prn & " (NTC18 - Tab.6.8.I)" & vbCrLf
                ' The Janbu Fs is padded to 11 characters, one less than the moment versions, to
                ' fit its longer label.
                parola_prn = Format(FsMin_Janbu(Comb_Scelta), "######0.000")
                If Len(parola_prn) < 11 Then parola_prn = StrDup(11 - Len(parola_prn), " ") & parola_prn
                Mid$(parola_prn, Len(parola_prn) - 3, 1) = "." '-->Vado sempre a tre cifre decimali
                If Versione_DEMO = 1 Then parola_prn = "       -  "
                testo_prn = testo_prn & " Verifica:                    Fs = F_Stab / F_Sciv" & parola_prn
                If Versione_DEMO = 1 Then
                    testo_prn = testo_prn & vbCrLf
                Else
                    ' As for the moment methods, the totals pass when F_Stab / F_Sciv reaches
                    ' Fs_Gstab.
                    If Mstab_Somma / Mrib_Somma >= Fs_Gstab Then
                        testo_prn = testo_prn & " ---> ok!" & vbCrLf
                    Else
                        testo_prn = testo_prn & " ---> NON Verificato!" & vbCrLf
                    End If
                End If
                testo_prn = testo_prn & "------------------------------------------------------------" & vbCrLf
                Scrivi_Testo(e.Graphics, testo_prn, New System.Drawing.Font(font_prn, dim_font_prn, stl_font_prn), colore_font_prn, start_x_prn, start_y_prn)
            End If

        End If
        ' Clears every translation set above, so no page offset is left on the Graphics at the end
        ' of the handler.
        e.Graphics.ResetTransform()
    End Sub

End Class
