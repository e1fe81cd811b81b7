' Builds a fixed-width plain-text report of the slices that divide a sliding mass, with one row
' per vertical segment of each slice, for the case picked by the index pair i, j. The single
' function reads module-level arrays indexed by (i, j, slice, segment) and the global Units
' setting. It returns the whole table as one CRLF-terminated string and does not write it
' anywhere.
Option Strict Off
Option Explicit On

Partial Module Module4_Dettagli

    ''' <summary>
    ''' The result holds the header, legend, column titles and data rows; when NCONCI(i, j) is zero
    ''' or less, only the headings and the two rule lines come back.
    ''' </summary>
    Public Function Scrivi_geometria_Conci(ByVal i As Integer, ByVal j As Integer) As String

        Dim testo As String
        Dim linea As String
        Dim NC, NT As Integer


        testo = ""

        testo = testo & "===================================================================" & vbCrLf
        testo = testo & "  CARATTERISTICHE GEOMETRICHE CONCI SUDDIVISIONE MASSA SCIVOLANTE  " & vbCrLf
        testo = testo & "===================================================================" & vbCrLf
        testo = testo & "Legenda:" & vbCrLf
        testo = testo & " TR    = Tratto di suddivisione verticale del concio" & vbCrLf
        testo = testo & " Mat.  = Nro strato terreno costituente" & vbCrLf
        testo = testo & " x1    = Ascissa sx (inizio concio)" & vbCrLf
        testo = testo & " x2    = Ascissa dx (fine concio)" & vbCrLf
        testo = testo & " y1i   = quota inferiore sx tratto" & vbCrLf
        testo = testo & " y1s   = quota superiore sx tratto" & vbCrLf
        testo = testo & " y2i   = quota inferiore dx tratto" & vbCrLf
        testo = testo & " y2s   = quota superiore dx tratto" & vbCrLf
        testo = testo & " xg    = Ascissa baricentro tratto" & vbCrLf
        testo = testo & " yg    = Ordin.  baricentro tratto" & vbCrLf
        testo = testo & vbCrLf
        testo = testo & "Concio  TR  Mat.      x1       x2      y1i      y1s      y2i      y2s       xg       yg     Area     Peso" & vbCrLf
        ' Only the unit of the weight column changes with Units: 1 gives t, 2 gives kg and 3 gives
        ' kN. Any other value leaves the units line out, so the table has one heading row fewer.
        If Units = 1 Then
            testo = testo & "  n.    n.   n.      [m]      [m]      [m]      [m]      [m]      [m]      [m]      [m]     [m2]      [t]" & vbCrLf
        End If
        If Units = 2 Then
            testo = testo & "  n.    n.   n.      [m]      [m]      [m]      [m]      [m]      [m]      [m]      [m]     [m2]     [kg]" & vbCrLf
        End If
        If Units = 3 Then
            testo = testo & "  n.    n.   n.      [m]      [m]      [m]      [m]      [m]      [m]      [m]      [m]     [m2]     [kN]" & vbCrLf
        End If
        testo = testo & "---------------------------------------------------------------------------------------------------------------" & vbCrLf
        ' Slices share their boundaries: slice NC runs from XCONCI(i, j, NC - 1) to XCONCI(i, j,
        ' NC), so XCONCI must be filled from index 0 to NCONCI(i, j).
        For NC = 1 To NCONCI(i, j)

            For NT = 1 To Ntratti_Concio(i, j, NC)
                ' The integer columns are padded by literal spaces in the format masks; for
                ' example NC = 7, NT = 3 and layer 2 give " 007", "    03" and "  02 ".
                linea = Format(NC, " 000")
                linea = linea & Format(NT, "    00")
                linea = linea & Format(N_Strato_Tratto(i, j, NC, NT), "  00 ")
                testo = testo & linea
                ' Every numeric column takes the same three steps: format it with two decimals,
                ' left-pad it with spaces to 9 characters, then overwrite the third-from-last
                ' character with a dot. This makes the decimal mark a dot whatever separator the
                ' current culture gives. For example, 12.5 formats as "12,50" under a comma
                ' culture, pads to "    12,50" and becomes "    12.50". Values wider than 9
                ' characters are not padded and push the later columns right.
                linea = Format(XCONCI(i, j, NC - 1), "#####0.00")
                If Len(linea) < 9 Then linea = StrDup(9 - Len(linea), " ") & linea
                Mid(linea, Len(linea) - 2, 1) = "."
                testo = testo & linea
                linea = Format(XCONCI(i, j, NC), "#####0.00")
                If Len(linea) < 9 Then linea = StrDup(9 - Len(linea), " ") & linea
                Mid(linea, Len(linea) - 2, 1) = "."
                testo = testo & linea
                linea = Format(Y1i_Tratto(i, j, NC, NT), "#####0.00")
                If Len(linea) < 9 Then linea = StrDup(9 - Len(linea), " ") & linea
                Mid(linea, Len(linea) - 2, 1) = "."
                testo = testo & linea
                linea = Format(Y1s_Tratto(i, j, NC, NT), "#####0.00")
                If Len(linea) < 9 Then linea = StrDup(9 - Len(linea), " ") & linea
                Mid(linea, Len(linea) - 2, 1) = "."
                testo = testo & linea
                linea = Format(Y2i_Tratto(i, j, NC, NT), "#####0.00")
                If Len(linea) < 9 Then linea = StrDup(9 - Len(linea), " ") & linea
                Mid(linea, Len(linea) - 2, 1) = "."
                testo = testo & linea
                linea = Format(Y2s_Tratto(i, j, NC, NT), "#####0.00")
                If Len(linea) < 9 Then linea = StrDup(9 - Len(linea), " ") & linea
                Mid(linea, Len(linea) - 2, 1) = "."
                testo = testo & linea
                linea = Format(XG_Tratto(i, j, NC, NT), "#####0.00")
                If Len(linea) < 9 Then linea = StrDup(9 - Len(linea), " ") & linea
                Mid(linea, Len(linea) - 2, 1) = "."
                testo = testo & linea
                linea = Format(YG_Tratto(i, j, NC, NT), "#####0.00")
                If Len(linea) < 9 Then linea = StrDup(9 - Len(linea), " ") & linea
                Mid(linea, Len(linea) - 2, 1) = "."
                testo = testo & linea
                linea = Format(Area_Tratto(i, j, NC, NT), "#####0.00")
                If Len(linea) < 9 Then linea = StrDup(9 - Len(linea), " ") & linea
                Mid(linea, Len(linea) - 2, 1) = "."
                testo = testo & linea
                linea = Format(Peso_Tratto(i, j, NC, NT), "#####0.00")
                If Len(linea) < 9 Then linea = StrDup(9 - Len(linea), " ") & linea
                Mid(linea, Len(linea) - 2, 1) = "."
                testo = testo & linea
                ' Each segment row ends here, so a slice with several segments repeats its slice
                ' number, x1 and x2 on every row.
                testo = testo & vbCrLf
            Next NT
        Next NC
        testo = testo & "---------------------------------------------------------------------------------------------------------------" & vbCrLf

        ' Assigning to the function name sets the returned report.
        Scrivi_geometria_Conci = testo

    End Function

End Module
