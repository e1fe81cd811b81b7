Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Linq
Imports System.Reflection

''' <summary>
''' The wall results sheet that File > Anteprima Scheda and Stampa Scheda hand to the preview or
''' the printer, on a wall opened and solved as the menus do it. Each job raises BeginPrint and
''' PrintPage on PD_Risultati as PrintDocument.Print does, on a bitmap page, so no printer is
''' needed.
''' </summary>
Public Class SchedaTests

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
        ' A project solved before, with ko and passive resistance on one front segment, leaves its
        ' front arrays behind; the sheet draws the front of the sample from its own.
        Dim prima = Progetto.ToArray()
        prima(5) = " 3             1             2 "
        prima(72) = "-50.00"
        prima(80) = "True"
        Apri_E_Calcola(prima)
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

    <Fact>
    Public Sub Stampa_dopo_anteprima_parte_da_un_controller_semplice()
        Dim f = Apri_E_Calcola()
        Esegui(Sub()
                   ' The controller that Mono's preview leaves on the document.
                   f.PD_Risultati.PrintController = New PreviewPrintController()
                   ' The user cancels the print dialog.
                   Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
                   AddHandler t.Tick, Sub()
                                          For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                              d.Close()
                                          Next
                                      End Sub
                   t.Start()
                   f.MenuPlot.PerformClick()
                   t.Stop()
                   Assert.IsType(Of StandardPrintController)(f.PD_Risultati.PrintController)
               End Sub)
    End Sub

    <Fact>
    Public Sub Scheda_stabilita_globale_scrive_il_titolo_al_suo_posto()
        Dim f = Principale()
        Esegui(Sub()
                   Apri(f, "campione.inp")
                   f.Menu_GStab.PerformClick()
                   Try
                       Dim b As New Bitmap(827, 1169)
                       b.SetResolution(100, 100)
                       Dim pagina As New Rectangle(0, 0, 827, 1169)
                       Using g = Graphics.FromImage(b)
                           g.Clear(Color.White)
                           Dim e As New PrintPageEventArgs(g, pagina, pagina, New PageSettings())
                           GetType(PrintDocument).GetMethod("OnPrintPage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.PD_Schede_GSTAB, {e})
                       End Using
                       ' The dark blue heading at (3, 26) mm from the frame corner at (15, 15) mm,
                       ' 100 dpi: from (71, 161) pixels, one 10-point line.
                       Dim blu = 0
                       For cx = 71 To 390
                           For cy = 158 To 185
                               Dim c = b.GetPixel(cx, cy)
                               If c.B > 90 And c.R < 80 And c.G < 80 Then blu += 1
                           Next
                       Next
                       Assert.True(blu > 100, blu.ToString())
                   Finally
                       If Modalita_Gstab Or Input_Gstab Then f.Menu_GStab.PerformClick()
                       If Modalita_Gstab Or Input_Gstab Then f.Menu_GStab.PerformClick()
                   End Try
               End Sub)
    End Sub

End Class
