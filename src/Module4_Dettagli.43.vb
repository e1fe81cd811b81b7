' Builds fixed-width text for a detailed report of bending moment, axial and shear forces at a
' section: one function writes a single action row and the other writes the section header with a
' legend. Both right-align numbers with leading spaces and then overwrite the decimal separator
' with a dot, so the output does not depend on the locale. The header reads section geometry from
' module-level arrays at index nro_sezione_trovata, which must be set before the call. Its legend
' names the columns in the order the row function writes them.
Partial Module Module4_Dettagli

    ''' <summary>
    ''' Returns one CRLF-terminated row: three text fields followed by seven numeric columns of
    ''' widths 8, 7, 10, 9, 7, 7 and 10.
    ''' </summary>
    Public Function Scrivi_Record1(ByVal Decrizione As String, ByVal Tipo_Az As String, ByVal Fav As String, ByVal ForzaTot As Single, ByVal coeff As Single, ByVal ForzaV As Single, ByVal ForzaH As Single, ByVal x_relat As Single, ByVal y_relat As Single, ByVal Momento As Single) As String
        Dim s As String = ""
        Dim t As String = ""

        s += Decrizione

        t = Tipo_Az
        ' Pads the action type on the right to 19 characters. Longer values are kept whole, which
        ' shifts every later column.
        If Len(t) < 19 Then t += StrDup(19 - Len(t), " ")
        s += t

        ' Decrizione and Fav are appended exactly as passed, so the caller controls their widths.
        s += Fav

        t = Format(ForzaTot, "####0.00")
        If Len(t) < 8 Then t = StrDup(8 - Len(t), " ") + t
        ' The two-decimal format puts the separator third from the end. For example, 12.5 in a
        ' comma locale formats as "12,50", is padded to "   12,50", and becomes "   12.50".
        Mid$(t, Len(t) - 2, 1) = "."
        s += t

        t = Format(coeff, "###0.00")
        If Len(t) < 7 Then t = StrDup(7 - Len(t), " ") + t
        Mid$(t, Len(t) - 2, 1) = "."
        s += t

        t = Format(ForzaV, "######0.00")
        If Len(t) < 10 Then t = StrDup(10 - Len(t), " ") + t
        Mid$(t, Len(t) - 2, 1) = "."
        s += t

        t = Format(ForzaH, "#####0.00")
        If Len(t) < 9 Then t = StrDup(9 - Len(t), " ") + t
        Mid$(t, Len(t) - 2, 1) = "."
        s += t

        t = Format(x_relat, "###0.00")
        If Len(t) < 7 Then t = StrDup(7 - Len(t), " ") + t
        Mid$(t, Len(t) - 2, 1) = "."
        s += t

        t = Format(y_relat, "###0.00")
        If Len(t) < 7 Then t = StrDup(7 - Len(t), " ") + t
        Mid$(t, Len(t) - 2, 1) = "."
        s += t

        t = Format(Momento, "######0.00")
        If Len(t) < 10 Then t = StrDup(10 - Len(t), " ") + t
        Mid$(t, Len(t) - 2, 1) = "."
        s += t

        ' Each row ends its own line, so callers can concatenate rows directly after the header.
        s += vbCrLf

        Scrivi_Record1 = s

    End Function

    Public Function Scrivi_Intestazione_Calcolo_MNT_F_POSTERIORE() As String
        Dim str_app As String
        Dim str_1 As String
        Dim t As String
        str_app = ""
        str_app += vbCr & vbLf
        str_app += vbCr & vbLf
        str_app += "==========================================================================" & vbCr & vbLf
        str_app += "***  DETTAGLIO CALCOLO SOLLECITAZIONI M-N-T NELLA SEZIONE SPECIFICATA  ***" & vbCr & vbLf
        str_app += "==========================================================================" & vbCr & vbLf
        str_app += "Sezione FONDAZIONE POSTERIORE" & vbCr & vbLf

        ' All geometry in the header comes from entry nro_sezione_trovata of the posterior-section
        ' arrays.
        t = Format(X_Sez_Post(nro_sezione_trovata), "####0.00")
        If Len(t) < 8 Then t = StrDup(8 - Len(t), " ") + t
        Mid$(t, Len(t) - 2, 1) = "."
        str_1 = "Sezione verticale alla distanza:  x = " + t + " m   (da estremo sx fondazione)"
        str_app += str_1 + vbCr & vbLf

        ' The thickness is Y2 − Y1. For example, with Y1 = 0.50 and Y2 = 1.30 the printed value is
        ' "    0.80".
        t = Format(Y2_Sez_Post(nro_sezione_trovata) - Y1_Sez_Post(nro_sezione_trovata), "####0.00")
        If Len(t) < 8 Then t = StrDup(8 - Len(t), " ") + t
        Mid$(t, Len(t) - 2, 1) = "."
        str_1 = "Altezza della sezione (Spessore): h = " + t + " m"
        str_app += str_1 + vbCr & vbLf

        ' The section centre's xs repeats the x printed above, because both come from the same
        ' array entry.
        t = Format(X_Sez_Post(nro_sezione_trovata), "####0.00")
        If Len(t) < 8 Then t = StrDup(8 - Len(t), " ") + t
        Mid$(t, Len(t) - 2, 1) = "."
        str_1 = "Coordinate del centro sezione:    xs= " + t + " m"
        str_app += str_1 + vbCr & vbLf

        ' The centre's ys is the midpoint of Y1 and Y2, so the example above gives 0.90.
        t = Format((Y2_Sez_Post(nro_sezione_trovata) + Y1_Sez_Post(nro_sezione_trovata)) / 2, "####0.00")
        If Len(t) < 8 Then t = StrDup(8 - Len(t), " ") + t
        Mid$(t, Len(t) - 2, 1) = "."
        str_1 = "                                  ys= " + t + " m"
        str_app += str_1 + vbCr & vbLf

        str_app += "----------------------------------------------" & vbCr & vbLf
        ' The legend lines follow the order of the numeric columns written by Scrivi_Record1.
        str_app += "Legenda:  " & vbCr & vbLf
        str_app += "F     = valore dell'azione" & vbCr & vbLf
        str_app += "Coef  = coefficiente di combinazione dell'azione" & vbCr & vbLf
        str_app += "Fv    = Componente Verticale di calcolo dell'azione (T)" & vbCr & vbLf
        str_app += "Fh    = Componente Orizzont. di calcolo dell'azione (N)" & vbCr & vbLf
        str_app += "x,y   = coordinate punto di applicazione dell'azione (rispetto al centro della sezione)" & vbCr & vbLf
        str_app += "M     = Momento flettente (rispetto al centro della sezione)" & vbCr & vbLf
        str_app += vbCr & vbLf
        str_app += "N.B. Le spinte del terreno sono già quelle di combinazione con quelle dell'eventuale sovraccarico" & vbCr & vbLf
        str_app += "     (es. 1.3*st + 1.5*sq)" & vbCr & vbLf
        str_app += vbCr & vbLf

        Scrivi_Intestazione_Calcolo_MNT_F_POSTERIORE = str_app

    End Function

End Module
