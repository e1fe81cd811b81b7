' Builds fixed-width plain-text tables of passive effective stresses from the surcharge QValle.
' Each function returns one table with static, seismic Up and seismic Down columns. Both functions
' only read module-level values: the segment count, the depths y1/y2, HwA, Units, QValle, the
' seismic coefficient and the per-segment kp and stress arrays. They return the whole table as one
' String and change no state. Those arrays must be filled, indexed 1 to Nro_SegmA, before either
' function is called. The second function repeats the first line for line but takes its seismic
' columns from the RIB_ variables; the static columns are the same in both.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module Module4_Dettagli

    ''' <summary>
    ''' Writes two text rows per segment: the first shows the segment number and the top depth y1,
    ''' the second the bottom depth y2. The stress, kp and sig_p fields come from the same index i
    ''' on both rows, so only z changes between them.
    ''' </summary>
    Public Function Scrivi_Tens_kp_Sovra_M1() As String

        Dim i As Integer

        Dim Str As String = ""
        Dim MyNewString As String
        Dim N As Integer


        ' The rules are 95 characters wide, matching a full data row: 4+9+10+7+9 = 39 for the
        ' static part plus 2 × (12+7+9) = 56 for the two seismic parts.
        Str = Str & "===============================================================================================" & vbCrLf
        Str = Str & "TENSIONI EFFICACI PASSIVE - PER SOVRACCARICO - (Coeff. parziali M1)                            " & vbCrLf
        Str = Str & "===============================================================================================" & vbCrLf
        Str = Str & "                       Statiche" & "                      Sisma Up" & _
                    "                    Sisma Dw      " & vbCrLf
        Str = Str & "Tratto     z      sig_V    kp     sig_p" & "       sig_V    kp     sig_p" & _
                    "       sig_V    kp     sig_p" & vbCrLf
        ' Units picks the unit label row: 3 gives kPa, 2 gives kg/m2 and 1 gives t/m2. Any other
        ' value leaves the table with no unit row. The numbers are printed as stored, with no
        ' conversion.
        If Units = 3 Then
            Str = Str & "  n.      [m]     [kPa]    [-]    [kPa]" & "       [kPa]    [-]    [kPa]" & _
                        "       [kPa]    [-]    [kPa]" & vbCrLf
        End If
        If Units = 2 Then
            Str = Str & "  n.      [m]    [kg/m2]   [-]   [kg/m2]" & "     [kg/m2]   [-]   [kg/m2]" & _
                        "     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        End If
        If Units = 1 Then
            Str = Str & "  n.      [m]    [t/m2]    [-]   [t/m2]" & "      [t/m2]    [-]   [t/m2]" & _
                        "      [t/m2]    [-]   [t/m2]" & vbCrLf
        End If
        Str = Str & "===============================================================================================" & vbCrLf

        ' If Nro_SegmA is below 1 the loop is skipped and only the header is returned.
        For i = 1 To Nro_SegmA
            N = N_terreno_SegmA(i)

            ' Spaces in the format are literal, so i = 3 gives "  3" and the next line pads it to
            ' "   3", while i = 12 gives "  12". Either way the field is 4 wide; from 100 upward
            ' it grows and shifts the row.
            MyNewString = VB.Format(i, "  ##")
            If i < 10 Then MyNewString = " " & MyNewString

            ' When both ends of the segment are at or below HwA in value, the first two characters
            ' are overwritten with "**" to flag the row. For i from 1 to 99 those two characters
            ' are blanks, so the number stays readable.
            If (y2_SegmA(i) <= HwA) And (y1_SegmA(i) <= HwA) Then
                Mid$(MyNewString, 1, 2) = "**"
            End If
            Str = Str & MyNewString

            ' z is right-aligned in 9 characters. Format writes the locale's decimal separator, so
            ' the character three from the end is forced to ".". For example, 2.5 gives "2,50" on
            ' a comma locale, is padded to "     2,50", and position 7 becomes ".", giving "
            ' 2.50". A value wider than the field is not cut, so the rest of the row shifts right.
            MyNewString = VB.Format(y1_SegmA(i), "#####0.00")
            If Len(MyNewString) < 9 Then MyNewString = New String(" ", 9 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            ' The static vertical stress is QValle itself, the same for every segment and on both
            ' rows.
            MyNewString = VB.Format(QValle, "######0.00")
            If Len(MyNewString) < 10 Then MyNewString = New String(" ", 10 - Len(MyNewString)) & MyNewString

            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString


            ' kp keeps three decimals, so its separator sits four from the end, hence Len - 3
            ' instead of Len - 2.
            MyNewString = VB.Format(kpA_D1(i), "##0.000")
            If Len(MyNewString) < 7 Then MyNewString = New String(" ", 7 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 3, 1) = "."
            Str = Str & MyNewString


            ' A negative passive stress is printed as 0.00; the array value itself is left
            ' unchanged.
            If Sig_qV_kp_D1(i) < 0 Then
                MyNewString = VB.Format(0, "#####0.00")
            Else
                MyNewString = VB.Format(Sig_qV_kp_D1(i), "#####0.00")
            End If
            If Len(MyNewString) < 9 Then MyNewString = New String(" ", 9 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString


            ' Sisma Up lowers the vertical stress by the factor (1 - k_sism_V) and Sisma Dw raises
            ' it by (1 + k_sism_V). With QValle = 10 and k_sism_V = 0.1 the two columns show 9.00
            ' and 11.00. The 12-wide field leaves extra blanks as column spacing.
            MyNewString = VB.Format(QValle * (1 - k_sism_V), "########0.00")
            If Len(MyNewString) < 12 Then MyNewString = New String(" ", 12 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            MyNewString = VB.Format(kp_SisUpA_D1(i), "##0.000")
            If Len(MyNewString) < 7 Then MyNewString = New String(" ", 7 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 3, 1) = "."
            Str = Str & MyNewString

            If Sig_qV_SisUp_D1(i) < 0 Then
                MyNewString = VB.Format(0, "#####0.00")
            Else
                MyNewString = VB.Format(Sig_qV_SisUp_D1(i), "#####0.00")
            End If
            If Len(MyNewString) < 9 Then MyNewString = New String(" ", 9 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            ' Same padding and separator fix as the Up column, using the factor 1 + k_sism_V.
            MyNewString = VB.Format(QValle * (1 + k_sism_V), "########0.00")
            If Len(MyNewString) < 12 Then MyNewString = New String(" ", 12 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            MyNewString = VB.Format(kp_SisDwA_D1(i), "##0.000")
            If Len(MyNewString) < 7 Then MyNewString = New String(" ", 7 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 3, 1) = "."
            Str = Str & MyNewString

            ' Same display-only clamp to 0.00 as the static and Up stresses.
            If Sig_qV_SisDw_D1(i) < 0 Then
                MyNewString = VB.Format(0, "#####0.00")
            Else
                MyNewString = VB.Format(Sig_qV_SisDw_D1(i), "#####0.00")
            End If
            If Len(MyNewString) < 9 Then MyNewString = New String(" ", 9 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            ' Ends the y1 row; the y2 row follows with no segment number.
            Str = Str & vbCrLf

            ' 13 characters cover the 4-wide number field plus the 9-wide z field, so y2 lines up
            ' under y1.
            MyNewString = VB.Format(y2_SegmA(i), "#########0.00")
            If Len(MyNewString) < 13 Then MyNewString = New String(" ", 13 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            MyNewString = VB.Format(QValle, "######0.00")
            If Len(MyNewString) < 10 Then MyNewString = New String(" ", 10 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString


            MyNewString = VB.Format(kpA_D1(i), "##0.000")
            If Len(MyNewString) < 7 Then MyNewString = New String(" ", 7 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 3, 1) = "."
            Str = Str & MyNewString

            ' The bottom row repeats the top row's kp and stress values, including the clamp of
            ' negatives to 0.00.
            If Sig_qV_kp_D1(i) < 0 Then
                MyNewString = VB.Format(0, "#####0.00")
            Else
                MyNewString = VB.Format(Sig_qV_kp_D1(i), "#####0.00")
            End If
            If Len(MyNewString) < 9 Then MyNewString = New String(" ", 9 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            MyNewString = VB.Format(QValle * (1 - k_sism_V), "########0.00")
            If Len(MyNewString) < 12 Then MyNewString = New String(" ", 12 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            MyNewString = VB.Format(kp_SisUpA_D1(i), "##0.000")
            If Len(MyNewString) < 7 Then MyNewString = New String(" ", 7 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 3, 1) = "."
            Str = Str & MyNewString

            If Sig_qV_SisUp_D1(i) < 0 Then
                MyNewString = VB.Format(0, "#####0.00")
            Else
                MyNewString = VB.Format(Sig_qV_SisUp_D1(i), "#####0.00")
            End If
            If Len(MyNewString) < 9 Then MyNewString = New String(" ", 9 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            MyNewString = VB.Format(QValle * (1 + k_sism_V), "########0.00")
            If Len(MyNewString) < 12 Then MyNewString = New String(" ", 12 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            MyNewString = VB.Format(kp_SisDwA_D1(i), "##0.000")
            If Len(MyNewString) < 7 Then MyNewString = New String(" ", 7 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 3, 1) = "."
            Str = Str & MyNewString

            If Sig_qV_SisDw_D1(i) < 0 Then
                MyNewString = VB.Format(0, "#####0.00")
            Else
                MyNewString = VB.Format(Sig_qV_SisDw_D1(i), "#####0.00")
            End If
            If Len(MyNewString) < 9 Then MyNewString = New String(" ", 9 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            Str = Str & vbCrLf
            ' A dashed rule closes each segment's pair of rows.
            Str = Str & "-----------------------------------------------------------------------------------------------" & vbCrLf


        Next i


        ' The full table is only returned; nothing here writes it to a file or control.
        Scrivi_Tens_kp_Sovra_M1 = Str


    End Function
    ''' <summary>
    ''' Builds the same layout and title as Scrivi_Tens_kp_Sovra_M1, and its static columns read the
    ''' same kpA_D1 and Sig_qV_kp_D1 arrays. The seismic columns use RIB_k_sism_V, RIB_kp_SisUpA_D1,
    ''' RIB_kp_SisDwA_D1, RIB_Sig_qV_SisUp_D1 and RIB_Sig_qV_SisDw_D1 instead. Because the title
    ''' text is identical, the output alone does not show which set was used.
    ''' </summary>
    Public Function Scrivi_Tens_kp_Sovra_M1_RIB() As String


        Dim i As Integer

        Dim Str As String = ""
        Dim MyNewString As String
        Dim N As Integer


        Str = Str & "===============================================================================================" & vbCrLf
        Str = Str & "TENSIONI EFFICACI PASSIVE - PER SOVRACCARICO - (Coeff. parziali M1)                            " & vbCrLf
        Str = Str & "===============================================================================================" & vbCrLf
        Str = Str & "                       Statiche" & "                      Sisma Up" & _
                    "                    Sisma Dw      " & vbCrLf
        Str = Str & "Tratto     z      sig_V    kp     sig_p" & "       sig_V    kp     sig_p" & _
                    "       sig_V    kp     sig_p" & vbCrLf
        ' Same unit label choice as the first table; a Units value other than 1, 2 or 3 gives no
        ' unit row.
        If Units = 3 Then
            Str = Str & "  n.      [m]     [kPa]    [-]    [kPa]" & "       [kPa]    [-]    [kPa]" & _
                        "       [kPa]    [-]    [kPa]" & vbCrLf
        End If
        If Units = 2 Then
            Str = Str & "  n.      [m]    [kg/m2]   [-]   [kg/m2]" & "     [kg/m2]   [-]   [kg/m2]" & _
                        "     [kg/m2]   [-]   [kg/m2]" & vbCrLf
        End If
        If Units = 1 Then
            Str = Str & "  n.      [m]    [t/m2]    [-]   [t/m2]" & "      [t/m2]    [-]   [t/m2]" & _
                        "      [t/m2]    [-]   [t/m2]" & vbCrLf
        End If
        Str = Str & "===============================================================================================" & vbCrLf

        For i = 1 To Nro_SegmA
            N = N_terreno_SegmA(i)

            MyNewString = VB.Format(i, "  ##")
            If i < 10 Then MyNewString = " " & MyNewString

            ' Same "**" flag rule as the first table, based on the same y1, y2 and HwA values.
            If (y2_SegmA(i) <= HwA) And (y1_SegmA(i) <= HwA) Then
                Mid$(MyNewString, 1, 2) = "**"
            End If
            Str = Str & MyNewString

            MyNewString = VB.Format(y1_SegmA(i), "#####0.00")
            If Len(MyNewString) < 9 Then MyNewString = New String(" ", 9 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            ' The static columns are identical to the first table's, since they read the same
            ' QValle, kpA_D1 and Sig_qV_kp_D1.
            MyNewString = VB.Format(QValle, "######0.00")
            If Len(MyNewString) < 10 Then MyNewString = New String(" ", 10 - Len(MyNewString)) & MyNewString

            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString


            MyNewString = VB.Format(kpA_D1(i), "##0.000")
            If Len(MyNewString) < 7 Then MyNewString = New String(" ", 7 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 3, 1) = "."
            Str = Str & MyNewString


            If Sig_qV_kp_D1(i) < 0 Then
                MyNewString = VB.Format(0, "#####0.00")
            Else
                MyNewString = VB.Format(Sig_qV_kp_D1(i), "#####0.00")
            End If
            If Len(MyNewString) < 9 Then MyNewString = New String(" ", 9 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString


            ' The RIB coefficient scales the vertical stress the same way. With QValle = 20 and
            ' RIB_k_sism_V = 0.05, this column shows 19.00 and the Dw column shows 21.00.
            MyNewString = VB.Format(QValle * (1 - RIB_k_sism_V), "########0.00")
            If Len(MyNewString) < 12 Then MyNewString = New String(" ", 12 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            ' Three-decimal kp, so the separator fix again sits at Len - 3.
            MyNewString = VB.Format(RIB_kp_SisUpA_D1(i), "##0.000")
            If Len(MyNewString) < 7 Then MyNewString = New String(" ", 7 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 3, 1) = "."
            Str = Str & MyNewString

            ' Negative RIB seismic stresses are clamped to 0.00 for display only, as in the first
            ' table.
            If RIB_Sig_qV_SisUp_D1(i) < 0 Then
                MyNewString = VB.Format(0, "#####0.00")
            Else
                MyNewString = VB.Format(RIB_Sig_qV_SisUp_D1(i), "#####0.00")
            End If
            If Len(MyNewString) < 9 Then MyNewString = New String(" ", 9 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            MyNewString = VB.Format(QValle * (1 + RIB_k_sism_V), "########0.00")
            If Len(MyNewString) < 12 Then MyNewString = New String(" ", 12 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            MyNewString = VB.Format(RIB_kp_SisDwA_D1(i), "##0.000")
            If Len(MyNewString) < 7 Then MyNewString = New String(" ", 7 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 3, 1) = "."
            Str = Str & MyNewString

            If RIB_Sig_qV_SisDw_D1(i) < 0 Then
                MyNewString = VB.Format(0, "#####0.00")
            Else
                MyNewString = VB.Format(RIB_Sig_qV_SisDw_D1(i), "#####0.00")
            End If
            If Len(MyNewString) < 9 Then MyNewString = New String(" ", 9 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            Str = Str & vbCrLf

            ' The bottom row reuses the same RIB seismic values as the top row; only z switches to
            ' y2.
            MyNewString = VB.Format(y2_SegmA(i), "#########0.00")
            If Len(MyNewString) < 13 Then MyNewString = New String(" ", 13 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            MyNewString = VB.Format(QValle, "######0.00")
            If Len(MyNewString) < 10 Then MyNewString = New String(" ", 10 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString


            MyNewString = VB.Format(kpA_D1(i), "##0.000")
            If Len(MyNewString) < 7 Then MyNewString = New String(" ", 7 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 3, 1) = "."
            Str = Str & MyNewString

            If Sig_qV_kp_D1(i) < 0 Then
                MyNewString = VB.Format(0, "#####0.00")
            Else
                MyNewString = VB.Format(Sig_qV_kp_D1(i), "#####0.00")
            End If
            If Len(MyNewString) < 9 Then MyNewString = New String(" ", 9 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            MyNewString = VB.Format(QValle * (1 - RIB_k_sism_V), "########0.00")
            If Len(MyNewString) < 12 Then MyNewString = New String(" ", 12 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            MyNewString = VB.Format(RIB_kp_SisUpA_D1(i), "##0.000")
            If Len(MyNewString) < 7 Then MyNewString = New String(" ", 7 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 3, 1) = "."
            Str = Str & MyNewString

            If RIB_Sig_qV_SisUp_D1(i) < 0 Then
                MyNewString = VB.Format(0, "#####0.00")
            Else
                MyNewString = VB.Format(RIB_Sig_qV_SisUp_D1(i), "#####0.00")
            End If
            If Len(MyNewString) < 9 Then MyNewString = New String(" ", 9 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            MyNewString = VB.Format(QValle * (1 + RIB_k_sism_V), "########0.00")
            If Len(MyNewString) < 12 Then MyNewString = New String(" ", 12 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            MyNewString = VB.Format(RIB_kp_SisDwA_D1(i), "##0.000")
            If Len(MyNewString) < 7 Then MyNewString = New String(" ", 7 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 3, 1) = "."
            Str = Str & MyNewString

            ' Same display-only clamp for the Down stress on the bottom row.
            If RIB_Sig_qV_SisDw_D1(i) < 0 Then
                MyNewString = VB.Format(0, "#####0.00")
            Else
                MyNewString = VB.Format(RIB_Sig_qV_SisDw_D1(i), "#####0.00")
            End If
            If Len(MyNewString) < 9 Then MyNewString = New String(" ", 9 - Len(MyNewString)) & MyNewString
            Mid$(MyNewString, Len(MyNewString) - 2, 1) = "."
            Str = Str & MyNewString

            Str = Str & vbCrLf
            ' A dashed rule separates segments, as in the first table.
            Str = Str & "-----------------------------------------------------------------------------------------------" & vbCrLf


        Next i


        ' Returns the whole table as one String, like the first function.
        Scrivi_Tens_kp_Sovra_M1_RIB = Str


    End Function
End Module
