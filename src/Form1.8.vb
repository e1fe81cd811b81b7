' Starts the form and handles its File menu. At load, it builds the paths of four ini files and a
' password file from a fixed install directory. It checks and then reads those files, and sets the
' load-combination selectors for the NTC08 or NTC18 standard. It resets every result and display
' control, sizes the shared arrays from fixed limits and clears the data. It then loads an input
' file passed on the command line and saves a snapshot under a time-based name. Open, Save, Save
' As and the two text exports share the globals NomeFileInput and Modalita_Gstab, and they rebuild
' the window title the same way.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        PrintPreviewDialog1.ContextMenu = ContextMenu2

        ' The version string set here is reused in the window title and in Label_Rev; every ini
        ' path below is built from the install directory.
        Versione_Programma = "Rev 3.04"

        Directory_Installazione = "C:\MB_Software\MB_Muro_3.0"

        File_ini = Directory_Installazione & "\MB_Muro.ini"
        File_SIS_ini = Directory_Installazione & "\MB_Muro_SIS.ini"
        File_PT_ini = Directory_Installazione & "\MB_Muro_PT.ini"
        File_CB_ini = Directory_Installazione & "\MB_Muro_CB.ini"
        File_Pwd = Directory_Installazione & "\password.txt"
        FILE_TEMP = Directory_Installazione & "\MBSchede"

        ' TimeString returns "HH:mm:ss". Left 2 takes the hours, Mid 4,2 the minutes and Mid 7,2
        ' the seconds, so "14:05:09" gives the name "140509" inside the install directory.
        ' Salva_Dati writes to that path at the end of Load.
        Dim Tempo As String
        Tempo = TimeString
        Dim Tempo1 As String
        Tempo1 = Microsoft.VisualBasic.Left(Tempo, 2)
        Tempo1 = Tempo1 & Mid(Tempo, 4, 2)
        Tempo1 = Tempo1 & Mid(Tempo, 7, 2)
        FILE_TEMP1 = Directory_Installazione & "\" & Tempo1

        Versione_DEMO = 0

        ' Each Verifica_ call runs before its matching Leggi_ call, so all four files are checked
        ' before the first one is read.
        Verifica_File_Ini()
        Verifica_File_SIS_Ini()
        Verifica_File_PT_Ini()
        Verifica_File_CB_Ini()

        Leggi_File_ini()
        Leggi_File_SIS_ini()
        Leggi_File_PT_ini()
        Imposta_Materiali_CA()

        ' These counts are assigned before Leggi_File_CB_ini runs, so that routine sees 9 and 13
        ' if it uses them. Nine matches the Comb1..Comb9 selectors, and 13 matches the highest
        ' NC_Descrizioni index used below.
        N_Comb = 9
        N_Comb_Totali = 13

        Leggi_File_CB_ini()

        ' Categoria_Suolo takes element 1 of Tipo_Suolo before Form_Sisma.Estrai_Beta is called,
        ' so Estrai_Beta sees that element.
        Categoria_Suolo = Tipo_Suolo(1)
        Form_Sisma.Estrai_Beta()

        ' Normativa is compared with exact strings. A value that matches neither "NTC08" nor
        ' "NTC18" leaves both menu checks and Label_NTC as the designer set them.
        If (Normativa = "NTC08") Then
            Menu_NTC08.Checked = True
            Menu_NTC18.Checked = False
            Label_NTC.Text = "NTC08"

        End If

        ' Under NTC18, Approccio_Calcolo is forced to 2 whatever the ini file held, and
        ' Incr_Coeff_Betam takes its NTC18 value.
        If (Normativa = "NTC18") Then
            Menu_NTC08.Checked = False
            Menu_NTC18.Checked = True
            Label_NTC.Text = "NTC18"
            Approccio_Calcolo = 2
            Incr_Coeff_Betam = Incr_Coeff_Betam_NTC18

        End If

        Dim i As Integer

        ' Under NTC08, descriptions 1-7 are copied one to one. With approach 2, slots 1, 4 and 5
        ' come from entries 8, 9 and 10 instead. Slots 8 and 9 are not assigned here, so the
        ' Comb8/Comb9 captions set later show whatever those slots already hold, behind hidden
        ' controls.
        If (Normativa = "NTC08") Then
            For i = 1 To 7
                Comb_Description(i) = NC_Descrizioni(i)
            Next i
            If (Approccio_Calcolo = 2) Then
                Comb_Description(1) = NC_Descrizioni(8)
                Comb_Description(4) = NC_Descrizioni(9)
                Comb_Description(5) = NC_Descrizioni(10)
            End If
            Comb8.Visible = False
            SCIV_8.Visible = False
            RIB_8.Visible = False
            CAP_8.Visible = False
            Comb9.Visible = False
            SCIV_9.Visible = False
            RIB_9.Visible = False
            CAP_9.Visible = False
        End If

        ' Under NTC18 the mapping is 1←8, 3←11, 4←9, 5←10, 8←12 and 9←13; slots 2, 6 and 7 keep
        ' entries 2, 6 and 7. Rows 8 and 9 are shown only when Spinte_ko is 0 and hidden when it
        ' is 1. Any other value leaves their visibility unchanged.
        If (Normativa = "NTC18") Then
            For i = 1 To 7
                Comb_Description(i) = NC_Descrizioni(i)
            Next i
            Comb_Description(1) = NC_Descrizioni(8)
            Comb_Description(3) = NC_Descrizioni(11)
            Comb_Description(4) = NC_Descrizioni(9)
            Comb_Description(5) = NC_Descrizioni(10)
            Comb_Description(8) = NC_Descrizioni(12)
            Comb_Description(9) = NC_Descrizioni(13)

            If (Spinte_ko = 0) Then
                Comb8.Visible = True
                SCIV_8.Visible = True
                RIB_8.Visible = True
                CAP_8.Visible = True
            End If
            If (Spinte_ko = 1) Then
                Comb8.Visible = False
                SCIV_8.Visible = False
                RIB_8.Visible = False
                CAP_8.Visible = False
            End If

            If (Spinte_ko = 0) Then
                Comb9.Visible = True
                SCIV_9.Visible = True
                RIB_9.Visible = True
                CAP_9.Visible = True
            End If
            If (Spinte_ko = 1) Then
                Comb9.Visible = False
                SCIV_9.Visible = False
                RIB_9.Visible = False
                CAP_9.Visible = False
            End If

        End If

        Comb1.Text = Comb_Description(1)
        Comb2.Text = Comb_Description(2)
        Comb3.Text = Comb_Description(3)
        Comb4.Text = Comb_Description(4)
        Comb5.Text = Comb_Description(5)
        Comb6.Text = Comb_Description(6)
        Comb7.Text = Comb_Description(7)
        Comb8.Text = Comb_Description(8)
        Comb9.Text = Comb_Description(9)
        ' Comb1 is the default selection at startup and again after each Open.
        Comb1.Checked = True

        ' Label23 shows "ka" or "ko" following Spinte_ko. Values other than 0 or 1 leave its text
        ' unchanged.
        If (Spinte_ko = 0) Then

            Label23.Text = "ka"

        End If
        If (Spinte_ko = 1) Then

            Label23.Text = "ko"

        End If

        ' Coordinate entry stays disabled until an input file has been loaded, either from the
        ' command line below or through Open.
        Input_Geometria = False

        ToolBar2Coordinate.Enabled = False
        Label2.Enabled = False
        MenuCoordinate.Enabled = False

        ' Until a calculation runs, only BT_Run is shown, and the details, summary, print, preview
        ' and plot controls stay disabled.
        Calcolato = 0
        Primo_Calcolo = 0
        MNT_Elevazione_Calcolati = False
        BT_Run.Visible = True
        BT_Run3.Visible = False
        BT_Run2.Visible = False

        Considera_Idrodinamica = 1

        BT_Dettagli.Enabled = False
        BT_Sintesi.Enabled = False
        MnuStampa.Enabled = False
        MenuAnteprima.Enabled = False
        MenuPlot.Enabled = False
        ToolBar1Anteprima.Enabled = False
        ToolBar1Stampa.Enabled = False

        DisegnaOK = 0
        BordoX = 5
        BordoY = 55

        ' These flags set the default drawing options. The matching checkboxes show the same state
        ' but stay disabled here.
        Vedi_FX = 1
        Vedi_FY = 1
        Vedi_Ce = 1
        Vedi_Sovra = 1
        Vedi_Qvalle = True
        Vedi_Aree_Terreno = 0
        Vedi_Profilo_Spinta = 0
        Vedi_Aree_Muro = 0
        Vedi_Quote = 1
        Vedi_Spinte = 1
        Chk_Sp.Checked = True
        Chk_Sp.Enabled = False
        Vedi_Pressioni = 1
        Chk_Pr.Checked = True
        Chk_Pr.Enabled = False
        Vedi_Risultanti = 1
        Chk_R.Checked = True
        Chk_R.Enabled = False

        Vedi_SpH2O = 0
        Chk_Sw.Checked = False
        Chk_Sw.Enabled = False
        Vedi_PrH2O = 1
        Chk_Pw.Checked = True
        Chk_Pw.Enabled = False

        Vedi_Tensioni_in_Fondazione = 0
        Chk_St.Checked = False
        Chk_St.Enabled = False

        CB_MNT.Checked = False
        CB_MNT.Enabled = False
        BT_CA.Enabled = False
        GBox_MNT.Enabled = False

        Chk_Mom.Checked = True
        Chk_Norm.Checked = False
        Chk_Tgl.Checked = False

        ChB_MNT.Enabled = False
        BT_MNT.Enabled = False

        GB_vedi_tutte_COMB.Visible = False
        Vedi_Tutte_Combin.Checked = False
        Vedi_Solo_COMB_di_Norma.Checked = True
        Vedi_TUTTE_Comb_MNT = False
        Vedi_TUTTE_Comb_GSTAB = False

        ChB_MM.Checked = False
        ChB_MM.Enabled = False
        ChB_MT.Checked = False
        ChB_MT.Enabled = False
        ChB_PG.Checked = False
        ChB_PG.Enabled = False
        ChB_Ka.Checked = False
        ChB_Ka.Enabled = False
        ChB_Seff.Checked = False
        ChB_Seff.Enabled = False
        ChB_FT.Checked = False
        ChB_FT.Enabled = False
        ChB_Sw.Checked = False
        ChB_Sw.Enabled = False
        ChB_Ris.Checked = False
        ChB_Ris.Enabled = False
        ChB_Tir.Checked = False
        ChB_Tir.Enabled = False
        ChB_Ver.Checked = True
        ChB_Ver.Enabled = False
        ChB_MNT.Checked = False
        ChB_MNT.Enabled = False

        ' All capacity limits are assigned before Ridimensiona_Variabili is called. Moving that
        ' call above them would make it run with the values these fields held before.
        Nmax_Mat = 20
        NumnpMax = 100
        NumstratiMax = 20
        NumstratiMax_Ant = 10
        NumFXMax = 20
        NumFYMax = 20
        NumCeMax = 20
        Num_Max_Rientranze = 20
        Num_Max_Punti_per_Rientranza = 100
        Num_Aree_Terreno = 50
        Num_Aree_TerrenoA = 50
        Numnp_Profilo_Max = 100
        N_Segmenti_Max = 100
        N_Sezioni_Max = 500
        N_Sez_Post_Max = 200
        Nmax_pti_AT = 100
        N_Sez_Ant_Max = 100

        Ridimensiona_Variabili()

        Modalita_Gstab = False
        MenuVediCurve.Visible = False
        MenuVediCurve.Checked = True
        MenuVediMagliaCentri.Visible = False
        MenuVediMagliaCentri.Checked = True
        MenuVediConci.Visible = False
        MenuVediConci.Checked = False
        MenuVediNriConci.Visible = False
        MenuVediNriConci.Checked = False

        Vedi_Bishop = True

        ' Ridimensiona_Conci comes after these four limits for the same reason.
        NMax_Centri_X = 50
        NMax_Centri_Y = 50
        Nro_Max_CONCI = 100
        Nro_Max_Tratti = 20

        Ridimensiona_Conci()

        Caselle_Dettali_GStab.Left = 8
        Caselle_Dettali_GStab.Top = 682

        Calcolato_Gstab = False
        Primo_Calcolo_Gstab = False

        ' Gw is set from Units: 1 gives 1.0, 2 gives 1000.0 and 3 gives 10.0. Any other Units
        ' value leaves Gw as it was.
        If (Units = 1) Then
            Gw = 1.0
        End If
        If (Units = 2) Then
            Gw = 1000.0
        End If
        If (Units = 3) Then
            Gw = 10.0
        End If

        ' Svuota_Tutto runs only after both resize calls.
        Call Svuota_Tutto()

        ridimensiona = 1

        Scrive_Barra_Stato()

        If (Versione_DEMO = 0) Then
            Text = "MB Muro (" & Versione_Programma & ")"
        End If
        If (Versione_DEMO = 1) Then
            Text = "MB Muro (" & Versione_Programma & ") (DEMO)"
        End If

        Label_Rev.Text = Versione_Programma

        Dim objStrings As String()

        ' Element 0 is the program path, so UBound = 1 means exactly one argument, which is taken
        ' as the input file. With no arguments, or more than one, nothing is loaded. A path with
        ' spaces must be quoted to stay a single argument.
        objStrings = System.Environment.GetCommandLineArgs()

        If (UBound(objStrings) = 1) Then

            NomeFileInput = objStrings(1)

            Leggi_Dati_Input(NomeFileInput)

            ' Form1_Activated is called directly and receives Load's own sender and e.
            Call Form1_Activated(sender, e)

            ' The four extents are computed before Calcola_Limiti, and Ottimizza fits the result
            ' to the current PictureBox1 size, so all of it must follow Leggi_Dati_Input.
            Calcola_XMinimo_Muro()
            Calcola_XMassimo_Muro()
            Calcola_YMinimo_Muro()
            Calcola_YMassimo_Muro()

            Calcola_Limiti()

            Ottimizza(PictureBox1.Width, PictureBox1.Height)

            Avvisa_Parametri_non_Standard()

            Scrive_Barra_Stato()

            ' DisegnaOK changes from 0 to 1 just before Refresh, so the repaint happens after the
            ' flag is set.
            DisegnaOK = 1

            PictureBox1.Refresh()

            Input_Geometria = True

            ToolBar2Coordinate.Enabled = True
            Label2.Enabled = True
            MenuCoordinate.Enabled = True

            BT_Run.Visible = True
            BT_Run3.Visible = False
            BT_Run2.Visible = False
            BT_Dettagli.Enabled = False
            BT_Sintesi.Enabled = False
            MnuStampa.Enabled = False
            MenuAnteprima.Enabled = False
            MenuPlot.Enabled = False
            ToolBar1Anteprima.Enabled = False
            ToolBar1Stampa.Enabled = False

            ' Loading new data invalidates earlier results, so every calculated flag is cleared
            ' and Calcola_MNT is reset to 0.
            Calcolato = 0
            Primo_Calcolo = 0
            MNT_Elevazione_Calcolati = False
            Calcola_MNT = 0

            ' Modalita_Gstab, as left by the input file, chooses which pair of routines fills the
            ' verification fields.
            If (Modalita_Gstab = False) Then
                Call Riempie_Campi_Verifiche()
                Call Riempie_Dettaglio_Verifiche()
            Else
                Call Riempie_Campi_Verifiche_GStab()
                Call Riempie_Dettaglio_Verifiche_Gstab()
            End If

            Calcolato_Gstab = False
            Primo_Calcolo_Gstab = False

            If (Modalita_Gstab = False) Then
                MenuVediCurve.Visible = False
                MenuVediCurve.Checked = True
                MenuVediMagliaCentri.Visible = False
                MenuVediMagliaCentri.Checked = True
                MenuVediConci.Visible = False
                MenuVediConci.Checked = False
                MenuVediNriConci.Visible = False
                MenuVediNriConci.Checked = False
            End If
            ' In Gstab mode, the curve and centre-grid items are shown checked, while the two
            ' slice items are shown but disabled and unchecked.
            If (Modalita_Gstab = True) Then
                MenuVediCurve.Visible = True
                MenuVediCurve.Checked = True
                MenuVediMagliaCentri.Visible = True
                MenuVediMagliaCentri.Checked = True
                MenuVediConci.Visible = True
                MenuVediConci.Enabled = False
                MenuVediConci.Checked = False
                MenuVediNriConci.Visible = True
                MenuVediNriConci.Enabled = False
                MenuVediNriConci.Checked = False
            End If

            ' A name longer than 60 characters keeps its first 27 and last 27 characters around
            ' "......". An 80-character path therefore becomes 27 + 6 + 27 = 60 characters.
            Dim NomeFileStr As String
            NomeFileStr = NomeFileInput
            If (Len(NomeFileStr) > 60) Then
                NomeFileStr = Microsoft.VisualBasic.Left(NomeFileStr, 27) + "......" + Microsoft.VisualBasic.Right$(NomeFileStr, 27)
            End If
            If (Versione_DEMO = 0) Then
                Me.Text = "MB Muro (" & Versione_Programma & ") -- " & NomeFileStr
            End If
            If (Versione_DEMO = 1) Then
                Me.Text = "MB Muro (" & Versione_Programma & ") (DEMO) -- " & NomeFileStr
            End If
            ' In demo mode, the counts and values loaded from the file are zeroed after reading,
            ' so the model shown omits them.
            If (Versione_DEMO = 1) Then
                i_micro = 0
                i_tiranti = 0
                Num_FX = 0
                Num_FY = 0
                Num_Ce = 0
                QValle = 0.0
                Calcola_MNT = 0
            End If

        End If

        ' This snapshot is written on every start, whether or not a file was given on the command
        ' line.
        Salva_Dati(FILE_TEMP1)

    End Sub

    Private Sub MenuApri_Click(sender As Object, e As EventArgs) Handles MenuApri.Click

        Dim MsgBxRetVal As MsgBoxResult
        Dim MsgBxStyl As MsgBoxStyle

        ' Dati_cambiati is tested right after Verifica_Dati_Cambiati. Only Cancel aborts the open,
        ' and OK discards unsaved changes.
        Verifica_Dati_Cambiati()
        If (Dati_cambiati = True) Then
            ' OkCancel + Exclamation + DefaultButton2 gives 1 + 48 + 256 = 305. The following Or
            ' with DefaultButton2 leaves 305 unchanged, so Cancel is the default button.
            MsgBxStyl = MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2
            MsgBxStyl = MsgBxStyl Or MsgBoxStyle.DefaultButton2
            MsgBxRetVal = MsgBox("I dati sono stati modificati!" + vbNewLine + "Vuoi chiudere comunque senza salvare?", MsgBxStyl, "Conferma Chiusura")
            If (MsgBxRetVal = MsgBoxResult.Cancel) Then
                Exit Sub
            End If
        End If

        OpenFileDialog1.Filter = "Input (*.inp)|*.inp|" & "Tutti i files (*.*)|*.*"
        If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then

            ' Svuota_Tutto runs only after the dialog returns OK, so cancelling the file dialog
            ' keeps the current model.
            Call Svuota_Tutto()

            NomeFileInput = OpenFileDialog1.FileName

            ' From here on, the sequence repeats the command-line load in Form1_Load. Open also
            ' re-selects Comb1 but writes no time-stamped snapshot.
            Leggi_Dati_Input(NomeFileInput)

            Call Form1_Activated(sender, e)

            Calcola_XMinimo_Muro()
            Calcola_XMassimo_Muro()
            Calcola_YMinimo_Muro()
            Calcola_YMassimo_Muro()

            Calcola_Limiti()

            Ottimizza(PictureBox1.Width, PictureBox1.Height)

            Avvisa_Parametri_non_Standard()

            Scrive_Barra_Stato()

            DisegnaOK = 1

            PictureBox1.Refresh()

            Input_Geometria = True

            ToolBar2Coordinate.Enabled = True
            Label2.Enabled = True
            MenuCoordinate.Enabled = True

            BT_Run.Visible = True
            BT_Run3.Visible = False
            BT_Run2.Visible = False
            BT_Dettagli.Enabled = False
            BT_Sintesi.Enabled = False
            MnuStampa.Enabled = False
            MenuAnteprima.Enabled = False
            MenuPlot.Enabled = False
            ToolBar1Anteprima.Enabled = False
            ToolBar1Stampa.Enabled = False

            Comb1.Checked = True

            Calcolato = 0
            Primo_Calcolo = 0
            MNT_Elevazione_Calcolati = False
            Calcola_MNT = 0

            If (Modalita_Gstab = False) Then
                Call Riempie_Campi_Verifiche()
                Call Riempie_Dettaglio_Verifiche()
            Else
                Call Riempie_Campi_Verifiche_GStab()
                Call Riempie_Dettaglio_Verifiche_Gstab()
            End If

            Calcolato_Gstab = False
            Primo_Calcolo_Gstab = False

            If (Modalita_Gstab = False) Then
                MenuVediCurve.Visible = False
                MenuVediCurve.Checked = True
                MenuVediMagliaCentri.Visible = False
                MenuVediMagliaCentri.Checked = True
                MenuVediConci.Visible = False
                MenuVediConci.Checked = False
                MenuVediNriConci.Visible = False
                MenuVediNriConci.Checked = False
            End If

            If (Modalita_Gstab = True) Then
                MenuVediCurve.Visible = True
                MenuVediCurve.Checked = True
                MenuVediMagliaCentri.Visible = True
                MenuVediMagliaCentri.Checked = True
                MenuVediConci.Visible = True
                MenuVediConci.Enabled = False
                MenuVediConci.Checked = False
                MenuVediNriConci.Visible = True
                MenuVediNriConci.Enabled = False
                MenuVediNriConci.Checked = False
            End If

            Dim NomeFileStr As String
            NomeFileStr = NomeFileInput
            If (Len(NomeFileStr) > 60) Then
                NomeFileStr = Microsoft.VisualBasic.Left(NomeFileStr, 27) + "......" + Microsoft.VisualBasic.Right$(NomeFileStr, 27)
            End If
            If (Versione_DEMO = 0) Then
                Me.Text = "MB Muro (" & Versione_Programma & ") -- " & NomeFileStr
            End If
            If (Versione_DEMO = 1) Then
                Me.Text = "MB Muro (" & Versione_Programma & ") (DEMO) -- " & NomeFileStr
            End If
            If (Versione_DEMO = 1) Then
                i_micro = 0
                i_tiranti = 0
                Num_FX = 0
                Num_FY = 0
                Num_Ce = 0
                QValle = 0.0
                Calcola_MNT = 0
            End If

        End If
    End Sub

    Private Sub MenuSalva_Click(sender As Object, e As EventArgs) Handles MenuSalva.Click
        ' With no current file name, Save behaves like Save As. Because "And" evaluates both
        ' operands, FileName.Length is read even after a cancel. Nothing is saved unless OK is
        ' chosen and a name is given.
        If (NomeFileInput = "") Then
            SaveFileDialog1.DefaultExt = "*.inp"
            SaveFileDialog1.Filter = "Input (*.inp)|*.inp"
            If (SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK And SaveFileDialog1.FileName.Length > 0) Then
                NomeFileInput = SaveFileDialog1.FileName

                Call Salva_Dati(NomeFileInput)

                Dim NomeFileStr As String
                NomeFileStr = NomeFileInput
                If (Len(NomeFileStr) > 60) Then
                    NomeFileStr = Microsoft.VisualBasic.Left(NomeFileStr, 27) + "......" + Microsoft.VisualBasic.Right$(NomeFileStr, 27)
                End If
                If (Versione_DEMO = 0) Then
                    Me.Text = "MB Muro (" & Versione_Programma & ") -- " & NomeFileStr
                End If
                If (Versione_DEMO = 1) Then
                    Me.Text = "MB Muro (" & Versione_Programma & ") (DEMO) -- " & NomeFileStr
                End If


            End If
        Else
            ' With a known name, the data is written straight to it without a prompt, and the
            ' title is left as it is.
            Call Salva_Dati(NomeFileInput)
        End If

    End Sub

    ''' <summary>
    ''' Save As always prompts. On success it replaces NomeFileInput, so later plain Saves go to the
    ''' new file.
    ''' </summary>
    Private Sub MenuSalvaCome_Click(sender As Object, e As EventArgs) Handles MenuSalvaCome.Click

        SaveFileDialog1.DefaultExt = "*.inp"
        SaveFileDialog1.Filter = "Input (*.inp)|*.inp"
        If (SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK And SaveFileDialog1.FileName.Length > 0) Then
            NomeFileInput = SaveFileDialog1.FileName

            Call Salva_Dati(NomeFileInput)
            Dim NomeFileStr As String
            NomeFileStr = NomeFileInput
            If (Len(NomeFileStr) > 60) Then
                NomeFileStr = Microsoft.VisualBasic.Left(NomeFileStr, 27) + "......" + Microsoft.VisualBasic.Right$(NomeFileStr, 27)
            End If
            If (Versione_DEMO = 0) Then
                Me.Text = "MB Muro (" & Versione_Programma & ") -- " & NomeFileStr
            End If
            If (Versione_DEMO = 1) Then
                Me.Text = "MB Muro (" & Versione_Programma & ") (DEMO) -- " & NomeFileStr
            End If

        End If
    End Sub

    Private Sub MenuStampaDati_Click(sender As Object, e As EventArgs) Handles MenuStampaDati.Click

        SaveFileDialog2.DefaultExt = "*.txt"
        SaveFileDialog2.Filter = "Output (*.txt)|*.txt"
        If (SaveFileDialog2.ShowDialog() = System.Windows.Forms.DialogResult.OK And SaveFileDialog2.FileName.Length > 0) Then
            NomeFileOutput = SaveFileDialog2.FileName
            ' File number 3 is opened for Output, which replaces any existing file. STAMPA_DATI
            ' builds the whole report as one string, written with a single PrintLine.
            FileOpen(3, NomeFileOutput, OpenMode.Output)
            Dim Stringa As String
            Stringa = STAMPA_DATI()
            PrintLine(3, Stringa)
            FileClose(3)
        End If
    End Sub

    Private Sub MenuRISULTATI_Click(sender As Object, e As EventArgs) Handles MenuStampaRISULTATI.Click
        SaveFileDialog2.DefaultExt = "*.txt"
        SaveFileDialog2.Filter = "Output (*.txt)|*.txt"
        If (SaveFileDialog2.ShowDialog() = System.Windows.Forms.DialogResult.OK And SaveFileDialog2.FileName.Length > 0) Then
            NomeFileOutput = SaveFileDialog2.FileName
            Dim Stringa As String
            Stringa = ""
            FileOpen(3, NomeFileOutput, OpenMode.Output)
            ' Modalita_Gstab is a Boolean, so exactly one generator runs. The choice follows the
            ' mode of the loaded data, not the state of any menu.
            If (Modalita_Gstab = False) Then
                Stringa = STAMPA_RISULTATI()
            End If
            If (Modalita_Gstab = True) Then
                Stringa = STAMPA_RISULTATI_GSTAB()
            End If
            PrintLine(3, Stringa)
            FileClose(3)
        End If

    End Sub

End Class
