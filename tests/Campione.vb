Imports System.IO
Imports System.Reflection

''' <summary>
''' The sample wall the tests open, and opening it through File > Apri with the dialog answered,
''' so that every test starts from the same project in the state the program leaves it.
''' </summary>
Public Module Campione

    ''' <summary>A cantilever wall 3 m wide and 4.6 m high under NTC18 with ka, back face 10%
    ''' battered, two back layers (2.5 m flat, 2 m at 10°), one front layer 0.8 m on the toe,
    ''' water at 2 m and 0.5 m, a surcharge, an Fx, an Fy and a couple, no seismic action, no
    ''' piles and no anchors. As File > Salva writes it.</summary>
    Public ReadOnly Progetto As String() = {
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
        "      1.00   1.00    1.40", "False", "0.500", "NTC18", "      1.20   1.00    1.00    1.20", "50"}

    ''' <summary>
    ''' Types the name into the file dialog that the next click opens and presses its Open/Save
    ''' button, as the user does.
    ''' </summary>
    Public Sub Scegli(dialogo As FileDialog, nome As String)
        dialogo.FileName = nome
        Dim bottone = DirectCast(GetType(FileDialog).GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialogo), Button)
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               If bottone.Visible Then
                                   t.Stop()
                                   bottone.PerformClick()
                               End If
                           End Sub
        t.Start()
    End Sub

    ''' <summary>
    ''' Writes the lines (the sample when none are given) to a file of that name in the working
    ''' folder and opens it in wall mode with File > Apri, from the state an empty project leaves
    ''' so Apri does not ask about unsaved data. Runs on the window's thread, inside Esegui, and
    ''' ends with the main window active again, as the user is for the next menu.
    ''' </summary>
    Public Sub Apri(f As Form1, nome As String, Optional righe As String() = Nothing)
        Dim p = Path.Combine(Cartella, nome)
        File.WriteAllLines(p, If(righe, Progetto))
        If Modalita_Gstab Or Input_Gstab Then f.Menu_GStab.PerformClick()
        If Modalita_Gstab Or Input_Gstab Then f.Menu_GStab.PerformClick()
        Svuota_Tutto()
        Messaggi.Clear()
        Scegli(f.OpenFileDialog1, p)
        f.MenuApri.PerformClick()
        Principale()
    End Sub

    ''' <summary>
    ''' Opens the lines (the sample when none are given) as Apri does, then solves them through
    ''' the Calcola menu.
    ''' </summary>
    Public Function Apri_E_Calcola(Optional righe As String() = Nothing) As Form1
        Dim f = Principale()
        Esegui(Sub()
                   Apri(f, "campione.inp", righe)
                   f.MenuSolve.PerformClick()
               End Sub)
        Return f
    End Function

End Module
