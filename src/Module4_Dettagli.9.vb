' Builds fixed-width text tables that report, for each wall segment, the surcharge vertical
' stress, the active coefficient and the effective active stress for the static case and for the
' Sisma Up and Sisma Dw cases, under M2 partial coefficients. Both functions only read
' module-level state that must be filled before they are called: the segment count, the depths
' y1_Segm/y2_Segm, Hw, Sovra, the vertical seismic coefficients and the per-segment coefficient
' and stress arrays. They return the whole table as one string. Scrivi_Tens_ka_Sovra_M2 takes its
' seismic columns from the plain arrays, while Scrivi_Tens_ka_Sovra_M2_RIB takes them from the
' RIB_ arrays. Each segment yields a row at y1 and a row at y2 that carry identical stress values.
Option Strict Off
Option Explicit On
Module Module4_Dettagli


#Region "Tensioni efficaci per sovraccarico - M2"

     ''' <summary>
     ''' Returns the M2 surcharge table using k_sism_V and the plain seismic arrays. Each row builds
     ''' its static, Sisma Up and Sisma Dw column groups in that order, matching the header.
     ''' </summary>
     Public Function Scrivi_Tens_ka_Sovra_M2() As String


        Dim Contatore As Integer
        Dim Intestazione As String
        Dim MyStringa1 As String

        MyStringa1 = ""

        ' The title line is 95 characters wide. That equals the sum of the column widths used
        ' below (4+9+10+7+9+12+7+9+12+7+9), so each value ends under its title.
        MyStringa1 = MyStringa1 & "===============================================================================================" & vbCrLf
        MyStringa1 = MyStringa1 & "TENSIONI EFFICACI ATTIVE - PER SOVRACCARICO - (Coeff. parziali M2)                             " & vbCrLf
        MyStringa1 = MyStringa1 & "===============================================================================================" & vbCrLf
        MyStringa1 = MyStringa1 & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        MyStringa1 = MyStringa1 & "Tratto     z      sig_V    ka     sig_a       sig_V    ka     sig_a       sig_V    ka     sig_a" & vbCrLf
        ' Units only chooses the unit labels; the values below are printed as stored, with no
        ' conversion. Any Units value other than 1, 2 or 3 leaves the table without a units line.
        If Units = 3 Then MyStringa1 = MyStringa1 & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        If Units = 2 Then MyStringa1 = MyStringa1 & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        If Units = 1 Then MyStringa1 = MyStringa1 & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        MyStringa1 = MyStringa1 & "===============================================================================================" & vbCrLf

        Dim Stringa As String

        Dim NumTer_Segm As Integer

        ' With N_Segmenti of zero or less the body never runs and only the header is returned.
        ' Each pass appends two data rows and a dashed separator.
        For Contatore = 1 To N_Segmenti

            NumTer_Segm = N_terreno_Segm(Contatore)

            ' The literal spaces in the format pad the number: 5 gives "  5" and, with the extra
            ' space for values under 10, "   5"; 12 gives "  12". Either way the field is 4
            ' characters, which holds up to 99.
            Stringa = Format(Contatore, "  ##")
            If Contatore < 10 Then Stringa = " " & Stringa

            ' When both ends of the segment are at or below Hw, the first two characters are
            ' overwritten with "**". For example, "   5" becomes "** 5", which flags the segment
            ' without changing the field width.
            If (y2_Segm(Contatore) <= Hw) And (y1_Segm(Contatore) <= Hw) Then
                Mid$(Stringa, 1, 2) = "**"
            End If

            MyStringa1 = MyStringa1 & Stringa


            ' Format follows the current culture, so a comma-decimal locale turns 3.5 into "3,50".
            ' After right-aligning to 9 characters, the character three from the end is the
            ' decimal separator, and it is forced to a period: "     3.50" in any locale. Longer
            ' results are not cut, so an oversized value pushes the rest of the row to the right.
            Stringa = Format(y1_Segm(Contatore), "#####0.00")
            If Len(Stringa) < 9 Then
                Stringa = StrDup(9 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            ' Sovra is a single value, so this static vertical stress is the same on every row. It
            ' uses a 10-character field with the same period fix.
            Stringa = Format(Sovra, "######0.00")
            If Len(Stringa) < 10 Then
                Stringa = StrDup(10 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            ' Coefficients have three decimals, so the separator is four characters from the end.
            ' For example, "0,297" has its comma at Len-3, and it becomes "  0.297".
            Stringa = Format(ka_D2(Contatore), "##0.000")
            If Len(Stringa) < 7 Then
                Stringa = StrDup(7 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 3, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            ' A negative active stress is printed as 0.00. Only the text is clamped; the array
            ' keeps its value.
            If Sig_q_ka_D2(Contatore) < 0 Then
                Stringa = Format(0, "#####0.00")
            Else
                Stringa = Format(Sig_q_ka_D2(Contatore), "#####0.00")
            End If
            If Len(Stringa) < 9 Then
                Stringa = StrDup(9 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            ' The Sisma Up vertical stress is computed here rather than read from an array:
            ' Sovra=10 with k_sism_V=0.05 gives 9.50. The 12-character field also creates the
            ' visual gap between column groups.
            Stringa = Format(Sovra * (1 - k_sism_V), "########0.00")
            If Len(Stringa) < 12 Then
                Stringa = StrDup(12 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            Stringa = Format(ka_SisUp_D2(Contatore), "##0.000")
            If Len(Stringa) < 7 Then
                Stringa = StrDup(7 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 3, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            ' The Sisma Up stress gets the same negative-to-zero display rule as the static one.
            If Sig_q_SisUp_D2(Contatore) < 0 Then
                Stringa = Format(0, "#####0.00")
            Else
                Stringa = Format(Sig_q_SisUp_D2(Contatore), "#####0.00")
            End If
            If Len(Stringa) < 9 Then
                Stringa = StrDup(9 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            ' Sisma Dw raises the surcharge by the same coefficient, so with the numbers above
            ' 10*(1+0.05) gives 10.50.
            Stringa = Format(Sovra * (1 + k_sism_V), "########0.00")
            If Len(Stringa) < 12 Then
                Stringa = StrDup(12 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            Stringa = Format(ka_SisDw_D2(Contatore), "##0.000")
            If Len(Stringa) < 7 Then
                Stringa = StrDup(7 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 3, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            If Sig_q_SisDw_D2(Contatore) < 0 Then
                Stringa = Format(0, "#####0.00")
            Else
                Stringa = Format(Sig_q_SisDw_D2(Contatore), "#####0.00")
            End If
            If Len(Stringa) < 9 Then
                Stringa = StrDup(9 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            ' This ends the y1 row. The y2 row below repeats every stress value of the segment, so
            ' the table shows one stress for the whole depth range of the segment.
            MyStringa1 = MyStringa1 & vbCrLf

            ' The 13-character width equals the 4-character number field plus the 9-character
            ' depth field of the first row. This places y2 directly under y1 and leaves the number
            ' column blank.
            Stringa = Format(y2_Segm(Contatore), "#########0.00")
            If Len(Stringa) < 13 Then
                Stringa = StrDup(13 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            Stringa = Format(Sovra, "######0.00")
            If Len(Stringa) < 10 Then
                Stringa = StrDup(10 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            ' The same per-segment coefficient as the y1 row; no value is interpolated between the
            ' two depths.
            Stringa = Format(ka_D2(Contatore), "##0.000")
            If Len(Stringa) < 7 Then
                Stringa = StrDup(7 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 3, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            If Sig_q_ka_D2(Contatore) < 0 Then
                Stringa = Format(0, "#####0.00")
            Else
                Stringa = Format(Sig_q_ka_D2(Contatore), "#####0.00")
            End If
            If Len(Stringa) < 9 Then
                Stringa = StrDup(9 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            ' The seismic vertical stresses are recomputed from Sovra and k_sism_V, so they match
            ' the y1 row exactly.
            Stringa = Format(Sovra * (1 - k_sism_V), "########0.00")
            If Len(Stringa) < 12 Then
                Stringa = StrDup(12 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            Stringa = Format(ka_SisUp_D2(Contatore), "##0.000")
            If Len(Stringa) < 7 Then
                Stringa = StrDup(7 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 3, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            If Sig_q_SisUp_D2(Contatore) < 0 Then
                Stringa = Format(0, "#####0.00")
            Else
                Stringa = Format(Sig_q_SisUp_D2(Contatore), "#####0.00")
            End If
            If Len(Stringa) < 9 Then
                Stringa = StrDup(9 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            Stringa = Format(Sovra * (1 + k_sism_V), "########0.00")
            If Len(Stringa) < 12 Then
                Stringa = StrDup(12 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            Stringa = Format(ka_SisDw_D2(Contatore), "##0.000")
            If Len(Stringa) < 7 Then
                Stringa = StrDup(7 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 3, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            If Sig_q_SisDw_D2(Contatore) < 0 Then
                Stringa = Format(0, "#####0.00")
            Else
                Stringa = Format(Sig_q_SisDw_D2(Contatore), "#####0.00")
            End If
            If Len(Stringa) < 9 Then
                Stringa = StrDup(9 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            MyStringa1 = MyStringa1 & vbCrLf
            ' A 95-character dashed line separates one segment's pair of rows from the next.
            MyStringa1 = MyStringa1 & "-----------------------------------------------------------------------------------------------" & vbCrLf


        Next Contatore


        ' The result ends with CRLF after the last separator, so callers can append further blocks
        ' directly.
        Return MyStringa1


    End Function

    ''' <summary>
    ''' Returns the same table layout, but the Sisma Up and Sisma Dw groups read RIB_k_sism_V,
    ''' RIB_ka_SisUp_D2, RIB_ka_SisDw_D2, RIB_Sig_q_SisUp_D2 and RIB_Sig_q_SisDw_D2. The static
    ''' group still uses ka_D2 and Sig_q_ka_D2, so for the same state its static columns equal those
    ''' of Scrivi_Tens_ka_Sovra_M2.
    ''' </summary>
    Public Function Scrivi_Tens_ka_Sovra_M2_RIB() As String


        Dim Contatore As Integer
        Dim Intestazione As String
        Dim MyStringa1 As String

        MyStringa1 = ""

        ' The header text is identical to the one in Scrivi_Tens_ka_Sovra_M2, so the two tables
        ' cannot be told apart by their titles alone.
        MyStringa1 = MyStringa1 & "===============================================================================================" & vbCrLf
        MyStringa1 = MyStringa1 & "TENSIONI EFFICACI ATTIVE - PER SOVRACCARICO - (Coeff. parziali M2)                             " & vbCrLf
        MyStringa1 = MyStringa1 & "===============================================================================================" & vbCrLf
        MyStringa1 = MyStringa1 & "                       Statiche                      Sisma Up                    Sisma Dw      " & vbCrLf
        MyStringa1 = MyStringa1 & "Tratto     z      sig_V    ka     sig_a       sig_V    ka     sig_a       sig_V    ka     sig_a" & vbCrLf
        If Units = 3 Then MyStringa1 = MyStringa1 & "  n.      [m]     [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]       [kPa]    [-]    [kPa]" & vbCrLf
        If Units = 2 Then MyStringa1 = MyStringa1 & "  n.      [m]    [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        If Units = 1 Then MyStringa1 = MyStringa1 & "  n.      [m]    [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]      [t/m2]    [-]   [t/m2]" & vbCrLf
        MyStringa1 = MyStringa1 & "===============================================================================================" & vbCrLf

        Dim Stringa As String

        Dim NumTer_Segm As Integer


        ' The loop has the same structure: two rows and a separator per segment, and only the
        ' header when there are no segments.
        For Contatore = 1 To N_Segmenti

            NumTer_Segm = N_terreno_Segm(Contatore)

            Stringa = Format(Contatore, "  ##")
            If Contatore < 10 Then Stringa = " " & Stringa

            ' The "**" flag uses the same Hw test as the other table, so both tables mark the same
            ' segments.
            If (y2_Segm(Contatore) <= Hw) And (y1_Segm(Contatore) <= Hw) Then
                Mid$(Stringa, 1, 2) = "**"
            End If

            MyStringa1 = MyStringa1 & Stringa


            Stringa = Format(y1_Segm(Contatore), "#####0.00")
            If Len(Stringa) < 9 Then
                Stringa = StrDup(9 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            Stringa = Format(Sovra, "######0.00")
            If Len(Stringa) < 10 Then
                Stringa = StrDup(10 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            ' The static coefficient and stress come from the plain arrays, so only the seismic
            ' groups differ from the other table.
            Stringa = Format(ka_D2(Contatore), "##0.000")
            If Len(Stringa) < 7 Then
                Stringa = StrDup(7 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 3, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            If Sig_q_ka_D2(Contatore) < 0 Then
                Stringa = Format(0, "#####0.00")
            Else
                Stringa = Format(Sig_q_ka_D2(Contatore), "#####0.00")
            End If
            If Len(Stringa) < 9 Then
                Stringa = StrDup(9 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            ' The vertical stress uses RIB_k_sism_V instead of k_sism_V. For example, Sovra=20
            ' with RIB_k_sism_V=0.10 gives 18.00 here and 22.00 in the Sisma Dw column.
            Stringa = Format(Sovra * (1 - RIB_k_sism_V), "########0.00")
            If Len(Stringa) < 12 Then
                Stringa = StrDup(12 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            ' This coefficient field is 7 characters wide with three decimals, so its separator is
            ' at Len-3, as in the static group.
            Stringa = Format(RIB_ka_SisUp_D2(Contatore), "##0.000")
            If Len(Stringa) < 7 Then
                Stringa = StrDup(7 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 3, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            ' A negative RIB stress is printed as 0.00, as in the static column.
            If RIB_Sig_q_SisUp_D2(Contatore) < 0 Then
                Stringa = Format(0, "#####0.00")
            Else
                Stringa = Format(RIB_Sig_q_SisUp_D2(Contatore), "#####0.00")
            End If
            If Len(Stringa) < 9 Then
                Stringa = StrDup(9 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            ' Sisma Dw adds RIB_k_sism_V to the same surcharge, mirroring the Up column's
            ' subtraction.
            Stringa = Format(Sovra * (1 + RIB_k_sism_V), "########0.00")
            If Len(Stringa) < 12 Then
                Stringa = StrDup(12 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            Stringa = Format(RIB_ka_SisDw_D2(Contatore), "##0.000")
            If Len(Stringa) < 7 Then
                Stringa = StrDup(7 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 3, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            If RIB_Sig_q_SisDw_D2(Contatore) < 0 Then
                Stringa = Format(0, "#####0.00")
            Else
                Stringa = Format(RIB_Sig_q_SisDw_D2(Contatore), "#####0.00")
            End If
            If Len(Stringa) < 9 Then
                Stringa = StrDup(9 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            ' This ends the y1 row. The y2 row repeats the same values, including the RIB seismic
            ' ones.
            MyStringa1 = MyStringa1 & vbCrLf

            ' The 13-character field is the number field plus the depth field, which keeps y2
            ' aligned under y1.
            Stringa = Format(y2_Segm(Contatore), "#########0.00")
            If Len(Stringa) < 13 Then
                Stringa = StrDup(13 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            Stringa = Format(Sovra, "######0.00")
            If Len(Stringa) < 10 Then
                Stringa = StrDup(10 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            Stringa = Format(ka_D2(Contatore), "##0.000")
            If Len(Stringa) < 7 Then
                Stringa = StrDup(7 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 3, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            If Sig_q_ka_D2(Contatore) < 0 Then
                Stringa = Format(0, "#####0.00")
            Else
                Stringa = Format(Sig_q_ka_D2(Contatore), "#####0.00")
            End If
            If Len(Stringa) < 9 Then
                Stringa = StrDup(9 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            ' This is recomputed from Sovra and RIB_k_sism_V, so it matches the y1 row's Sisma Up
            ' stress.
            Stringa = Format(Sovra * (1 - RIB_k_sism_V), "########0.00")
            If Len(Stringa) < 12 Then
                Stringa = StrDup(12 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            Stringa = Format(RIB_ka_SisUp_D2(Contatore), "##0.000")
            If Len(Stringa) < 7 Then
                Stringa = StrDup(7 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 3, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            If RIB_Sig_q_SisUp_D2(Contatore) < 0 Then
                Stringa = Format(0, "#####0.00")
            Else
                Stringa = Format(RIB_Sig_q_SisUp_D2(Contatore), "#####0.00")
            End If
            If Len(Stringa) < 9 Then
                Stringa = StrDup(9 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            ' Likewise recomputed, this matches the y1 row's Sisma Dw stress.
            Stringa = Format(Sovra * (1 + RIB_k_sism_V), "########0.00")
            If Len(Stringa) < 12 Then
                Stringa = StrDup(12 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            Stringa = Format(RIB_ka_SisDw_D2(Contatore), "##0.000")
            If Len(Stringa) < 7 Then
                Stringa = StrDup(7 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 3, 1) = "."
            MyStringa1 = MyStringa1 & Stringa


            If RIB_Sig_q_SisDw_D2(Contatore) < 0 Then
                Stringa = Format(0, "#####0.00")
            Else
                Stringa = Format(RIB_Sig_q_SisDw_D2(Contatore), "#####0.00")
            End If
            If Len(Stringa) < 9 Then
                Stringa = StrDup(9 - Len(Stringa), " ") & Stringa
            End If
            Mid$(Stringa, Len(Stringa) - 2, 1) = "."
            MyStringa1 = MyStringa1 & Stringa

            MyStringa1 = MyStringa1 & vbCrLf
            ' A 95-character separator closes the segment's pair of rows.
            MyStringa1 = MyStringa1 & "-----------------------------------------------------------------------------------------------" & vbCrLf


        Next Contatore


        ' As in the other table, the text ends with the last separator and CRLF.
        Return MyStringa1


    End Function

#End Region

End Module
