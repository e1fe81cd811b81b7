' Builds the plain-text header for the detailed M-N-T stress report of a wall-stem section. It
' gives a title banner, then the section's height, thickness and centre, read from Y_Sez, X1_Sez
' and X2_Sez at index nro_sezione_trovata. It ends with a symbol legend and notes that earth and
' water thrusts are already combined. The caller must set nro_sezione_trovata to a valid index
' first, and the result is one CRLF-separated string.
Partial Module Module4_Dettagli


    Public Function Scrivi_Intestazione_Calcolo_MNT_ELEVAZIONE() As String
        Scrivi_Intestazione_Calcolo_MNT_ELEVAZIONE = ""
        Dim t_testo As String


        t_testo = ""
        t_testo = t_testo + vbCrLf
        t_testo = t_testo + vbCrLf
        t_testo = t_testo + "==========================================================================" + vbCrLf
        t_testo = t_testo + "***  DETTAGLIO CALCOLO SOLLECITAZIONI M-N-T NELLA SEZIONE SPECIFICATA  ***" + vbCrLf
        t_testo = t_testo + "==========================================================================" + vbCrLf
        t_testo = t_testo + "Sezione ELEVAZIONE MURO" + vbCrLf


        Dim t_numero As String

        ' Format then left-padding to 8 characters right-aligns the value in a column, e.g. 3.5
        ' gives "3.50", padded to "    3.50"; longer values are left unpadded.
        t_numero = Format(Y_Sez(nro_sezione_trovata), "####0.00")
        If Len(t_numero) < 8 Then t_numero = StrDup(8 - Len(t_numero), " ") + t_numero
        ' Overwrites the third-last character with "." so the decimal separator is a dot even when
        ' the locale formats "3,50", relying on exactly two decimals.
        Mid(t_numero, Len(t_numero) - 2, 1) = "."
        t_numero = "Sezione orizzontale alla quota:   y = " + t_numero + " m"
        t_testo = t_testo + t_numero + vbCrLf

        ' Thickness is X2 minus X1, so it comes out negative if X1 exceeds X2.
        t_numero = Format(X2_Sez(nro_sezione_trovata) - X1_Sez(nro_sezione_trovata), "####0.00")
        If Len(t_numero) < 8 Then t_numero = StrDup(8 - Len(t_numero), " ") + t_numero
        Mid(t_numero, Len(t_numero) - 2, 1) = "."
        t_numero = "Altezza della sezione (Spessore): h = " + t_numero + " m"
        t_testo = t_testo + t_numero + vbCrLf

        ' Centre x is the midpoint of the two faces, e.g. 0.20 and 0.60 give 0.40.
        t_numero = Format((X2_Sez(nro_sezione_trovata) + X1_Sez(nro_sezione_trovata)) / 2, "####0.00")
        If Len(t_numero) < 8 Then t_numero = StrDup(8 - Len(t_numero), " ") + t_numero
        Mid(t_numero, Len(t_numero) - 2, 1) = "."
        t_numero = "Coordinate del centro sezione:    xs= " + t_numero + " m"
        t_testo = t_testo + t_numero + vbCrLf

        ' ys repeats the section's own quota, since a horizontal section's centre lies at that
        ' height.
        t_numero = Format(Y_Sez(nro_sezione_trovata), "####0.00")
        If Len(t_numero) < 8 Then t_numero = StrDup(8 - Len(t_numero), " ") + t_numero
        Mid(t_numero, Len(t_numero) - 2, 1) = "."
        t_numero = "                                  ys= " + t_numero + " m"
        t_testo = t_testo + t_numero + vbCrLf


        t_testo = t_testo + "----------------------------------------------" + vbCrLf

        t_testo = t_testo + "Legenda:  " + vbCrLf
        t_testo = t_testo + "F     = valore dell'azione" + vbCrLf
        t_testo = t_testo + "Coef  = coefficiente di combinazione dell'azione" + vbCrLf
        t_testo = t_testo + "Fv    = Componente Verticale di calcolo dell'azione (N)" + vbCrLf
        t_testo = t_testo + "Fh    = Componente Orizzont. di calcolo dell'azione (T)" + vbCrLf
        t_testo = t_testo + "x,y   = coordinate punto di applicazione dell'azione (rispetto al centro della sezione)" + vbCrLf
        t_testo = t_testo + "M     = Momento flettente (rispetto al centro della sezione)" + vbCrLf

        t_testo = t_testo + vbCrLf
        t_testo = t_testo + "N.B. Le spinte del terreno sono già quelle di combinazione con quelle dell'eventuale sovraccarico" + vbCrLf
        t_testo = t_testo + "     (es. 1.3*st + 1.5*sq)" + vbCrLf

        t_testo = t_testo + "N.B. Le spinte idrostatiche sono già quelle di combinazione" + vbCrLf
        t_testo = t_testo + "Eventuali forze e coppie esterne aggiuntive sono considerate Sfavorevoli se ribaltanti" + vbCrLf


        t_testo = t_testo + vbCrLf

        Scrivi_Intestazione_Calcolo_MNT_ELEVAZIONE = t_testo

    End Function

End Module
