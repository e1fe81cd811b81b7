' Builds the plain-text header of the M-N-T stress detail for the front foundation section,
' reading the shared X_Sez_Ant, Y1_Sez_Ant and Y2_Sez_Ant arrays at index nro_sezione_trovata,
' which must already be set.
Partial Module Module4_Dettagli

    Public Function Scrivi_Intestazione_Calcolo_MNT_F_ANTERIORE() As String

        '-----------------------------------
        ' Funzione che restituisce l'intestazione del dettaglio di Calcolo M-N-T
        ' per la sezione specificata.
        '-----------------------------------

        Dim s As String = ""
        Dim s2 As String = ""

        s = s & vbCrLf
        s = s & vbCrLf
        s = s & "==========================================================================" & vbCrLf
        s = s & "***  DETTAGLIO CALCOLO SOLLECITAZIONI M-N-T NELLA SEZIONE SPECIFICATA  ***" & vbCrLf
        s = s & "==========================================================================" & vbCrLf
        s = s & "Sezione FONDAZIONE ANTERIORE" & vbCrLf
        ' Each number is formatted with two decimals and left-padded to 8 characters. Mid then
        ' overwrites the third character from the end, which is always the decimal separator, with
        ' a dot whatever the locale (3.5 gives "    3,50" and then "    3.50").
        s2 = Format(X_Sez_Ant(nro_sezione_trovata), "####0.00")
        If Len(s2) < 8 Then s2 = StrDup(8 - Len(s2), " ") & s2
        Mid(s2, Len(s2) - 2, 1) = "."
        s2 = "Sezione verticale alla distanza:  x = " & s2 & " m   (da estremo sx fondazione)"
        s = s & s2 & vbCrLf
        ' Thickness is the vertical span Y2 minus Y1 of the section.
        s2 = Format(Y2_Sez_Ant(nro_sezione_trovata) - Y1_Sez_Ant(nro_sezione_trovata), "####0.00")
        If Len(s2) < 8 Then s2 = StrDup(8 - Len(s2), " ") & s2
        Mid(s2, Len(s2) - 2, 1) = "."
        s2 = "Altezza della sezione (Spessore): h = " & s2 & " m"
        s = s & s2 & vbCrLf
        ' The centre abscissa is the same value as the section distance x.
        s2 = Format(X_Sez_Ant(nro_sezione_trovata), "####0.00")
        If Len(s2) < 8 Then s2 = StrDup(8 - Len(s2), " ") & s2
        Mid(s2, Len(s2) - 2, 1) = "."
        s2 = "Coordinate del centro sezione:    xs= " & s2 & " m"
        s = s & s2 & vbCrLf
        ' The centre ordinate is the midpoint of Y1 and Y2 (for example 0.00 and 0.80 give 0.40).
        s2 = Format((Y2_Sez_Ant(nro_sezione_trovata) + Y1_Sez_Ant(nro_sezione_trovata)) / 2, "####0.00")
        If Len(s2) < 8 Then s2 = StrDup(8 - Len(s2), " ") & s2
        Mid(s2, Len(s2) - 2, 1) = "."
        s2 = "                                  ys= " & s2 & " m"
        s = s & s2 & vbCrLf

        s = s & "----------------------------------------------" & vbCrLf
        s = s & "Legenda:  " & vbCrLf
        s = s & "F     = valore dell'azione" & vbCrLf
        s = s & "Coef  = coefficiente di combinazione dell'azione" & vbCrLf
        s = s & "Fv    = Componente Verticale di calcolo dell'azione (T)" & vbCrLf
        s = s & "Fh    = Componente Orizzont. di calcolo dell'azione (N)" & vbCrLf
        s = s & "x,y   = coordinate punto di applicazione dell'azione (rispetto al centro della sezione)" & vbCrLf
        s = s & "M     = Momento flettente (rispetto al centro della sezione)" & vbCrLf
        s = s & vbCrLf
        s = s & vbCrLf

        ' The returned text begins and ends with two blank lines.
        Return s

    End Function

End Module
