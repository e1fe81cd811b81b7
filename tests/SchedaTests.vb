Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection

''' <summary>
''' The wall results sheet that File > Anteprima Scheda and Stampa Scheda hand to the preview or
''' the printer, on a wall opened and solved as the menus do it. Each job raises BeginPrint and
''' PrintPage on PD_Risultati as PrintDocument.Print does, on a bitmap page, so no printer is
''' needed.
''' </summary>
Public Class SchedaTests

    ''' <summary>A wall with two soil layers, surcharge, water and an Fx, an Fy and a couple.</summary>
    Private Shared ReadOnly Progetto As String() = {
        "MB_Muro Rev 3.04",
        "",
        "",
        "",
        "",
        " 3             0             2 ",
        " 1             1 ",
        "1   1",
        "   3.00   0.60   0.80   1.40",
        "   4.00   0.0000   0.40   0.1000",
        "   0.00   0.00",
        "   0.00   0.00   0.00   0.00   0.00",
        "   25.00   0.00",
        "   1.000   1.000   1.000",
        "      0.90   1.00    1.00",
        "      1.10   1.30    1.00",
        "      0.80   0.80    0.80",
        "      1.50   1.50    1.30",
        "      0.00   0.00    0.00",
        "      1.50   1.50    1.30",
        "      0.00   0.00    0.00",
        "      1.00   1.00    1.00",
        "      1.00   1.25    ",
        "      1.00   1.25    ",
        "      1.00   1.40    ",
        "      1.00   1.00    ",
        "      1.00   1.00    1.40",
        "      1.00   1.00    1.10",
        "      1.00   1.00    1.15",
        " 1 ",
        " 8 ",
        "     0.00     0.00",
        "     3.00     0.00",
        "     3.00     0.60",
        "     1.60     0.60",
        "     1.20     4.60",
        "     0.80     4.60",
        "     0.80     0.60",
        "     0.00     0.60",
        "     25.00     1",
        " 2 ",
        "     2.50     18.00     0.00     30.00     0.00",
        "     2.00     19.00     5.00     28.00     10.00",
        "     19.00     10.00     32.00",
        "     2.00     10.00",
        "     0.00     999.00     10.00     0.30     3",
        " 1 ",
        "     1.20     4.60     20.00     1.00     1",
        " 1 ",
        "     1.00     4.60     -30.00     1.00     1",
        " 1 ",
        "     2.50     3.50     15.00     1.00     1",
        "     0.0000",
        "     1.00",
        "     1.00",
        "     A",
        "     0.0000",
        "     0.0000",
        " 0 ",
        " 0 ",
        "     0.38",
        "     0.20",
        "     0.0000",
        "     0.0000",
        "     1.10",
        "    15    15",
        "    0.20",
        "    0.00    6.90",
        "    0.00    0.00",
        "    3.00    0.00",
        "    0.50",
        "5.00     1.00     1",
        "0.50",
        "0.00",
        "0.00",
        "True",
        "True",
        " 1 ",
        "     0.80     18.00     0.00     30.00     0.00",
        "      1.00   1.00    1.40",
        "False",
        "0.500",
        "NTC18",
        "      1.20   1.00    1.00    1.20",
        "50"
    }

    ''' <summary>
    ''' Writes the project and opens it as File > Apri does once a file is chosen, then solves it
    ''' through the Calcola menu.
    ''' </summary>
    Private Shared Function Apri_E_Calcola() As Form1
        Dim f = Principale()
        Dim p = Path.Combine(Cartella, "scheda.inp")
        File.WriteAllLines(p, Progetto)
        Esegui(Sub()
                   If Modalita_Gstab Then f.Menu_GStab.PerformClick()
                   Svuota_Tutto()
                   NomeFileInput = p
                   Leggi_Dati_Input(NomeFileInput)
                   Calcola_XMinimo_Muro()
                   Calcola_XMassimo_Muro()
                   Calcola_YMinimo_Muro()
                   Calcola_YMassimo_Muro()
                   Calcola_Limiti()
                   Input_Geometria = True
                   Calcolato = 0
                   f.MenuSolve.PerformClick()
               End Sub)
        Return f
    End Function

    ''' <summary>One print job of PD_Risultati on A4 pages at 100 dpi.</summary>
    Private Shared Sub Stampa(f As Form1)
        Dim fl = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim pagina As New Rectangle(0, 0, 827, 1169)
        Dim e As PrintPageEventArgs
        GetType(PrintDocument).GetMethod("OnBeginPrint", fl).Invoke(f.PD_Risultati, {New PrintEventArgs()})
        Do
            e = New PrintPageEventArgs(Graphics.FromImage(New Bitmap(827, 1169)), pagina, pagina, New PageSettings())
            GetType(PrintDocument).GetMethod("OnPrintPage", fl).Invoke(f.PD_Risultati, {e})
        Loop While e.HasMorePages
    End Sub

    <Fact>
    Public Sub Anteprima_scheda_ha_le_verifiche_della_combinazione_e_riparte_da_pagina_1()
        Dim f = Apri_E_Calcola()
        Esegui(Sub()
                   Assert.Equal(1, Calcolato)
                   f.Comb1.PerformClick()
                   Stampa(f)
                   Assert.Equal(1, f.Pagina_Anteprima)
                   Dim testo = f.Scheda_Verifiche(1)
                   For Each cella In {f.Ed_Sciv, f.Rd_Sciv, f.FS_Sciv, f.Ed_Rib, f.Rd_Rib, f.FS_Rib, f.Ed_Cap, f.Rd_Cap, f.FS_Cap}
                       Assert.Contains(cella.Text, testo)
                   Next

                   ' Another combination changes the figures, and a check that the standard does
                   ' not make for it shows dashes as the grid does. The new job starts at page 1.
                   f.Comb4.PerformClick()
                   Stampa(f)
                   Assert.Equal(1, f.Pagina_Anteprima)
                   Dim testo4 = f.Scheda_Verifiche(4)
                   Assert.NotEqual(testo, testo4)
                   For Each cella In {f.Ed_Sciv, f.Rd_Sciv, f.FS_Sciv, f.Ed_Cap, f.Rd_Cap, f.FS_Cap}
                       Assert.Contains(cella.Text, testo4)
                   Next
                   Assert.Equal("-", f.FS_Rib.Text)
                   Assert.Matches("RIBALTAMENTO +\[kNm\] +-- +-- +-- +--", testo4)
               End Sub)
    End Sub

End Class
