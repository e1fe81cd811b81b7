Imports System.Drawing

''' <summary>
''' The section drawing in the main window (PictureBox1.Paint) and the layer end points it and
''' Calcola_Limiti compute, which the wall and global-stability calculations read.
''' </summary>
Public Class DisegnoTests

    Private Shared Function Disegna(f As Form1) As Bitmap
        Dim bmp As New Bitmap(f.PictureBox1.Width, f.PictureBox1.Height)
        f.PictureBox1.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
        Return bmp
    End Function

    ''' <summary>True when some pixel within 2 of the world point (x, y) passes the test.</summary>
    Private Shared Function Vicino(bmp As Bitmap, f As Form1, x As Single, y As Single, prova As Func(Of Color, Boolean)) As Boolean
        Dim px = CInt((x - XminZoom) * scX), py = CInt(f.PictureBox1.Height - (y - YminZoom) * scY)
        For i = px - 2 To px + 2
            For j = py - 2 To py + 2
                If i >= 0 And j >= 0 And i < bmp.Width And j < bmp.Height AndAlso prova(bmp.GetPixel(i, j)) Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub Apertura_calcola_gli_estremi_degli_strati_e_il_disegno_li_segue()
        Dim f = Principale()
        Esegui(Sub()
                   Estremo_SX_Strato(2) = New PointF(0, 0) : Xt_tot = 0 : X2_Sup_Ant = 0
                   Apri(f, "disegno.inp")
                   ' Without any paint, Calcola_Limiti has set them: the back face runs from
                   ' (1.6, 0.6) to (1.2, 4.6), the stem's front face is x = 0.8.
                   Assert.Equal(1.41F, Estremo_SX_Strato(1).X, 3)
                   Assert.Equal(2.5F, Estremo_SX_Strato(1).Y, 3)
                   Assert.Equal(1.21F, Estremo_SX_Strato(2).X, 3)
                   Assert.Equal(4.5F, Estremo_SX_Strato(2).Y, 3)
                   Assert.Equal(1.21F, Xt_tot, 3)
                   Assert.Equal(0.8F, X2_Sup_Ant, 3)
                   Assert.Equal(0.8F, Y2_Sup_Ant, 3)
                   Assert.Equal(Estremo_DX_Strato_Plot(2).Y, 4.5F + (xmax - 1.21F) * CSng(Math.Tan(10 * Math.PI / 180)), 3)

                   ' A narrower view moves the ends on the next paint, which draws the wall outline.
                   XmaxZoom = XmaxZoom - 1
                   Dim bmp = Disegna(f)
                   Assert.Equal(XmaxZoom, Estremo_DX_Strato(2).X)
                   Assert.Equal(XminZoom, X1_Sup_Ant)
                   Assert.True(Vicino(bmp, f, 0, 0.3F, Function(c) c.R < 100 And c.G < 100 And c.B < 100))
                   Assert.True(Vicino(bmp, f, 2.0F, 2.0F, Function(c) c.B > 150 And c.R < 100))
               End Sub)
    End Sub

    <Fact>
    Public Sub Stabilita_globale_dalla_finestra_da_fattori_positivi_e_il_cerchio_critico()
        Dim f = Principale()
        Esegui(Sub()
                   Apri(f, "disegno.inp")
                   Disegna(f)
                   f.Menu_GStab.PerformClick()
                   Assert.True(Modalita_Gstab)
                   f.Comb2.Checked = True
                   f.MenuSolve.PerformClick()
                   Assert.True(Calcolato_Gstab)
                   Assert.True(FsMin_Fellenius(2) > 0)
                   Assert.True(FsMin_Bishop(2) > 0)
                   Assert.True(FsMin_Janbu(2) > 0)
                   f.RB_Bishop.Checked = True
                   Dim bmp = Disegna(f)
                   Dim i = i_c_min_bishop(2), j = j_c_min_bishop(2)
                   ' The lowest point of Bishop's critical circle is drawn in green.
                   Assert.True(Vicino(bmp, f, X_Centro(i, j), Y_Centro(i, j) - R_Centro(i, j), Function(c) c.G > 100 And c.R < 100 And c.B < 100))
                   f.Menu_GStab.PerformClick()
                   Assert.False(Modalita_Gstab)
               End Sub)
    End Sub

End Class
