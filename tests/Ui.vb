Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tests' window work on one UI thread with its own message loop, as Main does, in a
''' working folder that holds the install folder the program's Windows paths map to under
''' MONO_IOMAP=all. The program's globals are shared, so the tests run one at a time.
''' </summary>
Public Module Ui

    Private marshal As Control
    Private ReadOnly guard As New Object
    Private finestra As Form1

    ''' <summary>The working folder; the install folder the program's Windows paths name lies below it.</summary>
    Public Cartella As String

    ''' <summary>
    ''' Text of every message box the program showed; the watchdog closes each one, as a user
    ''' pressing its default button would, so a test never waits on a modal box.
    ''' </summary>
    Public Messaggi As New List(Of String)
    Private WithEvents Guardiano As System.Windows.Forms.Timer

    Private Sub Guardiano_Tick(sender As Object, e As EventArgs) Handles Guardiano.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Dim campo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messaggi.Add(f.Text & ": " & If(campo Is Nothing, "", CStr(campo.GetValue(f))))
                f.Close()
            End If
        Next
    End Sub

    Private Sub Avvia()
        SyncLock guard
            If marshal IsNot Nothing Then Return
            Cartella = Path.Combine(Path.GetTempPath(), "quarolia-tests-" & Process.GetCurrentProcess().Id)
            Directory.CreateDirectory(Path.Combine(Cartella, "C:/MB_Software/MB_Muro_3.0"))
            Directory.SetCurrentDirectory(Cartella)
            Dim pronto As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
                                    Dim c As New Control()
                                    c.CreateControl()
                                    Dim h = c.Handle
                                    marshal = c
                                    Guardiano = New System.Windows.Forms.Timer With {.Interval = 100}
                                    Guardiano.Start()
                                    pronto.Set()
                                    Application.Run()
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            pronto.WaitOne()
        End SyncLock
    End Sub

    Public Function Esegui(Of T)(f As Func(Of T)) As T
        Avvia()
        Return DirectCast(marshal.Invoke(f), T)
    End Function

    Public Sub Esegui(a As Action)
        Avvia()
        marshal.Invoke(a)
    End Sub

    ''' <summary>
    ''' Where one of the program's Windows paths (the globals Form1_Load sets) lies below the
    ''' working folder, as MONO_IOMAP=all maps it.
    ''' </summary>
    Public Function Percorso(windows As String) As String
        Return Path.Combine(Cartella, windows.Replace("\", "/"))
    End Function

    ''' <summary>The install folder, once the main window is loaded.</summary>
    Public Function Installazione() As String
        Return Percorso(Directory_Installazione)
    End Function

    ''' <summary>The open windows of type T, oldest first.</summary>
    Public Function Aperte(Of T As Form)() As List(Of T)
        Return Esegui(Function() Application.OpenForms.OfType(Of T)().ToList())
    End Function

    ''' <summary>
    ''' The main window, created and shown once as Main shows it, so Form1_Load has run. Each call
    ''' brings it to the front and waits until it is the active window, as it is when a user
    ''' clicks its menus: some handlers read Form.ActiveForm.
    ''' </summary>
    Public Function Principale() As Form1
        Return Esegui(Function()
                          If finestra Is Nothing Then
                              finestra = New Form1()
                              finestra.Show()
                          End If
                          finestra.Activate()
                          Dim limite = DateTime.Now.AddSeconds(5)
                          Do
                              Application.DoEvents()
                              Thread.Sleep(10)
                          Loop Until Form.ActiveForm Is finestra OrElse DateTime.Now > limite
                          Return finestra
                      End Function)
    End Function

End Module
