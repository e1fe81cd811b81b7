' Computes geometry of a wall section held in shared module-level arrays. It finds the X and Y
' extremes over the vertices of all Nummat material polygons, and the area, weight and centroid of
' each polygon. It also finds the areas, masses and centroids of soil pieces lying on the footing.
' Polygons come from X(n, j) and Y(n, j), with Numnp(n) vertices each, indexed from 1. Both area
' routines use the same strip formulas for signed area and first moments. The soil routine walks
' the outline of material 1 and reads H_Strato, Alpha_Strato, Gamma_Strato, Numstrati, Hw and
' Tolleranza.
Partial Module Module3

  Public Sub Calcola_XMinimo_Muro()
    Dim n As Integer
    Dim Num_Masse As Integer
    Dim j As Integer
    Dim Pippo As Single
    ' Starting from 0 rather than from the first vertex means the result is never above 0: if
    ' every X lies between 2 and 5 it stays 0.
    X_Minimo_Muro = 0

    For n = 1 To Nummat
      Num_Masse = Numnp(n)
      For j = 1 To Num_Masse
        Pippo = X(n, j)
        If Pippo < X_Minimo_Muro Then
          X_Minimo_Muro = Pippo
        End If
      Next j
    Next n
  End Sub

  Public Sub Calcola_XMassimo_Muro()
    Dim n As Integer
    Dim Num_Masse As Integer
    Dim j As Integer
    Dim Pippo As Single
    ' Starting from 0 means the result is never below 0, even when every X is negative.
    X_Massimo_Muro = 0
    For n = 1 To Nummat
      Num_Masse = Numnp(n)
      For j = 1 To Num_Masse
        Pippo = X(n, j)
        If Pippo > X_Massimo_Muro Then
          X_Massimo_Muro = Pippo
        End If
      Next j
    Next n
  End Sub


  Public Sub Calcola_YMinimo_Muro()
    Dim n As Integer
    Dim Num_Masse As Integer
    Dim j As Integer
    Dim Pippo As Single

    ' As with X, the seed of 0 keeps this minimum at or below 0.
    Y_Minimo_Muro = 0

    For n = 1 To Nummat
      Num_Masse = Numnp(n)
      For j = 1 To Num_Masse
        Pippo = Y(n, j)
        If Pippo < Y_Minimo_Muro Then
          Y_Minimo_Muro = Pippo
        End If
      Next j
    Next n
  End Sub

  Public Sub Calcola_YMassimo_Muro()
    Dim n As Integer
    Dim Num_Masse As Integer
    Dim j As Integer
    Dim Pippo As Single

    ' The seed of 0 keeps this maximum at or above 0.
    Y_Massimo_Muro = 0

    For n = 1 To Nummat
      Num_Masse = Numnp(n)
      For j = 1 To Num_Masse
        Pippo = Y(n, j)
        If Pippo > Y_Massimo_Muro Then
          Y_Massimo_Muro = Pippo
        End If
      Next j
    Next n

  End Sub

  ''' <summary>
  ''' For each material polygon, sums per edge the signed area of the strip between the edge and an
  ''' axis, plus that strip's first moments, then turns the sums into area, weight and centroid.
  ''' </summary>
  Public Sub Calcola_Aree_Materiali_Muro()
    Dim i As Integer
    Dim s As Integer
    Dim j As Integer
    Dim x1 As Single
    Dim y1 As Single
    Dim x2 As Single
    Dim y2 As Single
    Dim Area_mat_p As Single
    Dim Area_g_y_mat_p As Single
    Dim Area_g_x_mat_p As Single

    ' Reset so the flag reflects only the winding of material 1, decided below.
    Contorno_Orario = False
    For s = 1 To Nummat

      Area_mat(s) = 0
      Peso_mat(s) = 0

      Area_mat_p = 0
      Area_g_y_mat_p = 0
      Area_g_x_mat_p = 0
      For j = 1 To Numnp(s)
        i = j + 1
        If j = Numnp(s) Then
          i = 1
        End If

        x1 = X(s, j)
        y1 = Y(s, j)
        x2 = X(s, i)
        y2 = Y(s, i)

        Dim A As Single
        Dim B As Single
        Dim C As Single
        ' A is the trapezoid between the edge and the horizontal axis, signed by x2 - x1; for the
        ' unit square (0,0),(0,1),(1,1),(1,0) only the top edge contributes, giving A = 1.
        A = (y2 + y1) / 2 * (x2 - x1)
        ' B is that trapezoid's moment about the horizontal axis, split into a rectangle with
        ' centroid y1/2 and a triangle with centroid y1 + (y2 - y1)/3; for the unit square it sums
        ' to 0.5.
        B = (x2 - x1) * y1 * (y1 / 2)
        B = B + (x2 - x1) * (y2 - y1) / 2 * (y1 + (y2 - y1) / 3)
        ' C is the same construction about the vertical axis, using strips of height y2 - y1; its
        ' sign runs opposite to A, so the unit square gives -0.5.
        C = (y2 - y1) * x1 * (x1 / 2)
        C = C + (y2 - y1) * (x2 - x1) / 2 * (x1 + (x2 - x1) / 3)

        Area_mat_p += A
        Area_g_y_mat_p += B
        Area_g_x_mat_p += C
      Next j

      ' A polygon with zero signed area gets centroid (0, 0) instead of a division by zero.
      If Area_mat_p = 0 Then
        Xg_mat(s) = 0
        Yg_mat(s) = 0
      Else
        ' The minus sign undoes C's opposite orientation: for the unit square, Xg = -(-0.5)/1 =
        ' 0.5 and Yg = 0.5.
        Xg_mat(s) = -Area_g_x_mat_p / Area_mat_p
        Yg_mat(s) = Area_g_y_mat_p / Area_mat_p
      End If
      ' A positive trapezoid sum means the vertices of material 1 run clockwise, as in the
      ' unit-square example.
      If s = 1 And Area_mat_p > 0 Then
        Contorno_Orario = True
      End If


      ' Taking the absolute value makes stored area and weight independent of the winding
      ' direction.
      Area_mat(s) = System.Math.Abs(Area_mat_p)
      Peso_mat(s) = Area_mat(s) * Gamma_Mat(s)

    Next s

  End Sub

  ''' <summary>
  ''' Finds stretches of material 1's outline below the soil top where X turns back, and closes each
  ''' with a vertical line through its first point. Each stretch is split at layer tops and at Hw,
  ''' and every resulting four-sided soil piece is stored with its area, layer, unit weight, mass
  ''' and centroid.
  ''' </summary>
  Public Sub Calcola_Aree_Terreno_su_Ciabatta()
    Dim i As Integer
    Dim Ord_alto_ciabatta As Single
    Dim j As Integer
    Dim j1 As Integer
    Dim Xint_1 As Single
    Dim Yint_1 As Single
    Dim Xint_2 As Single
    Dim Yint_2 As Single
    Dim Xint_0 As Single
    Dim Yint_0 As Single
    Dim R As Integer
    Dim i1 As Integer
    Dim i2 As Integer
    Dim i3 As Integer
    Dim s1 As Integer
    Dim s2 As Integer
    Dim t As Integer
    Dim p As Integer
    Dim Area_mt_p As Single
    Dim Area_g_y_mt_p As Single
    Dim Area_g_x_mt_p As Single
    Dim Xg_mas As Single
    Dim Yg_mas As Single

    ' The soil top level is the sum of all layer thicknesses, measured from zero.
    Ord_alto_ciabatta = 0
    For i = 1 To Numstrati
      Ord_alto_ciabatta = Ord_alto_ciabatta + H_Strato(i)
    Next i
    ' pnt_alto is the first vertex at or above that level; it stays 1 if no vertex reaches it.
    pnt_alto = 1
    For i = 1 To Numnp(1)
      If (Y(1, i) >= Ord_alto_ciabatta) Then
        pnt_alto = i
        Exit For
      End If
    Next
    ' From vertex 2, advances while X does not decrease, stopping at pnt_alto. A decrease opens a
    ' recess at j, which ends at the first later vertex with X back to at least X(j), or at
    ' pnt_alto. Only a recess closing before pnt_alto lets the walk continue.
    Nro_Rientranze = 0
    j = 2
    Do
      j1 = j + 1
      If (X(1, j1) >= X(1, j)) Then
        j = j1
        If (j >= pnt_alto) Then Exit Do
      Else
        Nro_Rientranze = Nro_Rientranze + 1
        pnt_ini_rientranza(Nro_Rientranze) = j
        If (j1 >= pnt_alto) Then
          pnt_fin_rientranza(Nro_Rientranze) = j1
        Else
          While True
            j1 = j1 + 1
            If (j1 = pnt_alto) Then
              pnt_fin_rientranza(Nro_Rientranze) = j1
              Exit While
            ElseIf (X(1, j1) >= X(1, j)) Then
              pnt_fin_rientranza(Nro_Rientranze) = j1
              j = j1
              Continue Do
            End If
          End While
        End If
        Exit Do
      End If
    Loop

    For R = 1 To Nro_Rientranze
      Nro_pti_R(R) = pnt_fin_rientranza(R) - pnt_ini_rientranza(R) + 1
      For i1 = 1 To Nro_pti_R(R)
        x_pto_R(R, i1) = X(1, pnt_ini_rientranza(R) + (i1 - 1))
        y_pto_R(R, i1) = Y(1, pnt_ini_rientranza(R) + (i1 - 1))
      Next
      If R = Nro_Rientranze Then
        ' The last recess may end above the top level, so its final point is pulled down along the
        ' last segment: segment (4,2)-(2,6) with top 4 gives (3,4).
        If y_pto_R(R, Nro_pti_R(R)) > Ord_alto_ciabatta Then
          Xint_1 = x_pto_R(R, Nro_pti_R(R) - 1)
          Yint_1 = y_pto_R(R, Nro_pti_R(R) - 1)
          Xint_2 = x_pto_R(R, Nro_pti_R(R))
          Yint_2 = y_pto_R(R, Nro_pti_R(R))
          Yint_0 = Ord_alto_ciabatta
          If (Xint_2 = Xint_1) Then
            Xint_0 = Xint_2
          Else
            Xint_0 = Xint_1 + (Xint_2 - Xint_1) / (Yint_2 - Yint_1) * (Yint_0 - Yint_1)
          End If
          x_pto_R(R, Nro_pti_R(R)) = Xint_0
          y_pto_R(R, Nro_pti_R(R)) = Yint_0
        End If
      End If

      ' Closes the recess with the vertical through its first point: an end on that line is kept,
      ' an end to its right slides back along the last segment, and an end to its left gets an
      ' extra point.
      If x_pto_R(R, Nro_pti_R(R)) = x_pto_R(R, 1) Then
      ElseIf x_pto_R(R, Nro_pti_R(R)) > x_pto_R(R, 1) Then
        Xint_1 = x_pto_R(R, Nro_pti_R(R) - 1)
        Yint_1 = y_pto_R(R, Nro_pti_R(R) - 1)
        Xint_2 = x_pto_R(R, Nro_pti_R(R))
        Yint_2 = y_pto_R(R, Nro_pti_R(R))
        Xint_0 = x_pto_R(R, 1)
        Yint_0 = Yint_1 + (Yint_2 - Yint_1) / (Xint_2 - Xint_1) * (Xint_0 - Xint_1)
        x_pto_R(R, Nro_pti_R(R)) = Xint_0
        y_pto_R(R, Nro_pti_R(R)) = Yint_0
      ElseIf x_pto_R(R, Nro_pti_R(R)) < x_pto_R(R, 1) Then
        Nro_pti_R(R) = Nro_pti_R(R) + 1
        Xint_0 = x_pto_R(R, 1)
        ' The added point rises from the top level at the top layer's slope in degrees, over the X
        ' distance from the previous end point.
        Yint_0 = Ord_alto_ciabatta + (Xint_0 - x_pto_R(R, Nro_pti_R(R) - 1)) * System.Math.Tan(Alpha_Strato(Numstrati) * System.Math.PI / 180)
        x_pto_R(R, Nro_pti_R(R)) = Xint_0
        y_pto_R(R, Nro_pti_R(R)) = Yint_0
      End If

      ' Gives each point the first layer whose cumulative top lies above it. A point exactly on a
      ' top takes that layer, or the next one up when it is not higher than the previous point and
      ' a higher layer exists. A point above every top keeps its old n_strato_pto value.
      For i1 = 1 To Nro_pti_R(R)
        Yint_1 = y_pto_R(R, i1)
        Yint_0 = 0
        For i2 = 1 To Numstrati
          Yint_0 = Yint_0 + H_Strato(i2)
          If Yint_0 > Yint_1 Then
            n_strato_pto(R, i1) = i2
            Exit For
          ElseIf Yint_0 = Yint_1 Then
            n_strato_pto(R, i1) = i2
            If i1 > 1 And Yint_1 <= y_pto_R(R, i1 - 1) And i2 < Numstrati Then
              n_strato_pto(R, i1) = i2 + 1
            End If
            Exit For
          End If
        Next i2
      Next i1


      ' Inserts a point wherever a rising segment strictly crosses a layer top, shifting later
      ' points up one slot. The walk then continues from the new point, so a segment crossing
      ' several tops is split at each. The last segment of the last recess is left whole.
      i1 = 0
      Do
        i1 = i1 + 1
        If i1 = Nro_pti_R(R) Then Exit Do
        Xint_1 = x_pto_R(R, i1)
        Yint_1 = y_pto_R(R, i1)
        Xint_2 = x_pto_R(R, i1 + 1)
        Yint_2 = y_pto_R(R, i1 + 1)
        If (R = Nro_Rientranze) And (i1 = Nro_pti_R(R) - 1) Then Exit Do
        Yint_0 = 0
        For i2 = 1 To Numstrati
          Yint_0 = Yint_0 + H_Strato(i2)
          If Yint_0 > Yint_1 And Yint_0 < Yint_2 Then
            Nro_pti_R(R) = Nro_pti_R(R) + 1
            For i3 = (Nro_pti_R(R) - 1) To i1 + 1 Step -1
              x_pto_R(R, i3 + 1) = x_pto_R(R, i3)
              y_pto_R(R, i3 + 1) = y_pto_R(R, i3)
              n_strato_pto(R, i3 + 1) = n_strato_pto(R, i3)
            Next i3
            y_pto_R(R, i1 + 1) = Yint_0
            ' Interpolation in Y: segment (0,1)-(2,3) crossing a top at 2 gives X = 1.
            Xint_0 = Xint_1 + (Xint_2 - Xint_1) / (Yint_2 - Yint_1) * (Yint_0 - Yint_1)
            x_pto_R(R, i1 + 1) = Xint_0
            n_strato_pto(R, i1 + 1) = i2
            Exit For
          End If
        Next i2
      Loop


      ' A nonzero Hw adds at most one point, on the first rising segment that strictly crosses it,
      ' taking the layer of the point now after it.
      If (Hw <> 0) Then
        '' inserisco un punto in corrispondenza quota falda
        i1 = 0
        Do
          i1 = i1 + 1
          If i1 = Nro_pti_R(R) Then Exit Do
          Xint_1 = x_pto_R(R, i1)
          Yint_1 = y_pto_R(R, i1)
          Xint_2 = x_pto_R(R, i1 + 1)
          Yint_2 = y_pto_R(R, i1 + 1)
          Yint_0 = Hw

          If Yint_0 > Yint_1 And Yint_0 < Yint_2 Then
            Nro_pti_R(R) = Nro_pti_R(R) + 1
            For i3 = (Nro_pti_R(R) - 1) To i1 + 1 Step -1
              x_pto_R(R, i3 + 1) = x_pto_R(R, i3)
              y_pto_R(R, i3 + 1) = y_pto_R(R, i3)
              n_strato_pto(R, i3 + 1) = n_strato_pto(R, i3)
            Next i3
            y_pto_R(R, i1 + 1) = Yint_0
            Xint_0 = Xint_1 + (Xint_2 - Xint_1) / (Yint_2 - Yint_1) * (Yint_0 - Yint_1)
            x_pto_R(R, i1 + 1) = Xint_0
            n_strato_pto(R, i1 + 1) = n_strato_pto(R, i1 + 2)
            Exit Do
          End If
        Loop
      End If


    Next R

    ' Each segment becomes one quadrilateral: its two ends plus two corners on the closing
    ' vertical at the recess's first X.
    Num_Aree_Terreno = 0

    For R = 1 To Nro_Rientranze

      Xint_0 = x_pto_R(R, 1)
      ' A last recess with more than three points skips its final segment, whose end its last
      ' quadrilateral already reaches.
      s2 = Nro_pti_R(R) - 1
      If R = Nro_Rientranze And (Nro_pti_R(R) > 3) Then
        s2 = Nro_pti_R(R) - 2
      End If

      For i1 = 1 To s2
        Xint_1 = x_pto_R(R, i1)
        Yint_1 = y_pto_R(R, i1)
        s1 = n_strato_pto(R, i1)
        Xint_2 = x_pto_R(R, i1 + 1)
        Yint_2 = y_pto_R(R, i1 + 1)
        t = n_strato_pto(R, i1 + 1)
        p = n_strato_pto(R, i1 + 2)

        Num_Aree_Terreno += 1
        x_MT(Num_Aree_Terreno, 1) = Xint_1
        y_MT(Num_Aree_Terreno, 1) = Yint_1
        x_MT(Num_Aree_Terreno, 2) = Xint_2
        y_MT(Num_Aree_Terreno, 2) = Yint_2
        x_MT(Num_Aree_Terreno, 3) = Xint_0
        ' Corners stay level with the segment ends while the layer is unchanged; otherwise they
        ' follow the layer slope, so 45 degrees with Xint_0 - Xint_2 = 2 puts the corner 2 higher.
        If p = t Then
          y_MT(Num_Aree_Terreno, 3) = Yint_2
        Else
          y_MT(Num_Aree_Terreno, 3) = Yint_2 + (Xint_0 - Xint_2) * _
            System.Math.Tan(Alpha_Strato(t) * System.Math.PI / 180)
        End If
        x_MT(Num_Aree_Terreno, 4) = Xint_0
        If t = s1 Then
          y_MT(Num_Aree_Terreno, 4) = Yint_1
        Else
          y_MT(Num_Aree_Terreno, 4) = Yint_1 + (Xint_0 - Xint_1) * _
            System.Math.Tan(Alpha_Strato(s1) * System.Math.PI / 180)
        End If

        ' The last quadrilateral of the last recess takes the recess's end point as its third
        ' corner.
        If R = Nro_Rientranze And i1 = s2 Then
          x_MT(Num_Aree_Terreno, 1) = Xint_1
          y_MT(Num_Aree_Terreno, 1) = Yint_1
          x_MT(Num_Aree_Terreno, 2) = Xint_2
          y_MT(Num_Aree_Terreno, 2) = Yint_2
          x_MT(Num_Aree_Terreno, 3) = x_pto_R(R, Nro_pti_R(R))
          y_MT(Num_Aree_Terreno, 3) = y_pto_R(R, Nro_pti_R(R))
          x_MT(Num_Aree_Terreno, 4) = Xint_0
          If t = s1 Then
            y_MT(Num_Aree_Terreno, 4) = Yint_1
          Else
            y_MT(Num_Aree_Terreno, 4) = Yint_1 + (Xint_0 - Xint_1) * _
              System.Math.Tan(Alpha_Strato(s1) * System.Math.PI / 180)
          End If

        End If

        Area_mt_p = 0
        Area_g_y_mt_p = 0
        Area_g_x_mt_p = 0
        For j = 1 To 4
          j1 = j + 1
          If j = 4 Then
            j1 = 1
          End If
          Dim x1 As Single
          Dim y1 As Single
          Dim x2 As Single
          Dim y2 As Single
          x1 = x_MT(Num_Aree_Terreno, j)
          y1 = y_MT(Num_Aree_Terreno, j)
          x2 = x_MT(Num_Aree_Terreno, j1)
          y2 = y_MT(Num_Aree_Terreno, j1)
          Dim A As Single
          Dim B As Single
          Dim C As Single
          A = (y2 + y1) / 2 * (x2 - x1)
          B = (x2 - x1) * y1 * (y1 / 2)
          B = B + (x2 - x1) * (y2 - y1) / 2 * (y1 + (y2 - y1) / 3)
          ' Strips here are signed by y1 - y2, so C already shares A's sign and the centroid needs
          ' no minus.
          C = (y1 - y2) * x1 * (x1 / 2)
          C = C + (y1 - y2) * (x2 - x1) / 2 * (x1 + (x2 - x1) / 3)
          Area_mt_p += A
          Area_g_y_mt_p += B
          Area_g_x_mt_p += C
        Next j
        ' Pieces with area within Tolleranza are dropped by decrementing the counter, so the next
        ' piece overwrites that slot.
        If Math.Abs(Area_mt_p) <= Tolleranza Then
          Xg_mas = 0
          Yg_mas = 0
          Num_Aree_Terreno = Num_Aree_Terreno - 1
        Else
          Xg_mas = Area_g_x_mt_p / Area_mt_p
          Yg_mas = Area_g_y_mt_p / Area_mt_p
          ' Area and mass keep their sign here, unlike the material areas; the layer is that of
          ' the segment's upper end.
          Area_Terreno(Num_Aree_Terreno) = Area_mt_p
          Strato_Terreno(Num_Aree_Terreno) = n_strato_pto(R, i1 + 1)
          Gamma_Terreno(Num_Aree_Terreno) = Gamma_Strato(Strato_Terreno(Num_Aree_Terreno))
          Massa_Terreno(Num_Aree_Terreno) = Area_Terreno(Num_Aree_Terreno) * Gamma_Terreno(Num_Aree_Terreno)
          Xg_massa_Terreno(Num_Aree_Terreno) = Xg_mas
          Yg_Massa_Terreno(Num_Aree_Terreno) = Yg_mas
        End If

      Next i1

    Next R

  End Sub


End Module
