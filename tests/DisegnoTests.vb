Imports System.Drawing
Imports System.IO

''' <summary>
''' The section drawing in the main window (PictureBox1.Paint) and the layer end points it and
''' Calcola_Limiti compute, which the wall and global-stability calculations read.
''' </summary>
Public Class DisegnoTests

    ''' <summary>A cantilever wall 3 m wide and 4.6 m high, back face 10% battered, two back
    ''' layers (2.5 m flat, 2 m at 10°), one front layer 0.8 m on the toe, water at 2 m and 0.5 m,
    ''' a surcharge, one force of each kind. As File › Salva writes it.</summary>
    Private Shared ReadOnly Progetto As String() = {
        "MB_Muro Rev 3.04", "", "", "", "", " 3             0             2 ", " 1             1 ", "1   1",
        "   3.00   0.60   0.80   1.40", "   4.00   0.0000   0.40   0.1000", "   0.00   0.00",
        "   0.00   0.00   0.00   0.00   0.00", "   25.00   0.00", "   1.000   1.000   1.000",
        "      0.90   1.00    1.00", "      1.10   1.30    1.00", "      0.80   0.80    0.80", "      1.50   1.50    1.30",
        "      0.00   0.00    0.00", "      1.50   1.50    1.30", "      0.00   0.00    0.00", "      1.00   1.00    1.00",
        "      1.00   1.25    ", "      1.00   1.25    ", "      1.00   1.40    ", "      1.00   1.00    ",
        "      1.00   1.00    1.40", "      1.00   1.00    1.10", "      1.00   1.00    1.15",
        " 1 ", " 8 ", "     0.00     0.00", "     3.00     0.00", "     3.00     0.60", "     1.60     0.60",
        "     1.20     4.60", "     0.80     4.60", "     0.80     0.60", "     0.00     0.60", "     25.00     1",
        " 2 ", "     2.50     18.00     0.00     30.00     0.00", "     2.00     19.00     5.00     28.00     10.00",
        "     19.00     10.00     32.00", "     2.00     10.00", "     0.00     999.00     10.00     0.30     3",
        " 1 ", "     1.20     4.60     20.00     1.00     1", " 1 ", "     1.00     4.60     -30.00     1.00     1",
        " 1 ", "     2.50     3.50     15.00     1.00     1",
        "     0.0000", "     1.00", "     1.00", "     A", "     0.0000", "     0.0000", " 0 ", " 0 ",
        "     0.38", "     0.20", "     0.0000", "     0.0000", "     1.10", "    15    15", "    0.20",
        "    0.00    6.90", "    0.00    0.00", "    3.00    0.00", "    0.50", "5.00     1.00     1", "0.50",
        "0.00", "0.00", "True", "True", " 1 ", "     0.80     18.00     0.00     30.00     0.00",
        "      1.00   1.00    1.40", "False", "0.500", "NTC18", "      1.20   1.00    1.00    1.20", "50", ""}

    ''' <summary>Opens the project as File › Apri does once a file is chosen.</summary>
    Private Shared Sub Apri(f As Form1)
        Dim nome = Path.Combine(Cartella, "disegno.inp")
        File.WriteAllText(nome, String.Join(vbCrLf, Progetto))
        Svuota_Tutto()
        NomeFileInput = nome
        Leggi_Dati_Input(nome)
        f.Form1_Activated(f, EventArgs.Empty)
        Calcola_XMinimo_Muro()
        Calcola_XMassimo_Muro()
        Calcola_YMinimo_Muro()
        Calcola_YMassimo_Muro()
        Calcola_Limiti()
        Ottimizza(f.PictureBox1.Width, f.PictureBox1.Height)
        DisegnaOK = 1
    End Sub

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
                   Apri(f)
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
                   Apri(f)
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
