' Builds a fixed-width plain-text report block on pile foundation bearing capacity from
' module-level values computed elsewhere. It prints the pile type and correlation coefficient,
' then a two-column table (downhill and uphill piles) of analytical and characteristic base,
' lateral and transverse capacities, then the two pile spacings. Every number goes through the
' same pad-and-dot formatting so columns line up and the decimal mark is a dot whatever the
' machine's locale.
Option Strict Off
Option Explicit On

Partial Module Module4_Dettagli


    ''' <summary>
    ''' Returns the whole block as one string with CR+LF line endings; it only reads shared state
    ''' and changes nothing outside its locals.
    ''' </summary>
    Function Scrivi_Intestazione_Pali() As String

        Dim txt As String
        Dim Value As String
        Dim Title As String

        txt = ""
        txt = txt & "Caratteristiche di Capacità Portante dei Pali di Fondazione:" & vbCr & vbLf
        txt = txt & "------------------------------------------------------------" & vbCr & vbLf

        Title = " Tipologia Pali:           " & TIPOLOGIA_PALI & vbCr & vbLf
        txt = txt & Title

        ' Format yields at least "0.00" using the current culture's decimal separator;
        ' left-padding to nine characters right-aligns it, and since there are always two decimals
        ' the separator sits at position Len-2, which Mid then overwrites with a dot. Example in
        ' an Italian locale: 12.5 gives "12,50", padded to "    12,50", and position 7 becomes "."
        ' to give "    12.50". Values of nine or more characters are not padded and push the rest
        ' of the row right.
        Value = Format(Coeff_X, "#####0.00")
        If Len(Value) < 9 Then Value = StrDup(9 - Len(Value), " ") & Value
        Mid(Value, Len(Value) - 2, 1) = "."
        Title = " Coeff. di Correlazione:   x =" & Value
        ' The line break is added only inside these two branches, so with any other Normativa the
        ' coefficient line is ended by the first of the two following breaks and one blank line is
        ' lost.
        If Normativa = "NTC08" Then Title = Title & " (NTC08 - Tab.6.4.IV)" & vbCr & vbLf
        If Normativa = "NTC18" Then Title = Title & " (NTC18 - Tab.6.4.IV)" & vbCr & vbLf
        txt = txt & Title

        txt = txt & vbCr & vbLf
        txt = txt & vbCr & vbLf

        ' The headings are spaced to sit over the two nine-character fields that follow the "=" in
        ' each capacity row.
        txt = txt & "                                                          VALLE    MONTE" & vbCr & vbLf
        txt = txt & "---------------------------------------------------------------------------" & vbCr & vbLf

        Value = Format(Rcal_Base_Palo_Valle, "#####0.00")
        If Len(Value) < 9 Then Value = StrDup(9 - Len(Value), " ") & Value
        Mid(Value, Len(Value) - 2, 1) = "."
        Title = " Portata alla Base (analitica):    Rb,cal            =" & Value

        ' Value2 holds the second (uphill) column, while Value is reused for the first column of
        ' every row.
        Dim Value2 As String
        Value2 = Format(Rcal_Base_Palo_Monte, "#####0.00")
        If Len(Value2) < 9 Then Value2 = StrDup(9 - Len(Value2), " ") & Value2
        Mid(Value2, Len(Value2) - 2, 1) = "."
        Title = Title & Value2

        ' Units selects the suffix: 3 gives kN, 2 gives kg and 1 gives t, padded to the same
        ' three-character width. Any other value leaves the row without a unit. The same block
        ' repeats for each capacity row.
        If Units = 3 Then Title = Title & " kN"
        If Units = 2 Then Title = Title & " kg"
        If Units = 1 Then Title = Title & "  t"
        Title = Title & vbCr & vbLf
        txt = txt & Title

        Value = Format(Rcal_Later_Palo_Valle, "#####0.00")
        If Len(Value) < 9 Then Value = StrDup(9 - Len(Value), " ") & Value
        Mid(Value, Len(Value) - 2, 1) = "."
        Title = " Portata Laterale (analitica):     Rl,cal            =" & Value

        Value2 = Format(Rcal_Later_Palo_Monte, "#####0.00")
        If Len(Value2) < 9 Then Value2 = StrDup(9 - Len(Value2), " ") & Value2
        Mid(Value2, Len(Value2) - 2, 1) = "."
        Title = Title & Value2

        If Units = 3 Then Title = Title & " kN"
        If Units = 2 Then Title = Title & " kg"
        If Units = 1 Then Title = Title & "  t"
        Title = Title & vbCr & vbLf
        txt = txt & Title

        Value = Format(Rcal_Taglio_Palo_Valle, "#####0.00")
        If Len(Value) < 9 Then Value = StrDup(9 - Len(Value), " ") & Value
        Mid(Value, Len(Value) - 2, 1) = "."
        Title = " Portata Trasversale (analitica):  Rtr,cal           =" & Value

        Value2 = Format(Rcal_Taglio_Palo_Monte, "#####0.00")
        If Len(Value2) < 9 Then Value2 = StrDup(9 - Len(Value2), " ") & Value2
        Mid(Value2, Len(Value2) - 2, 1) = "."
        Title = Title & Value2

        If Units = 3 Then Title = Title & " kN"
        If Units = 2 Then Title = Title & " kg"
        If Units = 1 Then Title = Title & "  t"
        Title = Title & vbCr & vbLf
        txt = txt & Title

        txt = txt & "---------------------------------------------------------------------------" & vbCr & vbLf

        ' The labels say each characteristic value is the analytical one divided by x, but this
        ' function only prints the stored Rk values and does not compute or check them.
        Value = Format(Rk_Base_Palo_Valle, "#####0.00")
        If Len(Value) < 9 Then Value = StrDup(9 - Len(Value), " ") & Value
        Mid(Value, Len(Value) - 2, 1) = "."
        Title = " Resist. Caratteristica alla Base: Rb,k  = Rb_cal/x  =" & Value

        Value2 = Format(Rk_Base_Palo_Monte, "#####0.00")
        If Len(Value2) < 9 Then Value2 = StrDup(9 - Len(Value2), " ") & Value2
        Mid(Value2, Len(Value2) - 2, 1) = "."
        Title = Title & Value2

        If Units = 3 Then Title = Title & " kN"
        If Units = 2 Then Title = Title & " kg"
        If Units = 1 Then Title = Title & "  t"
        Title = Title & vbCr & vbLf
        txt = txt & Title

        Value = Format(Rk_Later_Palo_Valle, "#####0.00")
        If Len(Value) < 9 Then Value = StrDup(9 - Len(Value), " ") & Value
        Mid(Value, Len(Value) - 2, 1) = "."
        Title = " Resist. Caratteristica Laterale:  Rl,k  = Rl_cal/x  =" & Value

        Value2 = Format(Rk_Later_Palo_Monte, "#####0.00")
        If Len(Value2) < 9 Then Value2 = StrDup(9 - Len(Value2), " ") & Value2
        Mid(Value2, Len(Value2) - 2, 1) = "."
        Title = Title & Value2

        If Units = 3 Then Title = Title & " kN"
        If Units = 2 Then Title = Title & " kg"
        If Units = 1 Then Title = Title & "  t"
        Title = Title & vbCr & vbLf
        txt = txt & Title

        Value = Format(Rk_Taglio_Palo_Valle, "#####0.00")
        If Len(Value) < 9 Then Value = StrDup(9 - Len(Value), " ") & Value
        Mid(Value, Len(Value) - 2, 1) = "."
        Title = " Resist. Caratteristica Trasv.:    Rtr,k = Rtr_cal/x =" & Value

        Value2 = Format(Rk_Taglio_Palo_Monte, "#####0.00")
        If Len(Value2) < 9 Then Value2 = StrDup(9 - Len(Value2), " ") & Value2
        Mid(Value2, Len(Value2) - 2, 1) = "."
        Title = Title & Value2

        If Units = 3 Then Title = Title & " kN"
        If Units = 2 Then Title = Title & " kg"
        If Units = 1 Then Title = Title & "  t"
        Title = Title & vbCr & vbLf
        txt = txt & Title

        txt = txt & "---------------------------------------------------------------------------" & vbCr & vbLf

        ' The spacing rows show a single value, not two columns, and are always labelled in metres
        ' regardless of Units.
        Value = Format(iv_Micro, "#####0.00")
        If Len(Value) < 9 Then Value = StrDup(9 - Len(Value), " ") & Value
        Mid(Value, Len(Value) - 2, 1) = "."
        Title = " interasse pali di valle:          iv  =" & Value & " m"
        Title = Title & vbCr & vbLf
        txt = txt & Title

        Value = Format(im_Micro, "#####0.00")
        If Len(Value) < 9 Then Value = StrDup(9 - Len(Value), " ") & Value
        Mid(Value, Len(Value) - 2, 1) = "."
        Title = " interasse pali di monte:          im  =" & Value & " m"
        Title = Title & vbCr & vbLf
        txt = txt & Title


        ' The result is returned by assigning to the function name.
        Scrivi_Intestazione_Pali = txt

    End Function


    
End Module
