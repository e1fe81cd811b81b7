' Copies stored verification results for one load combination into the form's detail text boxes
' through a single method of the Form1 partial class. The method reads shared form state set
' elsewhere (i_micro, i_tiranti, Calcolato, Normativa, Spinte_ko and the Comb1 to Comb9 check
' states). It indexes per-combination arrays such as Azione_Sciv, Resistenza_Sciv and
' Fatt_sic_Sciv, so those arrays must already hold values for the selected combination. The
' i_micro/i_tiranti pair sends control to one of four labelled sections. Each section resets its
' boxes to "-", stops if Calcolato is 0, and otherwise writes two-decimal values with a forced dot
' separator, turning factor boxes red below 1.
Imports System.Drawing.Drawing2D
Imports System.Math


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the display from scratch on each call. It computes nothing: it only reads
    ''' module-level arrays and changes Text and ForeColor on the form's boxes, so two calls in a
    ''' row give the same screen.
    ''' </summary>
    Public Sub Riempie_Dettaglio_Verifiche()
        ' Combination number 1 to 9, used as the index into every result array. It stays 0 if no
        ' CombN box is checked, and then index 0 of each array is read.
        Dim tipo As Integer
        ' Case number 1 to 4 built from the two flags. It stays 0 when either flag holds a value
        ' other than 0 or 1; that matches no Case below, so execution falls into the plain
        ' section.
        Dim icasi As Integer

        ' These nine boxes are reset on every path, including the GoTo jumps below, because the
        ' reset comes before the Select. Any box not rewritten later keeps showing "-", which is
        ' how skipped combinations appear blank.
        Ed_Sciv.Text = "-"
        Rd_Sciv.Text = "-"
        FS_Sciv.Text = "-"
        Ed_Rib.Text = "-"
        Rd_Rib.Text = "-"
        FS_Rib.Text = "-"
        Ed_Cap.Text = "-"
        Rd_Cap.Text = "-"
        FS_Cap.Text = "-"

        ' With 0/1 flags the four tests are mutually exclusive, so exactly one of them assigns
        ' icasi. For example, i_micro = 1 and i_tiranti = 0 gives icasi = 2 and the jump to
        ' con_micro.
        If i_micro = 0 And i_tiranti = 0 Then icasi = 1 ' Senza micropali, nè tiranti
        If i_micro = 1 And i_tiranti = 0 Then icasi = 2 ' Con micropali
        If i_micro = 0 And i_tiranti = 1 Then icasi = 3 ' Con tiranti
        If i_micro = 1 And i_tiranti = 1 Then icasi = 4 ' Con entrambi  (es 2014_05_30_non tornano i tiranti, sono uguali a quelli originari...ma se non si mettono i micropali i tiranti tornano...)

        ' Case 1 does nothing and lets execution drop to the code right after End Select, which is
        ' the plain section. Cases 2 to 4 jump to labels further down and never come back here;
        ' each labelled section ends in its own Exit Sub.
        Select Case icasi
            Case 1
                ' Le 7 condizioni dove non sono previsti ne micropali ne tiranti

            Case 2
                GoTo con_micro

            Case 3
                GoTo con_tiranti

            Case 4
                ' With both flags set, the con_micro_tiranti section writes the pile output of
                ' con_micro and the Tir output of con_tiranti together.
                GoTo con_micro_tiranti

        End Select

        ' Before any calculation the boxes keep the "-" placeholders set above and no result array
        ' is read. Each labelled section repeats this same test after its own resets.
        If Calcolato = 0 Then Exit Sub

        ' Each CombN box is tested in turn with no ElseIf, so if more than one were checked the
        ' highest number wins. For example, Comb2 and Comb5 both checked gives tipo = 5.
        If Comb1.Checked = True Then tipo = 1
        If Comb2.Checked = True Then tipo = 2
        If Comb3.Checked = True Then tipo = 3
        If Comb4.Checked = True Then tipo = 4
        If Comb5.Checked = True Then tipo = 5
        If Comb6.Checked = True Then tipo = 6
        If Comb7.Checked = True Then tipo = 7
        If Comb8.Checked = True Then tipo = 8
        If Comb9.Checked = True Then tipo = 9

        ' The colour is reset to black first so that a red left by an earlier combination does not
        ' persist. It is set from the factor even when the text below stays "-", so a blank box
        ' can still show red.
        FS_Sciv.ForeColor = Color.Black
        If Fatt_sic_Sciv(tipo) < 1 Then FS_Sciv.ForeColor = Color.Red

        ' Normativa is compared as an exact string. Any value other than "NTC08" or "NTC18" leaves
        ' all three boxes of this check at "-".
        If Normativa = "NTC08" Then
            ' Under NTC08 only combination 3 is left showing "-" for this check.
            If tipo <> 3 Then

                ' Format with "###0.00" always yields exactly two decimals and at least one
                ' integer digit, so the decimal separator is always the third character from the
                ' end.
                Ed_Sciv.Text = Format(Azione_Sciv(tipo), "###0.00")
                ' The Mid$ statement overwrites that one character with a dot, whatever separator
                ' the current culture produced. For example, 12.346 formats as "12,35" in a comma
                ' culture: Len is 5, position 3 is the comma, and the box shows "12.35". A
                ' negative value such as "-0,50" also has its separator at position 3 of 5.
                Mid$(Ed_Sciv.Text, Len(Ed_Sciv.Text) - 2, 1) = "."
                Rd_Sciv.Text = Format(Resistenza_Sciv(tipo), "###0.00")
                Mid$(Rd_Sciv.Text, Len(Rd_Sciv.Text) - 2, 1) = "."
                FS_Sciv.Text = Format(Fatt_sic_Sciv(tipo), "###0.00")
                Mid$(FS_Sciv.Text, Len(FS_Sciv.Text) - 2, 1) = "."
            End If
        End If
        If Normativa = "NTC18" Then
            ' Under NTC18 combinations 3, 8 and 9 stay at "-". The Cap check further down in this
            ' section uses the same two filters.
            If tipo <> 3 And tipo <> 8 And tipo <> 9 Then
                Ed_Sciv.Text = Format(Azione_Sciv(tipo), "###0.00")
                Mid$(Ed_Sciv.Text, Len(Ed_Sciv.Text) - 2, 1) = "."
                Rd_Sciv.Text = Format(Resistenza_Sciv(tipo), "###0.00")
                Mid$(Rd_Sciv.Text, Len(Rd_Sciv.Text) - 2, 1) = "."
                FS_Sciv.Text = Format(Fatt_sic_Sciv(tipo), "###0.00")
                Mid$(FS_Sciv.Text, Len(FS_Sciv.Text) - 2, 1) = "."
            End If
        End If

        ' Same reset-then-flag pattern as above, driven by Fatt_sic_Rib. The test is strictly less
        ' than 1, so 0.99 shows red and exactly 1.00 stays black.
        FS_Rib.ForeColor = Color.Black
        If Fatt_sic_Rib(tipo) < 1 Then FS_Rib.ForeColor = Color.Red

        ' Under NTC08 this check is written for every combination, including 3.
        If Normativa = "NTC08" Then
            Ed_Rib.Text = Format(Azione_Rib(tipo), "###0.00")
            Mid$(Ed_Rib.Text, Len(Ed_Rib.Text) - 2, 1) = "."
            Rd_Rib.Text = Format(Resistenza_Rib(tipo), "###0.00")
            Mid$(Rd_Rib.Text, Len(Rd_Rib.Text) - 2, 1) = "."
            FS_Rib.Text = Format(Fatt_sic_Rib(tipo), "###0.00")
            Mid$(FS_Rib.Text, Len(FS_Rib.Text) - 2, 1) = "."
        End If

        ' Under NTC18 the Spinte_ko flag decides the filter: with 0, combinations 4 and 5 stay at
        ' "-"; with 1, all nine are written; any other value leaves the boxes at "-".
        If Normativa = "NTC18" And Spinte_ko = 0 Then
            If tipo <> 4 And tipo <> 5 Then
                Ed_Rib.Text = Format(Azione_Rib(tipo), "###0.00")
                Mid$(Ed_Rib.Text, Len(Ed_Rib.Text) - 2, 1) = "."
                Rd_Rib.Text = Format(Resistenza_Rib(tipo), "###0.00")
                Mid$(Rd_Rib.Text, Len(Rd_Rib.Text) - 2, 1) = "."
                FS_Rib.Text = Format(Fatt_sic_Rib(tipo), "###0.00")
                Mid$(FS_Rib.Text, Len(FS_Rib.Text) - 2, 1) = "."
            End If
        End If
        If Normativa = "NTC18" And Spinte_ko = 1 Then
            Ed_Rib.Text = Format(Azione_Rib(tipo), "###0.00")
            Mid$(Ed_Rib.Text, Len(Ed_Rib.Text) - 2, 1) = "."
            Rd_Rib.Text = Format(Resistenza_Rib(tipo), "###0.00")
            Mid$(Rd_Rib.Text, Len(Rd_Rib.Text) - 2, 1) = "."
            FS_Rib.Text = Format(Fatt_sic_Rib(tipo), "###0.00")
            Mid$(FS_Rib.Text, Len(FS_Rib.Text) - 2, 1) = "."
        End If

        ' In this section the Cap boxes are read from Azione_Cap, Resistenza_Cap and Fatt_sic_Cap.
        ' The con_micro and con_micro_tiranti sections fill the same boxes from the _Pali_Valle
        ' arrays instead.
        FS_Cap.ForeColor = Color.Black
        If Fatt_sic_Cap(tipo) < 1 Then FS_Cap.ForeColor = Color.Red

        If Normativa = "NTC08" Then

            If tipo <> 3 Then
                Ed_Cap.Text = Format(Azione_Cap(tipo), "###0.00")
                Mid$(Ed_Cap.Text, Len(Ed_Cap.Text) - 2, 1) = "."
                Rd_Cap.Text = Format(Resistenza_Cap(tipo), "###0.00")
                Mid$(Rd_Cap.Text, Len(Rd_Cap.Text) - 2, 1) = "."
                FS_Cap.Text = Format(Fatt_sic_Cap(tipo), "###0.00")
                Mid$(FS_Cap.Text, Len(FS_Cap.Text) - 2, 1) = "."
            End If
        End If

        If Normativa = "NTC18" Then
            If tipo <> 3 And tipo <> 8 And tipo <> 9 Then
                Ed_Cap.Text = Format(Azione_Cap(tipo), "###0.00")
                Mid$(Ed_Cap.Text, Len(Ed_Cap.Text) - 2, 1) = "."
                Rd_Cap.Text = Format(Resistenza_Cap(tipo), "###0.00")
                Mid$(Rd_Cap.Text, Len(Rd_Cap.Text) - 2, 1) = "."
                FS_Cap.Text = Format(Fatt_sic_Cap(tipo), "###0.00")
                Mid$(FS_Cap.Text, Len(FS_Cap.Text) - 2, 1) = "."
            End If
        End If

        ' Ends the plain section so execution does not run on into the labelled sections. Running
        ' on would overwrite these boxes and reset the _m or Tir boxes, which this case does not
        ' use.
        Exit Sub

' Reached only by the GoTo for icasi = 2. The nine shared boxes were already reset before the
' jump, so only the three _m boxes are reset here.
con_micro:

        '_______________________________________________________________________
        ' CASO NON TROVATE LE 9 CONDIZIONI PER I PALI DI FONDAZIONE DI MICROMURO
        '_______________________________________________________________________

        Ed_Cap_m.Text = "-"
        Rd_Cap_m.Text = "-"
        FS_Cap_m.Text = "-"

        ' The Calcolato test comes after the _m reset, so before a calculation these extra boxes
        ' also read "-".
        If Calcolato = 0 Then Exit Sub

        ' The combination choice is repeated here because the jump skipped the plain section's
        ' copy. The same rule applies: the last checked box wins.
        If Comb1.Checked = True Then tipo = 1
        If Comb2.Checked = True Then tipo = 2
        If Comb3.Checked = True Then tipo = 3
        If Comb4.Checked = True Then tipo = 4
        If Comb5.Checked = True Then tipo = 5
        If Comb6.Checked = True Then tipo = 6
        If Comb7.Checked = True Then tipo = 7
        If Comb8.Checked = True Then tipo = 8
        If Comb9.Checked = True Then tipo = 9

        ' The Sciv and Rib blocks that follow match the plain section line for line. A change to
        ' their filters must be made in all four sections to keep the paths consistent.
        FS_Sciv.ForeColor = Color.Black
        If Fatt_sic_Sciv(tipo) < 1 Then FS_Sciv.ForeColor = Color.Red

        If Normativa = "NTC08" Then
            If tipo <> 3 Then

                Ed_Sciv.Text = Format(Azione_Sciv(tipo), "###0.00")
                Mid$(Ed_Sciv.Text, Len(Ed_Sciv.Text) - 2, 1) = "."
                Rd_Sciv.Text = Format(Resistenza_Sciv(tipo), "###0.00")
                Mid$(Rd_Sciv.Text, Len(Rd_Sciv.Text) - 2, 1) = "."
                FS_Sciv.Text = Format(Fatt_sic_Sciv(tipo), "###0.00")
                Mid$(FS_Sciv.Text, Len(FS_Sciv.Text) - 2, 1) = "."
            End If
        End If
        If Normativa = "NTC18" Then
            If tipo <> 3 And tipo <> 8 And tipo <> 9 Then
                Ed_Sciv.Text = Format(Azione_Sciv(tipo), "###0.00")
                Mid$(Ed_Sciv.Text, Len(Ed_Sciv.Text) - 2, 1) = "."
                Rd_Sciv.Text = Format(Resistenza_Sciv(tipo), "###0.00")
                Mid$(Rd_Sciv.Text, Len(Rd_Sciv.Text) - 2, 1) = "."
                FS_Sciv.Text = Format(Fatt_sic_Sciv(tipo), "###0.00")
                Mid$(FS_Sciv.Text, Len(FS_Sciv.Text) - 2, 1) = "."
            End If
        End If

        FS_Rib.ForeColor = Color.Black
        If Fatt_sic_Rib(tipo) < 1 Then FS_Rib.ForeColor = Color.Red

        If Normativa = "NTC08" Then
            Ed_Rib.Text = Format(Azione_Rib(tipo), "###0.00")
            Mid$(Ed_Rib.Text, Len(Ed_Rib.Text) - 2, 1) = "."
            Rd_Rib.Text = Format(Resistenza_Rib(tipo), "###0.00")
            Mid$(Rd_Rib.Text, Len(Rd_Rib.Text) - 2, 1) = "."
            FS_Rib.Text = Format(Fatt_sic_Rib(tipo), "###0.00")
            Mid$(FS_Rib.Text, Len(FS_Rib.Text) - 2, 1) = "."
        End If

        If Normativa = "NTC18" And Spinte_ko = 0 Then
            If tipo <> 4 And tipo <> 5 Then
                Ed_Rib.Text = Format(Azione_Rib(tipo), "###0.00")
                Mid$(Ed_Rib.Text, Len(Ed_Rib.Text) - 2, 1) = "."
                Rd_Rib.Text = Format(Resistenza_Rib(tipo), "###0.00")
                Mid$(Rd_Rib.Text, Len(Rd_Rib.Text) - 2, 1) = "."
                FS_Rib.Text = Format(Fatt_sic_Rib(tipo), "###0.00")
                Mid$(FS_Rib.Text, Len(FS_Rib.Text) - 2, 1) = "."
            End If
        End If
        If Normativa = "NTC18" And Spinte_ko = 1 Then
            Ed_Rib.Text = Format(Azione_Rib(tipo), "###0.00")
            Mid$(Ed_Rib.Text, Len(Ed_Rib.Text) - 2, 1) = "."
            Rd_Rib.Text = Format(Resistenza_Rib(tipo), "###0.00")
            Mid$(Rd_Rib.Text, Len(Rd_Rib.Text) - 2, 1) = "."
            FS_Rib.Text = Format(Fatt_sic_Rib(tipo), "###0.00")
            Mid$(FS_Rib.Text, Len(FS_Rib.Text) - 2, 1) = "."
        End If

        ' Action boxes turn blue when Azione_su_Pali_Valle(tipo) or Azione_su_Pali_Monte(tipo) is
        ' negative, a flag the plain section does not have. For example, a stored -3.2 shows
        ' "-3.20" in blue.
        Ed_Cap.ForeColor = Color.Black
        If Azione_su_Pali_Valle(tipo) < 0 Then Ed_Cap.ForeColor = Color.Blue
        Ed_Cap_m.ForeColor = Color.Black
        If Azione_su_Pali_Monte(tipo) < 0 Then Ed_Cap_m.ForeColor = Color.Blue
        FS_Cap.ForeColor = Color.Black
        If Fatt_sic_Pali_Valle(tipo) < 1 Then FS_Cap.ForeColor = Color.Red
        FS_Cap_m.ForeColor = Color.Black
        If Fatt_sic_Pali_Monte(tipo) < 1 Then FS_Cap_m.ForeColor = Color.Red

        ' The _Valle arrays fill the ordinary Cap boxes and the _Monte arrays fill the _m boxes,
        ' six values in all.
        If Normativa = "NTC08" Then

            If tipo <> 3 Then
            End If
            Ed_Cap.Text = Format(Azione_su_Pali_Valle(tipo), "###0.00")
            Mid$(Ed_Cap.Text, Len(Ed_Cap.Text) - 2, 1) = "."
            Rd_Cap.Text = Format(Resistenza_Pali_Valle(tipo), "###0.00")
            Mid$(Rd_Cap.Text, Len(Rd_Cap.Text) - 2, 1) = "."
            FS_Cap.Text = Format(Fatt_sic_Pali_Valle(tipo), "###0.00")
            Mid$(FS_Cap.Text, Len(FS_Cap.Text) - 2, 1) = "."

            Ed_Cap_m.Text = Format(Azione_su_Pali_Monte(tipo), "###0.00")
            Mid$(Ed_Cap_m.Text, Len(Ed_Cap_m.Text) - 2, 1) = "."
            Rd_Cap_m.Text = Format(Resistenza_Pali_Monte(tipo), "###0.00")
            Mid$(Rd_Cap_m.Text, Len(Rd_Cap_m.Text) - 2, 1) = "."
            FS_Cap_m.Text = Format(Fatt_sic_Pali_Monte(tipo), "###0.00")
            Mid$(FS_Cap_m.Text, Len(FS_Cap_m.Text) - 2, 1) = "."

        End If
        ' Same mapping under NTC18. Any other Normativa leaves these six boxes at the "-" set by
        ' the resets.
        If Normativa = "NTC18" Then

            If tipo <> 3 And tipo <> 8 And tipo <> 9 Then
            End If
            Ed_Cap.Text = Format(Azione_su_Pali_Valle(tipo), "###0.00")
            Mid$(Ed_Cap.Text, Len(Ed_Cap.Text) - 2, 1) = "."
            Rd_Cap.Text = Format(Resistenza_Pali_Valle(tipo), "###0.00")
            Mid$(Rd_Cap.Text, Len(Rd_Cap.Text) - 2, 1) = "."
            FS_Cap.Text = Format(Fatt_sic_Pali_Valle(tipo), "###0.00")
            Mid$(FS_Cap.Text, Len(FS_Cap.Text) - 2, 1) = "."

            Ed_Cap_m.Text = Format(Azione_su_Pali_Monte(tipo), "###0.00")
            Mid$(Ed_Cap_m.Text, Len(Ed_Cap_m.Text) - 2, 1) = "."
            Rd_Cap_m.Text = Format(Resistenza_Pali_Monte(tipo), "###0.00")
            Mid$(Rd_Cap_m.Text, Len(Rd_Cap_m.Text) - 2, 1) = "."
            FS_Cap_m.Text = Format(Fatt_sic_Pali_Monte(tipo), "###0.00")
            Mid$(FS_Cap_m.Text, Len(FS_Cap_m.Text) - 2, 1) = "."

        End If

        ' Ends the micro section before con_tiranti, whose reset of the Tir boxes must not run in
        ' this case.
        Exit Sub

' Reached only by the GoTo for icasi = 3. Here the Cap boxes come from Azione_Cap as in the plain
' section, and the section adds a Tir row read from Azione_su_Tiranti, Resistenza_Tiranti and
' Fatt_sic_Tirante.
con_tiranti:

        '___________________________________________________
        ' CASO NON TROVATE LE 9 CONDIZIONI PER I TIRANTI ???
        '___________________________________________________

        Ed_Tir.Text = "-"
        Rd_Tir.Text = "-"
        FS_Tir.Text = "-"

        ' As in the other sections, the Tir boxes keep "-" when nothing has been calculated.
        If Calcolato = 0 Then Exit Sub

        If Comb1.Checked = True Then tipo = 1
        If Comb2.Checked = True Then tipo = 2
        If Comb3.Checked = True Then tipo = 3
        If Comb4.Checked = True Then tipo = 4
        If Comb5.Checked = True Then tipo = 5
        If Comb6.Checked = True Then tipo = 6
        If Comb7.Checked = True Then tipo = 7
        If Comb8.Checked = True Then tipo = 8
        If Comb9.Checked = True Then tipo = 9

        ' The Sciv, Rib and Cap blocks below repeat the plain section's filters and colouring
        ' exactly.
        FS_Sciv.ForeColor = Color.Black
        If Fatt_sic_Sciv(tipo) < 1 Then FS_Sciv.ForeColor = Color.Red

        If Normativa = "NTC08" Then
            If tipo <> 3 Then

                Ed_Sciv.Text = Format(Azione_Sciv(tipo), "###0.00")
                Mid$(Ed_Sciv.Text, Len(Ed_Sciv.Text) - 2, 1) = "."
                Rd_Sciv.Text = Format(Resistenza_Sciv(tipo), "###0.00")
                Mid$(Rd_Sciv.Text, Len(Rd_Sciv.Text) - 2, 1) = "."
                FS_Sciv.Text = Format(Fatt_sic_Sciv(tipo), "###0.00")
                Mid$(FS_Sciv.Text, Len(FS_Sciv.Text) - 2, 1) = "."
            End If
        End If
        If Normativa = "NTC18" Then
            If tipo <> 3 And tipo <> 8 And tipo <> 9 Then
                Ed_Sciv.Text = Format(Azione_Sciv(tipo), "###0.00")
                Mid$(Ed_Sciv.Text, Len(Ed_Sciv.Text) - 2, 1) = "."
                Rd_Sciv.Text = Format(Resistenza_Sciv(tipo), "###0.00")
                Mid$(Rd_Sciv.Text, Len(Rd_Sciv.Text) - 2, 1) = "."
                FS_Sciv.Text = Format(Fatt_sic_Sciv(tipo), "###0.00")
                Mid$(FS_Sciv.Text, Len(FS_Sciv.Text) - 2, 1) = "."
            End If
        End If
        FS_Rib.ForeColor = Color.Black
        If Fatt_sic_Rib(tipo) < 1 Then FS_Rib.ForeColor = Color.Red

        If Normativa = "NTC08" Then
            Ed_Rib.Text = Format(Azione_Rib(tipo), "###0.00")
            Mid$(Ed_Rib.Text, Len(Ed_Rib.Text) - 2, 1) = "."
            Rd_Rib.Text = Format(Resistenza_Rib(tipo), "###0.00")
            Mid$(Rd_Rib.Text, Len(Rd_Rib.Text) - 2, 1) = "."
            FS_Rib.Text = Format(Fatt_sic_Rib(tipo), "###0.00")
            Mid$(FS_Rib.Text, Len(FS_Rib.Text) - 2, 1) = "."
        End If

        If Normativa = "NTC18" And Spinte_ko = 0 Then
            If tipo <> 4 And tipo <> 5 Then
                Ed_Rib.Text = Format(Azione_Rib(tipo), "###0.00")
                Mid$(Ed_Rib.Text, Len(Ed_Rib.Text) - 2, 1) = "."
                Rd_Rib.Text = Format(Resistenza_Rib(tipo), "###0.00")
                Mid$(Rd_Rib.Text, Len(Rd_Rib.Text) - 2, 1) = "."
                FS_Rib.Text = Format(Fatt_sic_Rib(tipo), "###0.00")
                Mid$(FS_Rib.Text, Len(FS_Rib.Text) - 2, 1) = "."
            End If
        End If
        If Normativa = "NTC18" And Spinte_ko = 1 Then
            Ed_Rib.Text = Format(Azione_Rib(tipo), "###0.00")
            Mid$(Ed_Rib.Text, Len(Ed_Rib.Text) - 2, 1) = "."
            Rd_Rib.Text = Format(Resistenza_Rib(tipo), "###0.00")
            Mid$(Rd_Rib.Text, Len(Rd_Rib.Text) - 2, 1) = "."
            FS_Rib.Text = Format(Fatt_sic_Rib(tipo), "###0.00")
            Mid$(FS_Rib.Text, Len(FS_Rib.Text) - 2, 1) = "."
        End If

        FS_Cap.ForeColor = Color.Black
        If Fatt_sic_Cap(tipo) < 1 Then FS_Cap.ForeColor = Color.Red
        If Normativa = "NTC08" Then
            If tipo <> 3 Then
                Ed_Cap.Text = Format(Azione_Cap(tipo), "###0.00")
                Mid$(Ed_Cap.Text, Len(Ed_Cap.Text) - 2, 1) = "."
                Rd_Cap.Text = Format(Resistenza_Cap(tipo), "###0.00")
                Mid$(Rd_Cap.Text, Len(Rd_Cap.Text) - 2, 1) = "."
                FS_Cap.Text = Format(Fatt_sic_Cap(tipo), "###0.00")
                Mid$(FS_Cap.Text, Len(FS_Cap.Text) - 2, 1) = "."
            End If
        End If
        If Normativa = "NTC18" Then
            If tipo <> 3 And tipo <> 8 And tipo <> 9 Then
                Ed_Cap.Text = Format(Azione_Cap(tipo), "###0.00")
                Mid$(Ed_Cap.Text, Len(Ed_Cap.Text) - 2, 1) = "."
                Rd_Cap.Text = Format(Resistenza_Cap(tipo), "###0.00")
                Mid$(Rd_Cap.Text, Len(Rd_Cap.Text) - 2, 1) = "."
                FS_Cap.Text = Format(Fatt_sic_Cap(tipo), "###0.00")
                Mid$(FS_Cap.Text, Len(FS_Cap.Text) - 2, 1) = "."
            End If
        End If
        'PROPOSTA PER QUESTO CASO:
        FS_Tir.ForeColor = Color.Black
        ' The Tir factor turns red below 1, for example at 0.85. Unlike the pile action boxes, a
        ' negative Tir action gets no blue flag.
        If Fatt_sic_Tirante(tipo) < 1 Then FS_Tir.ForeColor = Color.Red
        ' Ed_Tir, Rd_Tir and FS_Tir are filled from the same three arrays under NTC08 and NTC18.
        ' Other Normativa values leave them at "-".
        If Normativa = "NTC08" Then
            If tipo <> 3 Then
            End If
            Ed_Tir.Text = Format(Azione_su_Tiranti(tipo), "###0.00")
            Mid$(Ed_Tir.Text, Len(Ed_Tir.Text) - 2, 1) = "."
            Rd_Tir.Text = Format(Resistenza_Tiranti(tipo), "###0.00")
            Mid$(Rd_Tir.Text, Len(Rd_Tir.Text) - 2, 1) = "."
            FS_Tir.Text = Format(Fatt_sic_Tirante(tipo), "###0.00")
            Mid$(FS_Tir.Text, Len(FS_Tir.Text) - 2, 1) = "."
        End If
        If Normativa = "NTC18" Then
            If tipo <> 3 And tipo <> 8 And tipo <> 9 Then
            End If
            Ed_Tir.Text = Format(Azione_su_Tiranti(tipo), "###0.00")
            Mid$(Ed_Tir.Text, Len(Ed_Tir.Text) - 2, 1) = "."
            Rd_Tir.Text = Format(Resistenza_Tiranti(tipo), "###0.00")
            Mid$(Rd_Tir.Text, Len(Rd_Tir.Text) - 2, 1) = "."
            FS_Tir.Text = Format(Fatt_sic_Tirante(tipo), "###0.00")
            Mid$(FS_Tir.Text, Len(FS_Tir.Text) - 2, 1) = "."
        End If

        ' Ends the con_tiranti section so it does not fall through into con_micro_tiranti, which
        ' would reset and rewrite the _m boxes.
        Exit Sub

' Reached only by the GoTo for icasi = 4. The section resets both the _m and Tir boxes, then
' writes the con_micro pile output and the con_tiranti Tir output, so its Cap boxes come from the
' _Pali_Valle arrays and not from Azione_Cap.
con_micro_tiranti:

        '_______________________________________________________________________
        ' CASO NON TROVATE LE 9 CONDIZIONI PER I PALI DI FONDAZIONE DI MICROMURO
        '_______________________________________________________________________

        Ed_Cap_m.Text = "-"
        Rd_Cap_m.Text = "-"
        FS_Cap_m.Text = "-"

        ' Both extra rows are reset before the Calcolato test. With no calculation, all fifteen
        ' boxes used in this case therefore show "-".
        Ed_Tir.Text = "-"
        Rd_Tir.Text = "-"
        FS_Tir.Text = "-"

        If Calcolato = 0 Then Exit Sub

        ' The same last-checked-wins choice of combination as in the other sections.
        If Comb1.Checked = True Then tipo = 1
        If Comb2.Checked = True Then tipo = 2
        If Comb3.Checked = True Then tipo = 3
        If Comb4.Checked = True Then tipo = 4
        If Comb5.Checked = True Then tipo = 5
        If Comb6.Checked = True Then tipo = 6
        If Comb7.Checked = True Then tipo = 7
        If Comb8.Checked = True Then tipo = 8
        If Comb9.Checked = True Then tipo = 9

        ' The Sciv and Rib output below is identical to the other three sections, including the
        ' Spinte_ko rule for Rib.
        FS_Sciv.ForeColor = Color.Black
        If Fatt_sic_Sciv(tipo) < 1 Then FS_Sciv.ForeColor = Color.Red

        If Normativa = "NTC08" Then
            If tipo <> 3 Then

                Ed_Sciv.Text = Format(Azione_Sciv(tipo), "###0.00")
                Mid$(Ed_Sciv.Text, Len(Ed_Sciv.Text) - 2, 1) = "."
                Rd_Sciv.Text = Format(Resistenza_Sciv(tipo), "###0.00")
                Mid$(Rd_Sciv.Text, Len(Rd_Sciv.Text) - 2, 1) = "."
                FS_Sciv.Text = Format(Fatt_sic_Sciv(tipo), "###0.00")
                Mid$(FS_Sciv.Text, Len(FS_Sciv.Text) - 2, 1) = "."
            End If
        End If
        If Normativa = "NTC18" Then
            If tipo <> 3 And tipo <> 8 And tipo <> 9 Then
                Ed_Sciv.Text = Format(Azione_Sciv(tipo), "###0.00")
                Mid$(Ed_Sciv.Text, Len(Ed_Sciv.Text) - 2, 1) = "."
                Rd_Sciv.Text = Format(Resistenza_Sciv(tipo), "###0.00")
                Mid$(Rd_Sciv.Text, Len(Rd_Sciv.Text) - 2, 1) = "."
                FS_Sciv.Text = Format(Fatt_sic_Sciv(tipo), "###0.00")
                Mid$(FS_Sciv.Text, Len(FS_Sciv.Text) - 2, 1) = "."
            End If
        End If

        FS_Rib.ForeColor = Color.Black
        If Fatt_sic_Rib(tipo) < 1 Then FS_Rib.ForeColor = Color.Red
        If Normativa = "NTC08" Then
            Ed_Rib.Text = Format(Azione_Rib(tipo), "###0.00")
            Mid$(Ed_Rib.Text, Len(Ed_Rib.Text) - 2, 1) = "."
            Rd_Rib.Text = Format(Resistenza_Rib(tipo), "###0.00")
            Mid$(Rd_Rib.Text, Len(Rd_Rib.Text) - 2, 1) = "."
            FS_Rib.Text = Format(Fatt_sic_Rib(tipo), "###0.00")
            Mid$(FS_Rib.Text, Len(FS_Rib.Text) - 2, 1) = "."
        End If
        If Normativa = "NTC18" And Spinte_ko = 0 Then
            If tipo <> 4 And tipo <> 5 Then
                Ed_Rib.Text = Format(Azione_Rib(tipo), "###0.00")
                Mid$(Ed_Rib.Text, Len(Ed_Rib.Text) - 2, 1) = "."
                Rd_Rib.Text = Format(Resistenza_Rib(tipo), "###0.00")
                Mid$(Rd_Rib.Text, Len(Rd_Rib.Text) - 2, 1) = "."
                FS_Rib.Text = Format(Fatt_sic_Rib(tipo), "###0.00")
                Mid$(FS_Rib.Text, Len(FS_Rib.Text) - 2, 1) = "."
            End If
        End If
        If Normativa = "NTC18" And Spinte_ko = 1 Then
            Ed_Rib.Text = Format(Azione_Rib(tipo), "###0.00")
            Mid$(Ed_Rib.Text, Len(Ed_Rib.Text) - 2, 1) = "."
            Rd_Rib.Text = Format(Resistenza_Rib(tipo), "###0.00")
            Mid$(Rd_Rib.Text, Len(Rd_Rib.Text) - 2, 1) = "."
            FS_Rib.Text = Format(Fatt_sic_Rib(tipo), "###0.00")
            Mid$(FS_Rib.Text, Len(FS_Rib.Text) - 2, 1) = "."
        End If

        ' The pile colouring repeats con_micro: blue for a negative action and red for a factor
        ' below 1, each reset to black first.
        Ed_Cap.ForeColor = Color.Black
        If Azione_su_Pali_Valle(tipo) < 0 Then Ed_Cap.ForeColor = Color.Blue
        Ed_Cap_m.ForeColor = Color.Black
        If Azione_su_Pali_Monte(tipo) < 0 Then Ed_Cap_m.ForeColor = Color.Blue
        FS_Cap.ForeColor = Color.Black
        If Fatt_sic_Pali_Valle(tipo) < 1 Then FS_Cap.ForeColor = Color.Red
        FS_Cap_m.ForeColor = Color.Black
        If Fatt_sic_Pali_Monte(tipo) < 1 Then FS_Cap_m.ForeColor = Color.Red

        If Normativa = "NTC08" Then

            If tipo <> 3 Then
            End If
            Ed_Cap.Text = Format(Azione_su_Pali_Valle(tipo), "###0.00")
            Mid$(Ed_Cap.Text, Len(Ed_Cap.Text) - 2, 1) = "."
            Rd_Cap.Text = Format(Resistenza_Pali_Valle(tipo), "###0.00")
            Mid$(Rd_Cap.Text, Len(Rd_Cap.Text) - 2, 1) = "."
            FS_Cap.Text = Format(Fatt_sic_Pali_Valle(tipo), "###0.00")
            Mid$(FS_Cap.Text, Len(FS_Cap.Text) - 2, 1) = "."

            Ed_Cap_m.Text = Format(Azione_su_Pali_Monte(tipo), "###0.00")
            Mid$(Ed_Cap_m.Text, Len(Ed_Cap_m.Text) - 2, 1) = "."
            Rd_Cap_m.Text = Format(Resistenza_Pali_Monte(tipo), "###0.00")
            Mid$(Rd_Cap_m.Text, Len(Rd_Cap_m.Text) - 2, 1) = "."
            FS_Cap_m.Text = Format(Fatt_sic_Pali_Monte(tipo), "###0.00")
            Mid$(FS_Cap_m.Text, Len(FS_Cap_m.Text) - 2, 1) = "."

        End If
        If Normativa = "NTC18" Then

            If tipo <> 3 And tipo <> 8 And tipo <> 9 Then
            End If
            Ed_Cap.Text = Format(Azione_su_Pali_Valle(tipo), "###0.00")
            Mid$(Ed_Cap.Text, Len(Ed_Cap.Text) - 2, 1) = "."
            Rd_Cap.Text = Format(Resistenza_Pali_Valle(tipo), "###0.00")
            Mid$(Rd_Cap.Text, Len(Rd_Cap.Text) - 2, 1) = "."
            FS_Cap.Text = Format(Fatt_sic_Pali_Valle(tipo), "###0.00")
            Mid$(FS_Cap.Text, Len(FS_Cap.Text) - 2, 1) = "."

            Ed_Cap_m.Text = Format(Azione_su_Pali_Monte(tipo), "###0.00")
            Mid$(Ed_Cap_m.Text, Len(Ed_Cap_m.Text) - 2, 1) = "."
            Rd_Cap_m.Text = Format(Resistenza_Pali_Monte(tipo), "###0.00")
            Mid$(Rd_Cap_m.Text, Len(Rd_Cap_m.Text) - 2, 1) = "."
            FS_Cap_m.Text = Format(Fatt_sic_Pali_Monte(tipo), "###0.00")
            Mid$(FS_Cap_m.Text, Len(FS_Cap_m.Text) - 2, 1) = "."

        End If

        'PROPOSTA PER QUESTO CASO:
        FS_Tir.ForeColor = Color.Black
        ' The Tir row is written as in con_tiranti. Each row writes only its own boxes, so writing
        ' it after the pile rows changes nothing in them.
        If Fatt_sic_Tirante(tipo) < 1 Then FS_Tir.ForeColor = Color.Red
        If Normativa = "NTC08" Then
            If tipo <> 3 Then
            End If
            Ed_Tir.Text = Format(Azione_su_Tiranti(tipo), "###0.00")
            Mid$(Ed_Tir.Text, Len(Ed_Tir.Text) - 2, 1) = "."
            Rd_Tir.Text = Format(Resistenza_Tiranti(tipo), "###0.00")
            Mid$(Rd_Tir.Text, Len(Rd_Tir.Text) - 2, 1) = "."
            FS_Tir.Text = Format(Fatt_sic_Tirante(tipo), "###0.00")
            Mid$(FS_Tir.Text, Len(FS_Tir.Text) - 2, 1) = "."
        End If
        If Normativa = "NTC18" Then
            If tipo <> 3 And tipo <> 8 And tipo <> 9 Then
            End If
            Ed_Tir.Text = Format(Azione_su_Tiranti(tipo), "###0.00")
            Mid$(Ed_Tir.Text, Len(Ed_Tir.Text) - 2, 1) = "."
            Rd_Tir.Text = Format(Resistenza_Tiranti(tipo), "###0.00")
            Mid$(Rd_Tir.Text, Len(Rd_Tir.Text) - 2, 1) = "."
            FS_Tir.Text = Format(Fatt_sic_Tirante(tipo), "###0.00")
            Mid$(FS_Tir.Text, Len(FS_Tir.Text) - 2, 1) = "."
        End If

        ' Every path leaves the method through one of the four Exit Sub statements that end the
        ' sections or through an early Calcolato exit.
        Exit Sub


    End Sub
End Class
