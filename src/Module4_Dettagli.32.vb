' Builds the fixed-width text of a report table on load actions, plus a section banner.
' Scrivi_Intest_record gives the column header, with the unit row chosen by the shared Units
' setting. Scrivi_Record gives one matching row with two-decimal numeric columns, and
' Scrivi_Intestazione_Verifiche gives the banner for the checks section. Each function returns a
' string ending in vbCrLf, which the caller concatenates.
Imports VB = Microsoft.VisualBasic
Partial Module Module4_Dettagli

    Function Scrivi_Intest_record() As String

        Dim Intest As String

        Intest = "=======================================================================================================================" & vbCrLf
        Intest = Intest & "Azione                     Tipo Azione                  F     Coef      F_Vd     F_Hd    x      y        Mrib     Mstab" & vbCrLf
        ' Units 3, 2 and 1 select kN, kg and t labels; any other value leaves the header without a
        ' units row.
        If Units = 3 Then Intest = Intest & "                                                      [kN]    [-]       [kN]     [kN]   [m]    [m]      [kNm]     [kNm]" & vbCrLf
        If Units = 2 Then Intest = Intest & "                                                      [kg]    [-]       [kg]     [kg]   [m]    [m]      [kgm]     [kgm]" & vbCrLf
        If Units = 1 Then Intest = Intest & "                                                       [t]    [-]        [t]      [t]   [m]    [m]       [tm]      [tm]" & vbCrLf
        Intest = Intest & "=======================================================================================================================" & vbCrLf

        Scrivi_Intest_record = Intest

    End Function
    ''' <summary>
    ''' Decrizione and Fav are appended unchanged, so the caller must pad them to line up with the
    ''' header columns. Each number is right-aligned to a fixed width, which grows rather than
    ''' truncates if a value is too long.
    ''' </summary>
    Function Scrivi_Record(ByVal Decrizione As String, ByVal Tipo_Az As String, ByVal Fav As String, ByVal ForzaTot As Single, ByVal coeff As Single, ByVal ForzaV As Single, ByVal ForzaH As Single, ByVal x_coord As Single, ByVal y_coord As Single, ByVal M_rib As Single, ByVal M_stab As Single) As String

        Dim Riga As String
        Dim St As String

        Riga = ""

        Riga = Riga & Decrizione

        St = Tipo_Az
        ' Pads the action type on the right to 19 characters; a longer value is kept whole and
        ' shifts every later column.
        If Len(St) < 19 Then St = St & VB.StrDup(19 - Len(St), " ")
        Riga = Riga & St

        Riga = Riga & Fav

        ' Example: ForzaTot 12.5 under a comma-decimal locale formats as "12,50" and is
        ' left-padded to "   12,50".
        St = VB.Format(ForzaTot, "####0.00")
        If Len(St) < 8 Then St = VB.StrDup(8 - Len(St), " ") & St
        ' Overwrites the third character from the end, the decimal separator, with a dot, so "
        ' 12,50" becomes "   12.50" whatever the locale; the same step follows every numeric
        ' column.
        Mid(St, Len(St) - 2, 1) = "."
        Riga = Riga & St

        St = VB.Format(coeff, "###0.00")
        If Len(St) < 7 Then St = VB.StrDup(7 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        Riga = Riga & St

        St = VB.Format(ForzaV, "######0.00")
        If Len(St) < 10 Then St = VB.StrDup(10 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        Riga = Riga & St

        St = VB.Format(ForzaH, "#####0.00")
        If Len(St) < 9 Then St = VB.StrDup(9 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        Riga = Riga & St

        St = VB.Format(x_coord, "###0.00")
        If Len(St) < 7 Then St = VB.StrDup(7 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        Riga = Riga & St

        St = VB.Format(y_coord, "###0.00")
        If Len(St) < 7 Then St = VB.StrDup(7 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        Riga = Riga & St

        St = VB.Format(M_rib, "######0.00")
        If Len(St) < 10 Then St = VB.StrDup(10 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        Riga = Riga & St

        St = VB.Format(M_stab, "######0.00")
        If Len(St) < 10 Then St = VB.StrDup(10 - Len(St), " ") & St
        Mid(St, Len(St) - 2, 1) = "."
        Riga = Riga & St

        Riga = Riga & vbCrLf

        Scrivi_Record = Riga

    End Function

    ''' <summary>
    ''' Returns a centred banner framed by double rules and blank lines, with no dependence on
    ''' Units.
    ''' </summary>
    Function Scrivi_Intestazione_Verifiche() As String

        Dim Stringa As String

        Stringa = ""

        Stringa = Stringa & vbCrLf
        Stringa = Stringa & vbCrLf
        Stringa = Stringa & "==============================================================" & vbCrLf
        Stringa = Stringa & "==============================================================" & vbCrLf
        Stringa = Stringa & vbCrLf
        Stringa = Stringa & "                 ***  V E R I F I C H E   ***                 " & vbCrLf
        Stringa = Stringa & vbCrLf
        Stringa = Stringa & "==============================================================" & vbCrLf
        Stringa = Stringa & "==============================================================" & vbCrLf
        Stringa = Stringa & vbCrLf

        Scrivi_Intestazione_Verifiche = Stringa

    End Function


End Module
