' Validates the retaining-wall dimensions held in shared variables for the chosen Tipologia (1–9).
' On success it writes the wall outline as numbered vertices into X(1,·)/Y(1,·), and for the rib
' typologies 7–9 a second polygon into X(2,·)/Y(2,·). It then clears the calculation flags and
' places the mesh origin above the wall. If polygon 1 already has more than two points, the user
' must confirm the overwrite first. The Gamma textbox keeps Gamma_Materiale current and derives
' the rib weight Gamma_Nervatura from it, which the OK handler then stores as material 2.
Option Strict Off
Option Explicit On
Partial Public Class Form3
    Inherits System.Windows.Forms.Form
#Region "Dichiarazione Variabili"
#End Region
    ''' <summary>
    ''' Both ways of abandoning the dialog go through Ripristina_Originali: this button, and
    ''' declining the overwrite prompt in the OK handler.
    ''' </summary>
    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        Call Ripristina_Originali()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Every failed check shows a message and leaves with Exit Sub before any X/Y vertex is
    ''' written, so rejected input never reaches the stored geometry. Tolleranza is used throughout
    ''' as slack, so a value equal to its limit within tolerance still passes.
    ''' </summary>
    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        Dim K As Single
        Dim I As Integer
        ' --------- Controllo dati geometrici
        Select Case True
            ' Select Case True runs only the first true branch, so just one general error is
            ' reported. H_Fond is compared with -Tolleranza, so a zero foundation thickness is
            ' accepted, while the other three values must exceed Tolleranza.
            Case B_Fond <= Tolleranza
                MsgBox("ERRORE! Base fondazione non definita!")
                Exit Sub
            Case H_Fond <= -Tolleranza
                MsgBox("ERRORE! Spessore fondazione non valido!")
                Exit Sub
            Case H_elev <= Tolleranza
                MsgBox("ERRORE! Elevazione muro non definita!")
                Exit Sub
            Case S_Testa <= Tolleranza
                MsgBox("ERRORE! Spessore testa muro non definito!")
                Exit Sub
        End Select
        ' Each typology checks that the wall's footprint fits on B_Fond. i_Elev*H_elev and
        ' i_Post*H_elev are the horizontal offsets of the front and back faces over the full
        ' elevation.
        Select Case Tipologia
            Case 1      ' Muro Tipo 1 (Classico da dimensionare)
                If S_Dente <= Tolleranza Then
                    MsgBox("ERRORE! Dente Fondazione di valle non presente. Cambiare tipologia")
                    Exit Sub
                End If
                ' Worked check: S_Dente 0.5, i_Elev 0.1, H_elev 3, S_Testa 0.3, i_Post 0.05 gives
                ' 0.5+0.3+0.3+0.15 = 1.25, so a B_Fond below 1.25 minus Tolleranza is rejected.
                If S_Dente + i_Elev * H_elev + S_Testa + i_Post * H_elev > B_Fond + Tolleranza Then
                    MsgBox("ERRORE! Larghezza Base fondazione troppo piccola!")
                    Exit Sub
                End If
            Case 2      ' Muro su Fondazione di valle Esistente - Retro in Scavo
                ' Typologies 2 and 3 have no front tooth, so the footprint starts at x = 0.
                If i_Elev * H_elev + S_Testa + i_Post * H_elev > B_Fond + Tolleranza Then
                    MsgBox("ERRORE! Larghezza Base fondazione troppo piccola!")
                    Exit Sub
                End If
            Case 3      ' Muro su Fondazione di valle Esistente - Retro in Sottosuolo a Forte Pend.
                If i_Elev * H_elev + S_Testa + i_Post * H_elev > B_Fond + Tolleranza Then
                    MsgBox("ERRORE! Larghezza Base fondazione troppo piccola!")
                    Exit Sub
                End If
            Case 4      ' Muro a Gradoni con gradone anteriore sopraelevato
                ' i_Post is set to zero here, before the remaining checks run, so the shared value
                ' is already changed even if a later check rejects the input. The vertices for
                ' cases 4–9 then give a vertical back face.
                i_Post = 0
                If S_Dente <= Tolleranza Then
                    MsgBox("ERRORE! Dente Fondazione di valle non presente!")
                    Exit Sub
                End If
                ' The front tooth plus the wall body is checked alone first, then again with the
                ' back step added. This way the message can point at the part that overflows.
                If S_Dente + i_Elev * H_elev + S_Testa > B_Fond + Tolleranza Then
                    MsgBox("ERRORE! Dente anteriore fondazione troppo grande!" & Chr(13) & _
                           "o Base fondazione troppo piccola")
                    Exit Sub
                End If
                If S_Dente + i_Elev * H_elev + S_Testa + S_Gradone > B_Fond + Tolleranza Then
                    MsgBox("ERRORE! Larghezza Gradone posteriore troppo grande!" & Chr(13) & _
                           "o Base fondazione troppo piccola")
                    Exit Sub
                End If
                ' Here only the step height is compared with the elevation. Case 5 additionally
                ' requires positive step height and width.
                If H_Gradone > H_elev + Tolleranza Then
                    MsgBox("ERRORE! Altezza Gradone posteriore troppo grande!" & Chr(13) & _
                           "o Elevaziopne Muro troppo piccola")
                    Exit Sub
                End If

            Case 5      ' Muro a Gradoni con gradone anteriore Non sopraelevato
                i_Post = 0
                If i_Elev * H_elev + S_Testa > B_Fond + Tolleranza Then
                    MsgBox("ERRORE! Larghezza Base fondazione troppo piccola!")
                    Exit Sub
                End If
                If i_Elev * H_elev + S_Testa + S_Gradone > B_Fond + Tolleranza Then
                    MsgBox("ERRORE! Larghezza Gradone posteriore troppo grande!" & Chr(13) & _
                           "o Base fondazione troppo piccola")
                    Exit Sub
                End If
                ' In case 5 the step sits directly on the foundation's back edge and forms
                ' vertices 3–4, so a zero height or width would collapse those vertices.
                If H_Gradone <= Tolleranza Then
                    MsgBox("ERRORE! Altezza Gradone nulla o negativa!")
                    Exit Sub
                End If
                If S_Gradone <= Tolleranza Then
                    MsgBox("ERRORE! Larghezza Gradone nulla o negativa!")
                    Exit Sub
                End If
                If H_Gradone > H_elev + Tolleranza Then
                    MsgBox("ERRORE! Altezza Gradone posteriore troppo grande!" & Chr(13) & _
                           "o Elevaziopne Muro troppo piccola")
                    Exit Sub
                End If
            Case 6      ' Muro a Gradoni senza gradone anteriore
                i_Post = 0
                If i_Elev * H_elev + S_Testa > B_Fond + Tolleranza Then
                    MsgBox("ERRORE! Larghezza Base fondazione troppo piccola!")
                    Exit Sub
                End If
                If i_Elev * H_elev + S_Testa + S_Gradone > B_Fond + Tolleranza Then
                    MsgBox("ERRORE! Larghezza Gradone posteriore troppo grande!" & Chr(13) & _
                           "o Base fondazione troppo piccola")
                    Exit Sub
                End If
                If H_Gradone > H_elev + Tolleranza Then
                    MsgBox("ERRORE! Altezza Gradone posteriore troppo grande!" & Chr(13) & _
                           "o Elevaziopne Muro troppo piccola")
                    Exit Sub
                End If
            Case 7      ' Muro Tipo 1 con nervature sulla testa muro
                i_Post = 0
                If S_Dente <= Tolleranza Then
                    MsgBox("ERRORE! Dente Fondazione di valle non presente. Cambiare tipologia")
                    Exit Sub
                End If
                If S_Dente + i_Elev * H_elev + S_Testa > B_Fond + Tolleranza Then
                    MsgBox("ERRORE! Larghezza Base fondazione troppo piccola!")
                    Exit Sub
                End If

                ' The rib checks for typologies 7 and 9 cover the same things: positive top and
                ' base widths, base that fits behind the wall, height within the elevation, and
                ' thickness within the spacing.
                If St_Nervatura <= Tolleranza Then
                    MsgBox("ERRORE! Larghezza Testa Nervature posteriori nulla o negativa")
                    Exit Sub
                End If
                If Sb_Nervatura <= Tolleranza Then
                    MsgBox("ERRORE! Larghezza Base Nervature posteriori nulla o negativa")
                    Exit Sub
                End If
                If S_Dente + i_Elev * H_elev + S_Testa + Sb_Nervatura > B_Fond + Tolleranza Then
                    MsgBox("ERRORE! Larghezza Base Nervature posteriori troppo grande!" & Chr(13) & _
                           "o Base fondazione troppo piccola")
                    Exit Sub
                End If
                If H_Nervatura <= Tolleranza Then
                    MsgBox("ERRORE! Altezza nervature non valida!")
                    Exit Sub
                End If
                If H_Nervatura > H_elev + Tolleranza Then
                    MsgBox("ERRORE! Altezza Nervature posteriori troppo grande!" & Chr(13) & _
                           "o Elevaziopne Muro troppo piccola")
                    Exit Sub
                End If
                ' SL_Nervatura over Inter_Nervatura is the fraction of wall length occupied by
                ' ribs. TBox_Gamma uses this ratio to spread the rib weight, so keeping SL at or
                ' below Inter keeps that factor at most 1 within tolerance.
                If SL_Nervatura > Inter_Nervatura + Tolleranza Then
                    MsgBox("ERRORE! Spessore longitudinale Nervature troppo grande!" & Chr(13) & _
                           "o Interasse Nervature troppo piccolo")
                    Exit Sub
                End If
            Case 8      ' Muro Tipo 2 con nervature sulla testa muro
                i_Post = 0
                If i_Elev * H_elev + S_Testa > B_Fond + Tolleranza Then
                    MsgBox("ERRORE! Larghezza Base fondazione troppo piccola!")
                    Exit Sub
                End If

                If St_Nervatura <= Tolleranza Then
                    MsgBox("ERRORE! Larghezza Testa Nervature Anteriori nulla o negativa!")
                    Exit Sub
                End If
                If Sb_Nervatura <= Tolleranza Then
                    MsgBox("ERRORE! Larghezza Base Nervature Anteriori nulla o negativa")
                    Exit Sub
                End If
                ' The typology 8 ribs stand in front of the wall. Their base runs left from the
                ' front foot at B_Fond - S_Testa - i_Elev*H_elev, and this check requires at least
                ' Tolleranza of foundation left in front of them.
                If B_Fond - S_Testa - i_Elev * H_elev - Sb_Nervatura < Tolleranza Then
                    MsgBox("ERRORE! Larghezza Base Nervature Anteriori troppo grande!" & Chr(13) & _
                           "o Larghezza Base fondazione troppo piccola!")
                    Exit Sub
                End If
                If H_Nervatura <= Tolleranza Then
                    MsgBox("ERRORE! Altezza nervature non valida!")
                    Exit Sub
                End If
                If H_Nervatura > H_elev + Tolleranza Then
                    MsgBox("ERRORE! Altezza Nervature Anteriori troppo grande!" & Chr(13) & _
                           "o Elevaziopne Muro troppo piccola")
                    Exit Sub
                End If
                If SL_Nervatura > Inter_Nervatura + Tolleranza Then
                    MsgBox("ERRORE! Spessore longitudinale Nervature troppo grande!" & Chr(13) & _
                           "o Interasse Nervature troppo piccolo")
                    Exit Sub
                End If
            Case 9      ' Muro Tipo 3 con nervature sulla testa muro
                i_Post = 0
                If i_Elev * H_elev + S_Testa > B_Fond + Tolleranza Then
                    MsgBox("ERRORE! Larghezza Base fondazione troppo piccola!")
                    Exit Sub
                End If
                If St_Nervatura <= Tolleranza Then
                    MsgBox("ERRORE! Larghezza Testa Nervature posteriori nulla o negativa")
                    Exit Sub
                End If
                If Sb_Nervatura <= Tolleranza Then
                    MsgBox("ERRORE! Larghezza Base Nervature posteriori nulla o negativa")
                    Exit Sub
                End If
                If i_Elev * H_elev + S_Testa + Sb_Nervatura > B_Fond + Tolleranza Then
                    MsgBox("ERRORE! Larghezza Base Nervature posteriori troppo grande!" & Chr(13) & _
                           "o Base fondazione troppo piccola")
                    Exit Sub
                End If
                If H_Nervatura <= Tolleranza Then
                    MsgBox("ERRORE! Altezza nervature non valida!")
                    Exit Sub
                End If
                If H_Nervatura > H_elev + Tolleranza Then
                    MsgBox("ERRORE! Altezza Nervature posteriori troppo grande!" & Chr(13) & _
                           "o Elevaziopne Muro troppo piccola")
                    Exit Sub
                End If
                If SL_Nervatura > Inter_Nervatura + Tolleranza Then
                    MsgBox("ERRORE! Spessore longitudinale Nervature troppo grande!" & Chr(13) & _
                           "o Interasse Nervature troppo piccolo")
                    Exit Sub
                End If
        End Select

        'Controllo se sono presenti già dati definiti
        Dim Risposta As MsgBoxResult
        ' More than two points in polygon 1 counts as existing geometry. DefaultButton2 makes
        ' Cancel the default answer, and choosing it returns without writing any vertex.
        If Numnp(1) > 2 Then
            Dim Stile As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2 Or _
                                       MsgBoxStyle.Question
            Risposta = MsgBox("I dati impostati andranno a sostituire quelli attualmente presenti" & _
                                   Chr(13) & Chr(10) & "Continuare ?", Stile, "Conferma Dati")
            If Risposta = MsgBoxResult.Cancel Then
                Call Ripristina_Originali()
                Exit Sub
            End If
        End If
        ' --------------------------
        ' Salvataggio dati geometrici
        Gamma_Mat(1) = Gamma_Materiale
        ' Material 1 takes the weight from the Gamma textbox and the first entry of Tipo_Forza.
        ' Material 2 is set the same way in the rib cases.
        Tipo_Mat(1) = Tipo_Forza(1)
        ' Every outline starts at (0,0) on the front bottom corner and runs counterclockwise:
        ' along the foundation bottom to (B_Fond,0), up the back side, over the wall head, down
        ' the front face, back to x = 0.
        Select Case Tipologia
            Case 1      ' Muro Tipo 1 (Classico da dimensionare)
                Numnp(1) = 8
                X(1, 1) = 0 : Y(1, 1) = 0
                X(1, 2) = B_Fond : Y(1, 2) = 0
                X(1, 3) = B_Fond : Y(1, 3) = H_Fond
                ' With the numbers used above plus B_Fond 2 and H_Fond 0.5: vertex 4 = (1.25,
                ' 0.5), 5 = (1.1, 3.5), 6 = (0.8, 3.5), 7 = (0.5, 0.5). The front face rises 0.3
                ' over 3 and the back face leans in 0.15.
                X(1, 4) = S_Dente + i_Elev * H_elev + S_Testa + i_Post * H_elev : Y(1, 4) = H_Fond
                X(1, 5) = S_Dente + i_Elev * H_elev + S_Testa : Y(1, 5) = Y(1, 4) + H_elev
                X(1, 6) = X(1, 5) - S_Testa : Y(1, 6) = Y(1, 5)
                X(1, 7) = S_Dente : Y(1, 7) = H_Fond
                X(1, 8) = 0 : Y(1, 8) = H_Fond
            Case 2      ' Muro su Fondazione di valle Esistente - Retro in Scavo
                ' Typology 2 has no foundation top on the back side. The back face rises straight
                ' from (B_Fond,0), so its top is at B_Fond - i_Post*H_elev, and the outline needs
                ' six vertices.
                Numnp(1) = 6
                X(1, 1) = 0 : Y(1, 1) = 0
                X(1, 2) = B_Fond : Y(1, 2) = 0
                X(1, 3) = B_Fond - i_Post * H_elev : Y(1, 3) = H_Fond + H_elev
                X(1, 4) = X(1, 3) - S_Testa : Y(1, 4) = Y(1, 3)
                X(1, 5) = X(1, 4) - i_Elev * H_elev : Y(1, 5) = H_Fond
                X(1, 6) = 0 : Y(1, 6) = H_Fond
            Case 3      ' Muro su Fondazione di valle Esistente - Retro in Sottosuolo a Forte Pend.
                ' Same shape as typology 1 without the tooth. The front face starts at (0,
                ' H_Fond), so vertices 7 and 8 of case 1 merge into one.
                Numnp(1) = 7
                X(1, 1) = 0 : Y(1, 1) = 0
                X(1, 2) = B_Fond : Y(1, 2) = 0
                X(1, 3) = B_Fond : Y(1, 3) = H_Fond
                X(1, 4) = i_Elev * H_elev + S_Testa + i_Post * H_elev : Y(1, 4) = H_Fond
                X(1, 5) = i_Elev * H_elev + S_Testa : Y(1, 5) = Y(1, 4) + H_elev
                X(1, 6) = X(1, 5) - S_Testa : Y(1, 6) = Y(1, 5)
                X(1, 7) = 0 : Y(1, 7) = H_Fond
            Case 4      ' Muro a Gradoni con gradone anteriore sopraelevato
                ' Vertices 4–6 trace the back step: up H_Gradone from the foundation top, then
                ' left S_Gradone to the wall's vertical back face, which climbs to the head at
                ' H_Fond + H_elev.
                Numnp(1) = 10
                X(1, 1) = 0 : Y(1, 1) = 0
                X(1, 2) = B_Fond : Y(1, 2) = 0
                X(1, 3) = B_Fond : Y(1, 3) = H_Fond
                X(1, 4) = S_Dente + i_Elev * H_elev + S_Testa + S_Gradone : Y(1, 4) = H_Fond
                X(1, 5) = X(1, 4) : Y(1, 5) = Y(1, 4) + H_Gradone
                X(1, 6) = X(1, 5) - S_Gradone : Y(1, 6) = Y(1, 5)
                X(1, 7) = X(1, 6) : Y(1, 7) = H_Fond + H_elev
                X(1, 8) = X(1, 7) - S_Testa : Y(1, 8) = Y(1, 7)
                X(1, 9) = S_Dente : Y(1, 9) = H_Fond
                X(1, 10) = 0 : Y(1, 10) = H_Fond
            Case 5      ' Muro a Gradoni con gradone anteriore Non sopraelevato
                ' Here the step rises from the foundation's back edge, so vertex 3 is already at
                ' H_Fond + H_Gradone and the foundation top on the back side is not part of the
                ' outline.
                Numnp(1) = 8
                X(1, 1) = 0 : Y(1, 1) = 0
                X(1, 2) = B_Fond : Y(1, 2) = 0
                X(1, 3) = B_Fond : Y(1, 3) = H_Fond + H_Gradone
                X(1, 4) = X(1, 3) - S_Gradone : Y(1, 4) = Y(1, 3)
                X(1, 5) = X(1, 4) : Y(1, 5) = H_Fond + H_elev
                X(1, 6) = X(1, 5) - S_Testa : Y(1, 6) = Y(1, 5)
                X(1, 7) = X(1, 6) - i_Elev * H_elev : Y(1, 7) = H_Fond
                X(1, 8) = 0 : Y(1, 8) = H_Fond
            Case 6      ' Muro a Gradoni senza gradone anteriore
                ' Like case 4 but the front face starts at x = 0, giving nine vertices instead of
                ' ten.
                Numnp(1) = 9
                X(1, 1) = 0 : Y(1, 1) = 0
                X(1, 2) = B_Fond : Y(1, 2) = 0
                X(1, 3) = B_Fond : Y(1, 3) = H_Fond
                X(1, 4) = i_Elev * H_elev + S_Testa + S_Gradone : Y(1, 4) = H_Fond
                X(1, 5) = X(1, 4) : Y(1, 5) = Y(1, 4) + H_Gradone
                X(1, 6) = X(1, 5) - S_Gradone : Y(1, 6) = Y(1, 5)
                X(1, 7) = X(1, 6) : Y(1, 7) = H_Fond + H_elev
                X(1, 8) = X(1, 7) - S_Testa : Y(1, 8) = Y(1, 7)
                X(1, 9) = 0 : Y(1, 9) = H_Fond
            Case 7      ' Muro Tipo 1 con nervature sulla testa muro
                ' The material count is raised only from 1 to 2, so a higher count already set is
                ' kept. The ribs use the equivalent weight Gamma_Nervatura computed in TBox_Gamma.
                If Nummat = 1 Then
                    Nummat = 2
                End If
                Gamma_Mat(2) = Gamma_Nervatura
                Tipo_Mat(2) = Tipo_Forza(1)
                Numnp(1) = 8
                X(1, 1) = 0 : Y(1, 1) = 0
                X(1, 2) = B_Fond : Y(1, 2) = 0
                X(1, 3) = B_Fond : Y(1, 3) = H_Fond
                X(1, 4) = S_Dente + i_Elev * H_elev + S_Testa : Y(1, 4) = H_Fond
                X(1, 5) = X(1, 4) : Y(1, 5) = Y(1, 4) + H_elev
                X(1, 6) = X(1, 5) - S_Testa : Y(1, 6) = Y(1, 5)
                X(1, 7) = S_Dente : Y(1, 7) = H_Fond
                X(1, 8) = 0 : Y(1, 8) = H_Fond

                ' The rib polygon is a trapezoid standing on the back foot, vertex 4 of polygon 1.
                ' Its left side runs along the wall's vertical back face, with width Sb at the
                ' base and St at height H_Nervatura. For example, foot x 1.1, Sb 0.6, St 0.2,
                ' H_Nervatura 2 gives (1.1,h), (1.7,h), (1.3,h+2), (1.1,h+2).
                Numnp(2) = 4
                X(2, 1) = X(1, 4) : Y(2, 1) = Y(1, 4)
                X(2, 2) = X(2, 1) + Sb_Nervatura : Y(2, 2) = Y(2, 1)
                X(2, 3) = X(2, 1) + St_Nervatura : Y(2, 3) = Y(2, 1) + H_Nervatura
                X(2, 4) = X(2, 1) : Y(2, 4) = Y(2, 3)
            Case 8      ' Muro Tipo 2 con nervature sulla testa muro
                If Nummat = 1 Then
                    Nummat = 2
                End If
                Gamma_Mat(2) = Gamma_Nervatura
                Tipo_Mat(2) = Tipo_Forza(1)
                Numnp(1) = 6
                X(1, 1) = 0 : Y(1, 1) = 0
                X(1, 2) = B_Fond : Y(1, 2) = 0
                X(1, 3) = B_Fond : Y(1, 3) = H_Fond + H_elev
                X(1, 4) = X(1, 3) - S_Testa : Y(1, 4) = Y(1, 3)
                X(1, 5) = X(1, 4) - i_Elev * H_elev : Y(1, 5) = H_Fond
                X(1, 6) = 0 : Y(1, 6) = H_Fond

                Numnp(2) = 4
                ' The front ribs end at the front foot X(1,5) and extend Sb_Nervatura toward x =
                ' 0. Their right edge leans by i_Elev per unit height to follow the sloped front
                ' face up to H_Nervatura, and the top is St_Nervatura wide.
                X(2, 1) = X(1, 5) - Sb_Nervatura : Y(2, 1) = Y(1, 5)
                X(2, 2) = X(1, 5) : Y(2, 2) = Y(1, 5)
                X(2, 3) = X(2, 2) + i_Elev * H_Nervatura : Y(2, 3) = Y(2, 2) + H_Nervatura
                X(2, 4) = X(2, 3) - St_Nervatura : Y(2, 4) = Y(2, 3)
            Case 9      ' Muro Tipo 3 con nervature sulla testa muro
                If Nummat = 1 Then
                    Nummat = 2
                End If
                Gamma_Mat(2) = Gamma_Nervatura
                Tipo_Mat(2) = Tipo_Forza(1)
                Numnp(1) = 7
                X(1, 1) = 0 : Y(1, 1) = 0
                X(1, 2) = B_Fond : Y(1, 2) = 0
                X(1, 3) = B_Fond : Y(1, 3) = H_Fond
                X(1, 4) = i_Elev * H_elev + S_Testa : Y(1, 4) = H_Fond
                X(1, 5) = X(1, 4) : Y(1, 5) = Y(1, 4) + H_elev
                X(1, 6) = X(1, 5) - S_Testa : Y(1, 6) = Y(1, 5)
                X(1, 7) = 0 : Y(1, 7) = H_Fond

                Numnp(2) = 4
                X(2, 1) = X(1, 4) : Y(2, 1) = Y(1, 4)
                X(2, 2) = X(2, 1) + Sb_Nervatura : Y(2, 2) = Y(2, 1)
                X(2, 3) = X(2, 1) + St_Nervatura : Y(2, 3) = Y(2, 1) + H_Nervatura
                X(2, 4) = X(2, 1) : Y(2, 4) = Y(2, 3)
        End Select
        'Attiva calcolo peso proprio muro e varianti
        Call Calcola_XMinimo_Muro()
        ' The extent routines run only after every vertex of the chosen typology has been written.
        Call Calcola_XMassimo_Muro()
        Call Calcola_YMinimo_Muro()
        Call Calcola_YMassimo_Muro()
        ' The geometry is marked as entered, and the computed and first-calculation flags are
        ' cleared after the outline changes.
        Input_Geometria = True
        Calcolato = 0
        Primo_Calcolo = 0
        Calcolato_Gstab = False
        Primo_Calcolo_Gstab = False
        MNT_Elevazione_Calcolati = False
        ' Vertices 1 and 2 are (0,0) and (B_Fond,0) in every typology, so these base points are
        ' always the two ends of the foundation bottom.
        Punto_Base_1.X = X(1, 1) : Punto_Base_1.Y = Y(1, 1)
        Punto_Base_2.X = X(1, 2) : Punto_Base_2.Y = Y(1, 2)

        Origine_Maglia.X = 0
        ' K starts at 0 and scans only polygon 1. Rib tops do not exceed H_Fond + H_elev within
        ' tolerance, so they sit no higher than the wall head. In the case 1 example the highest Y
        ' is 3.5, giving a mesh origin Y of 5.25.
        K = 0
        For I = 1 To Numnp(1)
            If Y(1, I) > K Then K = Y(1, I)
        Next I
        Origine_Maglia.Y = K * 1.5

        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs on every edit of the textbox. Val reads only the leading numeric part and accepts only
    ''' a dot as decimal separator, so "25,5" yields 25.
    ''' </summary>
    Private Sub TBox_Gamma_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBox_Gamma.TextChanged
        Dim Risultato As String
        Gamma_Materiale = Val(TBox_Gamma.Text)
        ' The rib weight is spread along the wall by the ratio of rib thickness to spacing. For
        ' example, 25 × 0.3 / 2.5 = 3. A zero spacing gives 0 instead of a division error.
        If Inter_Nervatura <> 0 Then
            Gamma_Nervatura = Gamma_Materiale * SL_Nervatura / Inter_Nervatura
        Else
            Gamma_Nervatura = 0
        End If
        ' Format$ writes the current culture's decimal separator. The pattern always ends with two
        ' decimals, so the separator is third from the end, and Mid overwrites it with a dot. For
        ' example, "3,00" becomes "3.00".
        Risultato = Format$(Gamma_Nervatura, "####0.00")
        Mid(Risultato, Len(Risultato) - 2, 1) = "."
        Tbox_Geq.Text = Risultato
    End Sub

End Class
