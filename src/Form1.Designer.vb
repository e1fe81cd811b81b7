Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuFile = New System.Windows.Forms.MenuItem
        Me.MenuNuovo = New System.Windows.Forms.MenuItem
        Me.MenuApri = New System.Windows.Forms.MenuItem
        Me.MenuSalva = New System.Windows.Forms.MenuItem
        Me.MenuSalvaCome = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuVediDati = New System.Windows.Forms.MenuItem
        Me.MenuStampaDati = New System.Windows.Forms.MenuItem
        Me.MnuStampa = New System.Windows.Forms.MenuItem
        Me.MenuVediRISULTATI = New System.Windows.Forms.MenuItem
        Me.MenuStampaRISULTATI = New System.Windows.Forms.MenuItem
        Me.MenuAnteprima = New System.Windows.Forms.MenuItem
        Me.MenuPlot = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuExit = New System.Windows.Forms.MenuItem
        Me.MnuNorma = New System.Windows.Forms.MenuItem
        Me.Menu_NTC08 = New System.Windows.Forms.MenuItem
        Me.Menu_NTC18 = New System.Windows.Forms.MenuItem
        Me.MnuDati = New System.Windows.Forms.MenuItem
        Me.MnuTitoli = New System.Windows.Forms.MenuItem
        Me.MnuGeometria = New System.Windows.Forms.MenuItem
        Me.MenuTipologico = New System.Windows.Forms.MenuItem
        Me.MenuCoordinate = New System.Windows.Forms.MenuItem
        Me.MnuTerreno = New System.Windows.Forms.MenuItem
        Me.MnuPali = New System.Windows.Forms.MenuItem
        Me.MnuCarichi = New System.Windows.Forms.MenuItem
        Me.Menu_Sisma = New System.Windows.Forms.MenuItem
        Me.Menu_GStab = New System.Windows.Forms.MenuItem
        Me.MnuOpzioni = New System.Windows.Forms.MenuItem
        Me.Menu_Parametri = New System.Windows.Forms.MenuItem
        Me.Menu_Coeff = New System.Windows.Forms.MenuItem
        Me.MenuSolve = New System.Windows.Forms.MenuItem
        Me.MnuHelp = New System.Windows.Forms.MenuItem
        Me.MnuIstruzioni = New System.Windows.Forms.MenuItem
        Me.Help_00 = New System.Windows.Forms.MenuItem
        Me.MnuPWD = New System.Windows.Forms.MenuItem
        Me.MnuInfo = New System.Windows.Forms.MenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuOttimizza = New System.Windows.Forms.MenuItem
        Me.MenuNuovoZoom = New System.Windows.Forms.MenuItem
        Me.MenuSposta = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuVediFX = New System.Windows.Forms.MenuItem
        Me.MenuVediFY = New System.Windows.Forms.MenuItem
        Me.MenuVediCe = New System.Windows.Forms.MenuItem
        Me.MenuVediSovra = New System.Windows.Forms.MenuItem
        Me.MenuVediQValle = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuVediLegendaStrati = New System.Windows.Forms.MenuItem
        Me.MenuVediAree = New System.Windows.Forms.MenuItem
        Me.MenuVediProfilo = New System.Windows.Forms.MenuItem
        Me.MenuVediMuro = New System.Windows.Forms.MenuItem
        Me.MenuVediQuote = New System.Windows.Forms.MenuItem
        Me.MenuVediCurve = New System.Windows.Forms.MenuItem
        Me.MenuVediMagliaCentri = New System.Windows.Forms.MenuItem
        Me.MenuVediConci = New System.Windows.Forms.MenuItem
        Me.MenuVediNriConci = New System.Windows.Forms.MenuItem
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.PD_Risultati = New System.Drawing.Printing.PrintDocument
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBar1Apri = New System.Windows.Forms.ToolBarButton
        Me.ToolBar1Nuovo = New System.Windows.Forms.ToolBarButton
        Me.ToolBar1Salva = New System.Windows.Forms.ToolBarButton
        Me.ToolBar1Anteprima = New System.Windows.Forms.ToolBarButton
        Me.ToolBar1Stampa = New System.Windows.Forms.ToolBarButton
        Me.ToolBar1Opzioni = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBar2 = New System.Windows.Forms.ToolBar
        Me.ToolBar2Geometria = New System.Windows.Forms.ToolBarButton
        Me.ToolBar2Coordinate = New System.Windows.Forms.ToolBarButton
        Me.ToolBar2Strati = New System.Windows.Forms.ToolBarButton
        Me.ToolBar2PaliTiranti = New System.Windows.Forms.ToolBarButton
        Me.ToolBar2Carichi = New System.Windows.Forms.ToolBarButton
        Me.ToolBar2Sisma = New System.Windows.Forms.ToolBarButton
        Me.ToolBar2Gstab = New System.Windows.Forms.ToolBarButton
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.TB_Titolo1 = New System.Windows.Forms.Label
        Me.TB_Titolo2 = New System.Windows.Forms.Label
        Me.TB_Titolo3 = New System.Windows.Forms.Label
        Me.TB_Titolo4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label_Rev = New System.Windows.Forms.Label
        Me.LBL_Scadenza = New System.Windows.Forms.Label
        Me.Label_NTC = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Comb9 = New System.Windows.Forms.RadioButton
        Me.Comb8 = New System.Windows.Forms.RadioButton
        Me.Comb7 = New System.Windows.Forms.RadioButton
        Me.Comb6 = New System.Windows.Forms.RadioButton
        Me.Comb5 = New System.Windows.Forms.RadioButton
        Me.Comb4 = New System.Windows.Forms.RadioButton
        Me.Comb3 = New System.Windows.Forms.RadioButton
        Me.Comb2 = New System.Windows.Forms.RadioButton
        Me.Comb1 = New System.Windows.Forms.RadioButton
        Me.BT_Dettagli = New System.Windows.Forms.Button
        Me.BT_Run = New System.Windows.Forms.Button
        Me.Chk_Pr = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Chk_Sp = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Chk_Pw = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Chk_Sw = New System.Windows.Forms.CheckBox
        Me.BT_Azzera_Run = New System.Windows.Forms.Button
        Me.Lbl_BT_Info = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.RIB_4 = New System.Windows.Forms.Label
        Me.CAP_4 = New System.Windows.Forms.Label
        Me.CAP_2 = New System.Windows.Forms.Label
        Me.SCIV_2 = New System.Windows.Forms.Label
        Me.CAP_5 = New System.Windows.Forms.Label
        Me.SCIV_5 = New System.Windows.Forms.Label
        Me.RIB_6 = New System.Windows.Forms.Label
        Me.CAP_6 = New System.Windows.Forms.Label
        Me.SCIV_6 = New System.Windows.Forms.Label
        Me.RIB_7 = New System.Windows.Forms.Label
        Me.CAP_7 = New System.Windows.Forms.Label
        Me.SCIV_7 = New System.Windows.Forms.Label
        Me.RIB_2 = New System.Windows.Forms.Label
        Me.CAP_1 = New System.Windows.Forms.Label
        Me.SCIV_1 = New System.Windows.Forms.Label
        Me.RIB_1 = New System.Windows.Forms.Label
        Me.SCIV_4 = New System.Windows.Forms.Label
        Me.RIB_5 = New System.Windows.Forms.Label
        Me.SCIV_3 = New System.Windows.Forms.Label
        Me.RIB_3 = New System.Windows.Forms.Label
        Me.CAP_3 = New System.Windows.Forms.Label
        Me.Label_Cap1 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Ed_Cap = New System.Windows.Forms.Label
        Me.Ed_Sciv = New System.Windows.Forms.Label
        Me.Ed_Rib = New System.Windows.Forms.Label
        Me.Label_Cap4 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Rd_Cap = New System.Windows.Forms.Label
        Me.Rd_Sciv = New System.Windows.Forms.Label
        Me.Rd_Rib = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.FS_Cap = New System.Windows.Forms.Label
        Me.FS_Sciv = New System.Windows.Forms.Label
        Me.FS_Rib = New System.Windows.Forms.Label
        Me.Cap_m4 = New System.Windows.Forms.Label
        Me.Cap_m2 = New System.Windows.Forms.Label
        Me.Cap_m5 = New System.Windows.Forms.Label
        Me.Cap_m6 = New System.Windows.Forms.Label
        Me.Cap_m7 = New System.Windows.Forms.Label
        Me.Cap_m1 = New System.Windows.Forms.Label
        Me.Cap_m3 = New System.Windows.Forms.Label
        Me.Label_Cap2 = New System.Windows.Forms.Label
        Me.Ed_Cap_m = New System.Windows.Forms.Label
        Me.Label_Cap5 = New System.Windows.Forms.Label
        Me.Rd_Cap_m = New System.Windows.Forms.Label
        Me.FS_Cap_m = New System.Windows.Forms.Label
        Me.TIR4 = New System.Windows.Forms.Label
        Me.TIR2 = New System.Windows.Forms.Label
        Me.TIR5 = New System.Windows.Forms.Label
        Me.TIR6 = New System.Windows.Forms.Label
        Me.TIR7 = New System.Windows.Forms.Label
        Me.TIR1 = New System.Windows.Forms.Label
        Me.TIR3 = New System.Windows.Forms.Label
        Me.Label_TIR0 = New System.Windows.Forms.Label
        Me.Ed_Tir = New System.Windows.Forms.Label
        Me.Label_TIR = New System.Windows.Forms.Label
        Me.Rd_Tir = New System.Windows.Forms.Label
        Me.FS_Tir = New System.Windows.Forms.Label
        Me.ChB_MM = New System.Windows.Forms.CheckBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.ChB_MT = New System.Windows.Forms.CheckBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.ChB_PG = New System.Windows.Forms.CheckBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.ChB_Ka = New System.Windows.Forms.CheckBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.ChB_Seff = New System.Windows.Forms.CheckBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.ChB_FT = New System.Windows.Forms.CheckBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.ChB_Sw = New System.Windows.Forms.CheckBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.ChB_Ris = New System.Windows.Forms.CheckBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.ChB_Ver = New System.Windows.Forms.CheckBox
        Me.Label_Chk_Info = New System.Windows.Forms.Label
        Me.BT_Run2 = New System.Windows.Forms.Button
        Me.BT_Run3 = New System.Windows.Forms.Button
        Me.BT_Sintesi = New System.Windows.Forms.Button
        Me.Label24 = New System.Windows.Forms.Label
        Me.ChB_Tir = New System.Windows.Forms.CheckBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Chk_R = New System.Windows.Forms.CheckBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.BT_SxM = New System.Windows.Forms.Button
        Me.BT_SxP = New System.Windows.Forms.Button
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.BT_DxP = New System.Windows.Forms.Button
        Me.BT_DxM = New System.Windows.Forms.Button
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.MenuPrint = New System.Windows.Forms.MenuItem
        Me.MenuChiudiAnteprima = New System.Windows.Forms.MenuItem
        Me.Chk_St = New System.Windows.Forms.CheckBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.ChB_MNT = New System.Windows.Forms.CheckBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.ToolBar3 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton14 = New System.Windows.Forms.ToolBarButton
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel_GStab = New System.Windows.Forms.Panel
        Me.BTN_Origine = New System.Windows.Forms.Button
        Me.TB_maglia_Passo = New System.Windows.Forms.TextBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.TB_Maglia_Nx = New System.Windows.Forms.TextBox
        Me.TB_Maglia_Ny = New System.Windows.Forms.TextBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.BTN_P1 = New System.Windows.Forms.Button
        Me.BTN_P2 = New System.Windows.Forms.Button
        Me.Label56 = New System.Windows.Forms.Label
        Me.TB_LConci = New System.Windows.Forms.TextBox
        Me.TB_Mx = New System.Windows.Forms.TextBox
        Me.TB_My = New System.Windows.Forms.TextBox
        Me.TB_PB1_x = New System.Windows.Forms.TextBox
        Me.TB_PB1_y = New System.Windows.Forms.TextBox
        Me.TB_PB2_y = New System.Windows.Forms.TextBox
        Me.TB_PB2_x = New System.Windows.Forms.TextBox
        Me.LabelGStab = New System.Windows.Forms.Label
        Me.Lbl_Curve = New System.Windows.Forms.Label
        Me.Caselle_Dettali_Locale = New System.Windows.Forms.Panel
        Me.Caselle_Dettali_GStab = New System.Windows.Forms.Panel
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.ChB_Con = New System.Windows.Forms.CheckBox
        Me.Label59 = New System.Windows.Forms.Label
        Me.ChB_Fs = New System.Windows.Forms.CheckBox
        Me.ChB_Mg = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RB_Fellenius = New System.Windows.Forms.RadioButton
        Me.RB_Bishop = New System.Windows.Forms.RadioButton
        Me.RB_Janbu = New System.Windows.Forms.RadioButton
        Me.PD_Schede_GSTAB = New System.Drawing.Printing.PrintDocument
        Me.GBox_MNT = New System.Windows.Forms.GroupBox
        Me.Chk_Tgl = New System.Windows.Forms.RadioButton
        Me.Chk_Norm = New System.Windows.Forms.RadioButton
        Me.Chk_Mom = New System.Windows.Forms.RadioButton
        Me.CB_MNT = New System.Windows.Forms.CheckBox
        Me.Label70 = New System.Windows.Forms.Label
        Me.BT_MNT = New System.Windows.Forms.Button
        Me.Lbl_MNT = New System.Windows.Forms.Label
        Me.CB_Invil = New System.Windows.Forms.CheckBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.GB_vedi_tutte_COMB = New System.Windows.Forms.GroupBox
        Me.Vedi_Tutte_Combin = New System.Windows.Forms.RadioButton
        Me.Vedi_Solo_COMB_di_Norma = New System.Windows.Forms.RadioButton
        Me.SCIV_8 = New System.Windows.Forms.Label
        Me.CAP_8 = New System.Windows.Forms.Label
        Me.RIB_8 = New System.Windows.Forms.Label
        Me.Cap_m8 = New System.Windows.Forms.Label
        Me.TIR8 = New System.Windows.Forms.Label
        Me.SCIV_9 = New System.Windows.Forms.Label
        Me.CAP_9 = New System.Windows.Forms.Label
        Me.RIB_9 = New System.Windows.Forms.Label
        Me.Cap_m9 = New System.Windows.Forms.Label
        Me.TIR9 = New System.Windows.Forms.Label
        Me.BT_CA = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel_GStab.SuspendLayout()
        Me.Caselle_Dettali_Locale.SuspendLayout()
        Me.Caselle_Dettali_GStab.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GBox_MNT.SuspendLayout()
        Me.GB_vedi_tutte_COMB.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFile, Me.MnuNorma, Me.MnuDati, Me.MnuOpzioni, Me.MenuSolve, Me.MnuHelp})
        '
        'MenuFile
        '
        Me.MenuFile.Index = 0
        Me.MenuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuNuovo, Me.MenuApri, Me.MenuSalva, Me.MenuSalvaCome, Me.MenuItem4, Me.MenuItem3, Me.MnuStampa, Me.MenuAnteprima, Me.MenuPlot, Me.MenuItem6, Me.MenuExit})
        Me.MenuFile.Text = "&File"
        '
        'MenuNuovo
        '
        Me.MenuNuovo.Index = 0
        Me.MenuNuovo.Text = "Nuovo"
        '
        'MenuApri
        '
        Me.MenuApri.Index = 1
        Me.MenuApri.Text = "&Apri ..."
        '
        'MenuSalva
        '
        Me.MenuSalva.Index = 2
        Me.MenuSalva.Text = "&Salva"
        '
        'MenuSalvaCome
        '
        Me.MenuSalvaCome.Index = 3
        Me.MenuSalvaCome.Text = "Salva con Nome ..."
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 4
        Me.MenuItem4.Text = "-"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuVediDati, Me.MenuStampaDati})
        Me.MenuItem3.Text = "Stampa Dati di input"
        '
        'MenuVediDati
        '
        Me.MenuVediDati.Index = 0
        Me.MenuVediDati.Text = "a Video"
        '
        'MenuStampaDati
        '
        Me.MenuStampaDati.Index = 1
        Me.MenuStampaDati.Text = "su File .txt"
        '
        'MnuStampa
        '
        Me.MnuStampa.Enabled = False
        Me.MnuStampa.Index = 6
        Me.MnuStampa.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuVediRISULTATI, Me.MenuStampaRISULTATI})
        Me.MnuStampa.Text = "Output Analisi ...."
        '
        'MenuVediRISULTATI
        '
        Me.MenuVediRISULTATI.Index = 0
        Me.MenuVediRISULTATI.Text = "a &Video"
        '
        'MenuStampaRISULTATI
        '
        Me.MenuStampaRISULTATI.Index = 1
        Me.MenuStampaRISULTATI.Text = "su File .txt"
        '
        'MenuAnteprima
        '
        Me.MenuAnteprima.Index = 7
        Me.MenuAnteprima.Text = "Anteprima Scheda"
        '
        'MenuPlot
        '
        Me.MenuPlot.Index = 8
        Me.MenuPlot.Text = "Stampa Scheda ..."
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 9
        Me.MenuItem6.Text = "-"
        '
        'MenuExit
        '
        Me.MenuExit.Index = 10
        Me.MenuExit.Text = "E&xit"
        '
        'MnuNorma
        '
        Me.MnuNorma.Index = 1
        Me.MnuNorma.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Menu_NTC08, Me.Menu_NTC18})
        Me.MnuNorma.Text = "Normativa"
        '
        'Menu_NTC08
        '
        Me.Menu_NTC08.Index = 0
        Me.Menu_NTC08.Text = "NTC 08"
        '
        'Menu_NTC18
        '
        Me.Menu_NTC18.Index = 1
        Me.Menu_NTC18.Text = "NTC 18"
        '
        'MnuDati
        '
        Me.MnuDati.Index = 2
        Me.MnuDati.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuTitoli, Me.MnuGeometria, Me.MnuTerreno, Me.MnuPali, Me.MnuCarichi, Me.Menu_Sisma, Me.Menu_GStab})
        Me.MnuDati.Text = "&Dati"
        '
        'MnuTitoli
        '
        Me.MnuTitoli.Index = 0
        Me.MnuTitoli.Text = "Intestazioni"
        '
        'MnuGeometria
        '
        Me.MnuGeometria.Index = 1
        Me.MnuGeometria.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuTipologico, Me.MenuCoordinate})
        Me.MnuGeometria.Text = "Geometria Muro"
        '
        'MenuTipologico
        '
        Me.MenuTipologico.Index = 0
        Me.MenuTipologico.Text = "Input &Geometria"
        '
        'MenuCoordinate
        '
        Me.MenuCoordinate.Index = 1
        Me.MenuCoordinate.Text = "Edita &Coordinate e Materilai"
        '
        'MnuTerreno
        '
        Me.MnuTerreno.Index = 2
        Me.MnuTerreno.Text = "Strati &Terreno e Falda..."
        '
        'MnuPali
        '
        Me.MnuPali.Index = 3
        Me.MnuPali.Text = "&Pali Fondazione e Tiranti ..."
        '
        'MnuCarichi
        '
        Me.MnuCarichi.Index = 4
        Me.MnuCarichi.Text = "&Carichi Applicati ..."
        '
        'Menu_Sisma
        '
        Me.Menu_Sisma.Index = 5
        Me.Menu_Sisma.Text = "&Sisma ...."
        '
        'Menu_GStab
        '
        Me.Menu_GStab.Index = 6
        Me.Menu_GStab.Text = "Stab. Globale ......"
        '
        'MnuOpzioni
        '
        Me.MnuOpzioni.Index = 3
        Me.MnuOpzioni.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Menu_Parametri, Me.Menu_Coeff})
        Me.MnuOpzioni.Text = "&Impostazioni"
        '
        'Menu_Parametri
        '
        Me.Menu_Parametri.Index = 0
        Me.Menu_Parametri.Text = "&Opzioni di Calcolo ...."
        '
        'Menu_Coeff
        '
        Me.Menu_Coeff.Index = 1
        Me.Menu_Coeff.Text = "&Coeff. Parziali ...."
        '
        'MenuSolve
        '
        Me.MenuSolve.Index = 4
        Me.MenuSolve.Text = "Calcola"
        '
        'MnuHelp
        '
        Me.MnuHelp.Index = 5
        Me.MnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuIstruzioni, Me.MnuPWD, Me.MnuInfo})
        Me.MnuHelp.Text = "?"
        '
        'MnuIstruzioni
        '
        Me.MnuIstruzioni.Index = 0
        Me.MnuIstruzioni.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Help_00})
        Me.MnuIstruzioni.Text = "Istruzioni"
        '
        'Help_00
        '
        Me.Help_00.Index = 0
        Me.Help_00.Text = "Apri Manuale d'Uso.pdf"
        '
        'MnuPWD
        '
        Me.MnuPWD.Index = 1
        Me.MnuPWD.Text = "Attivazione ..."
        Me.MnuPWD.Visible = False
        '
        'MnuInfo
        '
        Me.MnuInfo.Index = 2
        Me.MnuInfo.Text = "Informazioni su MB Muro"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.ContextMenu = Me.ContextMenu1
        Me.PictureBox1.Location = New System.Drawing.Point(400, 80)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(625, 562)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuOttimizza, Me.MenuNuovoZoom, Me.MenuSposta, Me.MenuItem1, Me.MenuVediFX, Me.MenuVediFY, Me.MenuVediCe, Me.MenuVediSovra, Me.MenuVediQValle, Me.MenuItem2, Me.MenuVediLegendaStrati, Me.MenuVediAree, Me.MenuVediProfilo, Me.MenuVediMuro, Me.MenuVediQuote, Me.MenuVediCurve, Me.MenuVediMagliaCentri, Me.MenuVediConci, Me.MenuVediNriConci})
        '
        'MenuOttimizza
        '
        Me.MenuOttimizza.Index = 0
        Me.MenuOttimizza.Text = "Ottimizza"
        '
        'MenuNuovoZoom
        '
        Me.MenuNuovoZoom.Index = 1
        Me.MenuNuovoZoom.Text = "Zoom ..."
        '
        'MenuSposta
        '
        Me.MenuSposta.Index = 2
        Me.MenuSposta.Text = "Sposta ..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "-"
        '
        'MenuVediFX
        '
        Me.MenuVediFX.Checked = True
        Me.MenuVediFX.Index = 4
        Me.MenuVediFX.Text = "Visualizza  <FX>"
        '
        'MenuVediFY
        '
        Me.MenuVediFY.Checked = True
        Me.MenuVediFY.Index = 5
        Me.MenuVediFY.Text = "Visualizza  <FY>"
        '
        'MenuVediCe
        '
        Me.MenuVediCe.Checked = True
        Me.MenuVediCe.Index = 6
        Me.MenuVediCe.Text = "Visualizza  <Ce>"
        '
        'MenuVediSovra
        '
        Me.MenuVediSovra.Checked = True
        Me.MenuVediSovra.Index = 7
        Me.MenuVediSovra.Text = "Visualizza  <Q>"
        '
        'MenuVediQValle
        '
        Me.MenuVediQValle.Checked = True
        Me.MenuVediQValle.Index = 8
        Me.MenuVediQValle.Text = "Visualizza <Qv>"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 9
        Me.MenuItem2.Text = "-"
        '
        'MenuVediLegendaStrati
        '
        Me.MenuVediLegendaStrati.Checked = True
        Me.MenuVediLegendaStrati.Index = 10
        Me.MenuVediLegendaStrati.Text = "Visualizza Legenda Strati"
        '
        'MenuVediAree
        '
        Me.MenuVediAree.Index = 11
        Me.MenuVediAree.Text = "Visualizza Masse Terreno"
        '
        'MenuVediProfilo
        '
        Me.MenuVediProfilo.Index = 12
        Me.MenuVediProfilo.Text = "Visualizza Profilo di Spinta"
        '
        'MenuVediMuro
        '
        Me.MenuVediMuro.Index = 13
        Me.MenuVediMuro.Text = "Visualizza Materiali Muro"
        '
        'MenuVediQuote
        '
        Me.MenuVediQuote.Checked = True
        Me.MenuVediQuote.Index = 14
        Me.MenuVediQuote.Text = "Visualizza Quote"
        '
        'MenuVediCurve
        '
        Me.MenuVediCurve.Checked = True
        Me.MenuVediCurve.Index = 15
        Me.MenuVediCurve.Text = "Visualizza Curve"
        '
        'MenuVediMagliaCentri
        '
        Me.MenuVediMagliaCentri.Checked = True
        Me.MenuVediMagliaCentri.Index = 16
        Me.MenuVediMagliaCentri.Text = "Visualizza Maglia Centri"
        '
        'MenuVediConci
        '
        Me.MenuVediConci.Index = 17
        Me.MenuVediConci.Text = "Visualizza Conci"
        '
        'MenuVediNriConci
        '
        Me.MenuVediNriConci.Index = 18
        Me.MenuVediNriConci.Text = "Visualizza N.ri Conci"
        '
        'SaveFileDialog2
        '
        Me.SaveFileDialog2.Title = "Stampa su File"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBar1Apri, Me.ToolBar1Nuovo, Me.ToolBar1Salva, Me.ToolBar1Anteprima, Me.ToolBar1Stampa, Me.ToolBar1Opzioni})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(16, 16)
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(176, 34)
        Me.ToolBar1.TabIndex = 0
        '
        'ToolBar1Apri
        '
        Me.ToolBar1Apri.ImageIndex = 0
        Me.ToolBar1Apri.Name = "ToolBar1Apri"
        Me.ToolBar1Apri.ToolTipText = "Apri"
        '
        'ToolBar1Nuovo
        '
        Me.ToolBar1Nuovo.ImageIndex = 1
        Me.ToolBar1Nuovo.Name = "ToolBar1Nuovo"
        Me.ToolBar1Nuovo.ToolTipText = "Nuovo"
        '
        'ToolBar1Salva
        '
        Me.ToolBar1Salva.ImageIndex = 2
        Me.ToolBar1Salva.Name = "ToolBar1Salva"
        Me.ToolBar1Salva.ToolTipText = "Salva"
        '
        'ToolBar1Anteprima
        '
        Me.ToolBar1Anteprima.ImageIndex = 3
        Me.ToolBar1Anteprima.Name = "ToolBar1Anteprima"
        Me.ToolBar1Anteprima.ToolTipText = "Anteprima Scheda"
        '
        'ToolBar1Stampa
        '
        Me.ToolBar1Stampa.ImageIndex = 4
        Me.ToolBar1Stampa.Name = "ToolBar1Stampa"
        Me.ToolBar1Stampa.ToolTipText = "Stampa Scheda"
        '
        'ToolBar1Opzioni
        '
        Me.ToolBar1Opzioni.ImageIndex = 5
        Me.ToolBar1Opzioni.Name = "ToolBar1Opzioni"
        Me.ToolBar1Opzioni.ToolTipText = "Opzioni di calcolo"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        '
        'ToolBar2
        '
        Me.ToolBar2.AutoSize = False
        Me.ToolBar2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBar2Geometria, Me.ToolBar2Coordinate, Me.ToolBar2Strati, Me.ToolBar2PaliTiranti, Me.ToolBar2Carichi, Me.ToolBar2Sisma, Me.ToolBar2Gstab})
        Me.ToolBar2.ButtonSize = New System.Drawing.Size(16, 16)
        Me.ToolBar2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ToolBar2.Divider = False
        Me.ToolBar2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar2.DropDownArrows = True
        Me.ToolBar2.ImageList = Me.ImageList2
        Me.ToolBar2.Location = New System.Drawing.Point(8, 56)
        Me.ToolBar2.Name = "ToolBar2"
        Me.ToolBar2.ShowToolTips = True
        Me.ToolBar2.Size = New System.Drawing.Size(32, 232)
        Me.ToolBar2.TabIndex = 1
        '
        'ToolBar2Geometria
        '
        Me.ToolBar2Geometria.ImageIndex = 0
        Me.ToolBar2Geometria.Name = "ToolBar2Geometria"
        Me.ToolBar2Geometria.ToolTipText = "Input Geometria"
        '
        'ToolBar2Coordinate
        '
        Me.ToolBar2Coordinate.ImageIndex = 1
        Me.ToolBar2Coordinate.Name = "ToolBar2Coordinate"
        Me.ToolBar2Coordinate.ToolTipText = "Edita Coordinate e Materiali"
        '
        'ToolBar2Strati
        '
        Me.ToolBar2Strati.ImageIndex = 2
        Me.ToolBar2Strati.Name = "ToolBar2Strati"
        Me.ToolBar2Strati.ToolTipText = "Definisci Strati Terreno e Falda"
        '
        'ToolBar2PaliTiranti
        '
        Me.ToolBar2PaliTiranti.ImageIndex = 3
        Me.ToolBar2PaliTiranti.Name = "ToolBar2PaliTiranti"
        Me.ToolBar2PaliTiranti.ToolTipText = "Inserisci Pali e Tiranti"
        '
        'ToolBar2Carichi
        '
        Me.ToolBar2Carichi.ImageIndex = 4
        Me.ToolBar2Carichi.Name = "ToolBar2Carichi"
        Me.ToolBar2Carichi.ToolTipText = "Applica Carichi Esterni"
        '
        'ToolBar2Sisma
        '
        Me.ToolBar2Sisma.ImageIndex = 5
        Me.ToolBar2Sisma.Name = "ToolBar2Sisma"
        Me.ToolBar2Sisma.ToolTipText = "Definisci Azioni Sismiche"
        '
        'ToolBar2Gstab
        '
        Me.ToolBar2Gstab.ImageIndex = 6
        Me.ToolBar2Gstab.Name = "ToolBar2Gstab"
        Me.ToolBar2Gstab.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBar2Gstab.ToolTipText = "Dati per Stabilità Globale"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "")
        Me.ImageList2.Images.SetKeyName(1, "")
        Me.ImageList2.Images.SetKeyName(2, "")
        Me.ImageList2.Images.SetKeyName(3, "")
        Me.ImageList2.Images.SetKeyName(4, "")
        Me.ImageList2.Images.SetKeyName(5, "")
        Me.ImageList2.Images.SetKeyName(6, "")
        '
        'TB_Titolo1
        '
        Me.TB_Titolo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Titolo1.Location = New System.Drawing.Point(8, 1)
        Me.TB_Titolo1.Name = "TB_Titolo1"
        Me.TB_Titolo1.Size = New System.Drawing.Size(584, 16)
        Me.TB_Titolo1.TabIndex = 2
        Me.TB_Titolo1.Text = "Label1"
        '
        'TB_Titolo2
        '
        Me.TB_Titolo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Titolo2.Location = New System.Drawing.Point(8, 17)
        Me.TB_Titolo2.Name = "TB_Titolo2"
        Me.TB_Titolo2.Size = New System.Drawing.Size(584, 16)
        Me.TB_Titolo2.TabIndex = 3
        Me.TB_Titolo2.Text = "Label1"
        '
        'TB_Titolo3
        '
        Me.TB_Titolo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Titolo3.Location = New System.Drawing.Point(8, 35)
        Me.TB_Titolo3.Name = "TB_Titolo3"
        Me.TB_Titolo3.Size = New System.Drawing.Size(584, 16)
        Me.TB_Titolo3.TabIndex = 4
        Me.TB_Titolo3.Text = "Label1"
        '
        'TB_Titolo4
        '
        Me.TB_Titolo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Titolo4.Location = New System.Drawing.Point(8, 54)
        Me.TB_Titolo4.Name = "TB_Titolo4"
        Me.TB_Titolo4.Size = New System.Drawing.Size(584, 16)
        Me.TB_Titolo4.TabIndex = 5
        Me.TB_Titolo4.Text = "Label1"
        '
        'Label1
        '
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Location = New System.Drawing.Point(48, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Input Geometria"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Location = New System.Drawing.Point(48, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Edit Coordinate"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Location = New System.Drawing.Point(48, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Strati e Falda"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Location = New System.Drawing.Point(48, 164)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Pali e Tiranti"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Location = New System.Drawing.Point(48, 196)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Forze esterne"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(120, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 22)
        Me.Label7.TabIndex = 10
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(16, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 22)
        Me.Label6.TabIndex = 9
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TB_Titolo1)
        Me.Panel2.Controls.Add(Me.TB_Titolo2)
        Me.Panel2.Controls.Add(Me.TB_Titolo3)
        Me.Panel2.Controls.Add(Me.TB_Titolo4)
        Me.Panel2.Location = New System.Drawing.Point(400, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(625, 71)
        Me.Panel2.TabIndex = 9
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.Label_Rev)
        Me.Panel3.Controls.Add(Me.LBL_Scadenza)
        Me.Panel3.Controls.Add(Me.Label_NTC)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Location = New System.Drawing.Point(11, 768)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1018, 32)
        Me.Panel3.TabIndex = 10
        '
        'Label_Rev
        '
        Me.Label_Rev.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Rev.Location = New System.Drawing.Point(903, 6)
        Me.Label_Rev.Name = "Label_Rev"
        Me.Label_Rev.Size = New System.Drawing.Size(90, 19)
        Me.Label_Rev.TabIndex = 12
        Me.Label_Rev.Text = "Label_Rev"
        Me.Label_Rev.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LBL_Scadenza
        '
        Me.LBL_Scadenza.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Scadenza.Location = New System.Drawing.Point(601, 7)
        Me.LBL_Scadenza.Name = "LBL_Scadenza"
        Me.LBL_Scadenza.Size = New System.Drawing.Size(172, 19)
        Me.LBL_Scadenza.TabIndex = 11
        Me.LBL_Scadenza.Text = "LBL_Scadenza"
        Me.LBL_Scadenza.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL_Scadenza.Visible = False
        '
        'Label_NTC
        '
        Me.Label_NTC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_NTC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_NTC.Location = New System.Drawing.Point(455, 4)
        Me.Label_NTC.Name = "Label_NTC"
        Me.Label_NTC.Size = New System.Drawing.Size(85, 22)
        Me.Label_NTC.TabIndex = 10
        Me.Label_NTC.Text = "NTC18"
        Me.Label_NTC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(184, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(264, 22)
        Me.Label8.TabIndex = 10
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Label9
        '
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.Location = New System.Drawing.Point(48, 228)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 16)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Sisma"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Comb9)
        Me.GroupBox1.Controls.Add(Me.Comb8)
        Me.GroupBox1.Controls.Add(Me.Comb7)
        Me.GroupBox1.Controls.Add(Me.Comb6)
        Me.GroupBox1.Controls.Add(Me.Comb5)
        Me.GroupBox1.Controls.Add(Me.Comb4)
        Me.GroupBox1.Controls.Add(Me.Comb3)
        Me.GroupBox1.Controls.Add(Me.Comb2)
        Me.GroupBox1.Controls.Add(Me.Comb1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 320)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(176, 233)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        '
        'Comb9
        '
        Me.Comb9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Comb9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Comb9.Location = New System.Drawing.Point(8, 206)
        Me.Comb9.Name = "Comb9"
        Me.Comb9.Size = New System.Drawing.Size(160, 16)
        Me.Comb9.TabIndex = 9
        Me.Comb9.Text = "Sisma Giù   RIB   (1.0 + M1)"
        '
        'Comb8
        '
        Me.Comb8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Comb8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Comb8.Location = New System.Drawing.Point(8, 182)
        Me.Comb8.Name = "Comb8"
        Me.Comb8.Size = New System.Drawing.Size(160, 16)
        Me.Comb8.TabIndex = 8
        Me.Comb8.Text = "Sisma Su    RIB   (1.0 + M1)"
        '
        'Comb7
        '
        Me.Comb7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Comb7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Comb7.Location = New System.Drawing.Point(8, 160)
        Me.Comb7.Name = "Comb7"
        Me.Comb7.Size = New System.Drawing.Size(160, 16)
        Me.Comb7.TabIndex = 7
        Me.Comb7.Text = "Sisma Giù   GEO   (1.0 + M2)"
        '
        'Comb6
        '
        Me.Comb6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Comb6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Comb6.Location = New System.Drawing.Point(8, 136)
        Me.Comb6.Name = "Comb6"
        Me.Comb6.Size = New System.Drawing.Size(160, 16)
        Me.Comb6.TabIndex = 6
        Me.Comb6.Text = "Sisma Su    GEO   (1.0 + M2)"
        '
        'Comb5
        '
        Me.Comb5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Comb5.ForeColor = System.Drawing.Color.Red
        Me.Comb5.Location = New System.Drawing.Point(8, 112)
        Me.Comb5.Name = "Comb5"
        Me.Comb5.Size = New System.Drawing.Size(160, 16)
        Me.Comb5.TabIndex = 5
        Me.Comb5.Text = "Sisma Giù   STR   (1.0 + M1)"
        '
        'Comb4
        '
        Me.Comb4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Comb4.ForeColor = System.Drawing.Color.Red
        Me.Comb4.Location = New System.Drawing.Point(8, 88)
        Me.Comb4.Name = "Comb4"
        Me.Comb4.Size = New System.Drawing.Size(160, 16)
        Me.Comb4.TabIndex = 4
        Me.Comb4.Text = "Sisma Su    STR   (1.0 + M1)"
        '
        'Comb3
        '
        Me.Comb3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Comb3.ForeColor = System.Drawing.Color.Blue
        Me.Comb3.Location = New System.Drawing.Point(8, 64)
        Me.Comb3.Name = "Comb3"
        Me.Comb3.Size = New System.Drawing.Size(160, 16)
        Me.Comb3.TabIndex = 3
        Me.Comb3.Text = "Statica       EQU  (EQU + M2)"
        '
        'Comb2
        '
        Me.Comb2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Comb2.ForeColor = System.Drawing.Color.Blue
        Me.Comb2.Location = New System.Drawing.Point(8, 40)
        Me.Comb2.Name = "Comb2"
        Me.Comb2.Size = New System.Drawing.Size(160, 16)
        Me.Comb2.TabIndex = 2
        Me.Comb2.Text = "Statica       GEO    (A2 + M2)"
        '
        'Comb1
        '
        Me.Comb1.Checked = True
        Me.Comb1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Comb1.ForeColor = System.Drawing.Color.Blue
        Me.Comb1.Location = New System.Drawing.Point(8, 16)
        Me.Comb1.Name = "Comb1"
        Me.Comb1.Size = New System.Drawing.Size(160, 16)
        Me.Comb1.TabIndex = 1
        Me.Comb1.TabStop = True
        Me.Comb1.Text = "Statica       STR     (A1 + M1)"
        '
        'BT_Dettagli
        '
        Me.BT_Dettagli.Location = New System.Drawing.Point(128, 730)
        Me.BT_Dettagli.Name = "BT_Dettagli"
        Me.BT_Dettagli.Size = New System.Drawing.Size(80, 24)
        Me.BT_Dettagli.TabIndex = 23
        Me.BT_Dettagli.Text = "View Dettagli"
        '
        'BT_Run
        '
        Me.BT_Run.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_Run.Image = CType(resources.GetObject("BT_Run.Image"), System.Drawing.Image)
        Me.BT_Run.Location = New System.Drawing.Point(189, 3)
        Me.BT_Run.Name = "BT_Run"
        Me.BT_Run.Size = New System.Drawing.Size(32, 32)
        Me.BT_Run.TabIndex = 24
        '
        'Chk_Pr
        '
        Me.Chk_Pr.Location = New System.Drawing.Point(376, 104)
        Me.Chk_Pr.Name = "Chk_Pr"
        Me.Chk_Pr.Size = New System.Drawing.Size(16, 16)
        Me.Chk_Pr.TabIndex = 25
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(341, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(20, 16)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "St"
        '
        'Chk_Sp
        '
        Me.Chk_Sp.Location = New System.Drawing.Point(376, 80)
        Me.Chk_Sp.Name = "Chk_Sp"
        Me.Chk_Sp.Size = New System.Drawing.Size(16, 16)
        Me.Chk_Sp.TabIndex = 27
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label12.Location = New System.Drawing.Point(357, 176)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 16)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "w"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Chk_Pw
        '
        Me.Chk_Pw.Location = New System.Drawing.Point(376, 176)
        Me.Chk_Pw.Name = "Chk_Pw"
        Me.Chk_Pw.Size = New System.Drawing.Size(16, 16)
        Me.Chk_Pw.TabIndex = 29
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(341, 152)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(28, 20)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "Sw"
        '
        'Chk_Sw
        '
        Me.Chk_Sw.Location = New System.Drawing.Point(376, 152)
        Me.Chk_Sw.Name = "Chk_Sw"
        Me.Chk_Sw.Size = New System.Drawing.Size(16, 16)
        Me.Chk_Sw.TabIndex = 31
        '
        'BT_Azzera_Run
        '
        Me.BT_Azzera_Run.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_Azzera_Run.Image = CType(resources.GetObject("BT_Azzera_Run.Image"), System.Drawing.Image)
        Me.BT_Azzera_Run.Location = New System.Drawing.Point(226, 3)
        Me.BT_Azzera_Run.Name = "BT_Azzera_Run"
        Me.BT_Azzera_Run.Size = New System.Drawing.Size(32, 32)
        Me.BT_Azzera_Run.TabIndex = 33
        '
        'Lbl_BT_Info
        '
        Me.Lbl_BT_Info.AutoSize = True
        Me.Lbl_BT_Info.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Lbl_BT_Info.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_BT_Info.Location = New System.Drawing.Point(193, 39)
        Me.Lbl_BT_Info.Name = "Lbl_BT_Info"
        Me.Lbl_BT_Info.Size = New System.Drawing.Size(44, 15)
        Me.Lbl_BT_Info.TabIndex = 34
        Me.Lbl_BT_Info.Text = "Calcola"
        Me.Lbl_BT_Info.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Lbl_BT_Info.Visible = False
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(341, 96)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(24, 21)
        Me.Label14.TabIndex = 35
        Me.Label14.Text = "p"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label15.Location = New System.Drawing.Point(341, 168)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(15, 21)
        Me.Label15.TabIndex = 35
        Me.Label15.Text = "s"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(16, 304)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(160, 16)
        Me.Label16.TabIndex = 38
        Me.Label16.Text = "Combinazione"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RIB_4
        '
        Me.RIB_4.BackColor = System.Drawing.Color.White
        Me.RIB_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RIB_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RIB_4.Location = New System.Drawing.Point(224, 408)
        Me.RIB_4.Name = "RIB_4"
        Me.RIB_4.Size = New System.Drawing.Size(40, 18)
        Me.RIB_4.TabIndex = 81
        Me.RIB_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CAP_4
        '
        Me.CAP_4.BackColor = System.Drawing.Color.White
        Me.CAP_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CAP_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAP_4.Location = New System.Drawing.Point(264, 408)
        Me.CAP_4.Name = "CAP_4"
        Me.CAP_4.Size = New System.Drawing.Size(40, 18)
        Me.CAP_4.TabIndex = 82
        Me.CAP_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CAP_2
        '
        Me.CAP_2.BackColor = System.Drawing.Color.White
        Me.CAP_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CAP_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAP_2.Location = New System.Drawing.Point(264, 360)
        Me.CAP_2.Name = "CAP_2"
        Me.CAP_2.Size = New System.Drawing.Size(40, 18)
        Me.CAP_2.TabIndex = 80
        Me.CAP_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SCIV_2
        '
        Me.SCIV_2.BackColor = System.Drawing.Color.White
        Me.SCIV_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SCIV_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCIV_2.Location = New System.Drawing.Point(184, 360)
        Me.SCIV_2.Name = "SCIV_2"
        Me.SCIV_2.Size = New System.Drawing.Size(40, 18)
        Me.SCIV_2.TabIndex = 78
        Me.SCIV_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CAP_5
        '
        Me.CAP_5.BackColor = System.Drawing.Color.White
        Me.CAP_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CAP_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAP_5.Location = New System.Drawing.Point(264, 432)
        Me.CAP_5.Name = "CAP_5"
        Me.CAP_5.Size = New System.Drawing.Size(40, 18)
        Me.CAP_5.TabIndex = 79
        Me.CAP_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SCIV_5
        '
        Me.SCIV_5.BackColor = System.Drawing.Color.White
        Me.SCIV_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SCIV_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCIV_5.Location = New System.Drawing.Point(184, 432)
        Me.SCIV_5.Name = "SCIV_5"
        Me.SCIV_5.Size = New System.Drawing.Size(40, 18)
        Me.SCIV_5.TabIndex = 86
        Me.SCIV_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RIB_6
        '
        Me.RIB_6.BackColor = System.Drawing.Color.White
        Me.RIB_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RIB_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RIB_6.Location = New System.Drawing.Point(224, 456)
        Me.RIB_6.Name = "RIB_6"
        Me.RIB_6.Size = New System.Drawing.Size(40, 18)
        Me.RIB_6.TabIndex = 87
        Me.RIB_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CAP_6
        '
        Me.CAP_6.BackColor = System.Drawing.Color.White
        Me.CAP_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CAP_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAP_6.Location = New System.Drawing.Point(264, 456)
        Me.CAP_6.Name = "CAP_6"
        Me.CAP_6.Size = New System.Drawing.Size(40, 18)
        Me.CAP_6.TabIndex = 85
        Me.CAP_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SCIV_6
        '
        Me.SCIV_6.BackColor = System.Drawing.Color.White
        Me.SCIV_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SCIV_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCIV_6.Location = New System.Drawing.Point(184, 456)
        Me.SCIV_6.Name = "SCIV_6"
        Me.SCIV_6.Size = New System.Drawing.Size(40, 18)
        Me.SCIV_6.TabIndex = 83
        Me.SCIV_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RIB_7
        '
        Me.RIB_7.BackColor = System.Drawing.Color.White
        Me.RIB_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RIB_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RIB_7.Location = New System.Drawing.Point(224, 480)
        Me.RIB_7.Name = "RIB_7"
        Me.RIB_7.Size = New System.Drawing.Size(40, 18)
        Me.RIB_7.TabIndex = 84
        Me.RIB_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CAP_7
        '
        Me.CAP_7.BackColor = System.Drawing.Color.White
        Me.CAP_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CAP_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAP_7.Location = New System.Drawing.Point(264, 480)
        Me.CAP_7.Name = "CAP_7"
        Me.CAP_7.Size = New System.Drawing.Size(40, 18)
        Me.CAP_7.TabIndex = 77
        Me.CAP_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SCIV_7
        '
        Me.SCIV_7.BackColor = System.Drawing.Color.White
        Me.SCIV_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SCIV_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCIV_7.Location = New System.Drawing.Point(184, 480)
        Me.SCIV_7.Name = "SCIV_7"
        Me.SCIV_7.Size = New System.Drawing.Size(40, 18)
        Me.SCIV_7.TabIndex = 70
        Me.SCIV_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RIB_2
        '
        Me.RIB_2.BackColor = System.Drawing.Color.White
        Me.RIB_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RIB_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RIB_2.Location = New System.Drawing.Point(224, 360)
        Me.RIB_2.Name = "RIB_2"
        Me.RIB_2.Size = New System.Drawing.Size(40, 18)
        Me.RIB_2.TabIndex = 71
        Me.RIB_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CAP_1
        '
        Me.CAP_1.BackColor = System.Drawing.Color.White
        Me.CAP_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CAP_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAP_1.Location = New System.Drawing.Point(264, 336)
        Me.CAP_1.Name = "CAP_1"
        Me.CAP_1.Size = New System.Drawing.Size(40, 18)
        Me.CAP_1.TabIndex = 69
        Me.CAP_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SCIV_1
        '
        Me.SCIV_1.BackColor = System.Drawing.Color.White
        Me.SCIV_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SCIV_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCIV_1.Location = New System.Drawing.Point(184, 336)
        Me.SCIV_1.Name = "SCIV_1"
        Me.SCIV_1.Size = New System.Drawing.Size(40, 18)
        Me.SCIV_1.TabIndex = 67
        Me.SCIV_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RIB_1
        '
        Me.RIB_1.BackColor = System.Drawing.Color.White
        Me.RIB_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RIB_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RIB_1.Location = New System.Drawing.Point(224, 336)
        Me.RIB_1.Name = "RIB_1"
        Me.RIB_1.Size = New System.Drawing.Size(40, 18)
        Me.RIB_1.TabIndex = 68
        Me.RIB_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SCIV_4
        '
        Me.SCIV_4.BackColor = System.Drawing.Color.White
        Me.SCIV_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SCIV_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCIV_4.Location = New System.Drawing.Point(184, 408)
        Me.SCIV_4.Name = "SCIV_4"
        Me.SCIV_4.Size = New System.Drawing.Size(40, 18)
        Me.SCIV_4.TabIndex = 75
        Me.SCIV_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RIB_5
        '
        Me.RIB_5.BackColor = System.Drawing.Color.White
        Me.RIB_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RIB_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RIB_5.Location = New System.Drawing.Point(224, 432)
        Me.RIB_5.Name = "RIB_5"
        Me.RIB_5.Size = New System.Drawing.Size(40, 18)
        Me.RIB_5.TabIndex = 76
        Me.RIB_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SCIV_3
        '
        Me.SCIV_3.BackColor = System.Drawing.Color.White
        Me.SCIV_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SCIV_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCIV_3.Location = New System.Drawing.Point(184, 384)
        Me.SCIV_3.Name = "SCIV_3"
        Me.SCIV_3.Size = New System.Drawing.Size(40, 18)
        Me.SCIV_3.TabIndex = 74
        Me.SCIV_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RIB_3
        '
        Me.RIB_3.BackColor = System.Drawing.Color.White
        Me.RIB_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RIB_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RIB_3.Location = New System.Drawing.Point(224, 384)
        Me.RIB_3.Name = "RIB_3"
        Me.RIB_3.Size = New System.Drawing.Size(40, 18)
        Me.RIB_3.TabIndex = 72
        Me.RIB_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CAP_3
        '
        Me.CAP_3.BackColor = System.Drawing.Color.White
        Me.CAP_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CAP_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAP_3.Location = New System.Drawing.Point(264, 384)
        Me.CAP_3.Name = "CAP_3"
        Me.CAP_3.Size = New System.Drawing.Size(40, 18)
        Me.CAP_3.TabIndex = 73
        Me.CAP_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Cap1
        '
        Me.Label_Cap1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Cap1.Location = New System.Drawing.Point(264, 320)
        Me.Label_Cap1.Name = "Label_Cap1"
        Me.Label_Cap1.Size = New System.Drawing.Size(40, 17)
        Me.Label_Cap1.TabIndex = 66
        Me.Label_Cap1.Text = "Cap"
        Me.Label_Cap1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(184, 320)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 17)
        Me.Label18.TabIndex = 65
        Me.Label18.Text = "Sciv"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(224, 320)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 17)
        Me.Label19.TabIndex = 64
        Me.Label19.Text = "Rib"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(192, 304)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(104, 16)
        Me.Label17.TabIndex = 63
        Me.Label17.Text = "VERIFICHE"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Ed_Cap
        '
        Me.Ed_Cap.BackColor = System.Drawing.Color.White
        Me.Ed_Cap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Ed_Cap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ed_Cap.Location = New System.Drawing.Point(216, 602)
        Me.Ed_Cap.Name = "Ed_Cap"
        Me.Ed_Cap.Size = New System.Drawing.Size(56, 16)
        Me.Ed_Cap.TabIndex = 69
        Me.Ed_Cap.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Ed_Sciv
        '
        Me.Ed_Sciv.BackColor = System.Drawing.Color.White
        Me.Ed_Sciv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Ed_Sciv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ed_Sciv.Location = New System.Drawing.Point(104, 602)
        Me.Ed_Sciv.Name = "Ed_Sciv"
        Me.Ed_Sciv.Size = New System.Drawing.Size(56, 16)
        Me.Ed_Sciv.TabIndex = 67
        Me.Ed_Sciv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Ed_Rib
        '
        Me.Ed_Rib.BackColor = System.Drawing.Color.White
        Me.Ed_Rib.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Ed_Rib.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ed_Rib.Location = New System.Drawing.Point(160, 602)
        Me.Ed_Rib.Name = "Ed_Rib"
        Me.Ed_Rib.Size = New System.Drawing.Size(56, 16)
        Me.Ed_Rib.TabIndex = 68
        Me.Ed_Rib.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Cap4
        '
        Me.Label_Cap4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Cap4.Location = New System.Drawing.Point(216, 586)
        Me.Label_Cap4.Name = "Label_Cap4"
        Me.Label_Cap4.Size = New System.Drawing.Size(56, 17)
        Me.Label_Cap4.TabIndex = 66
        Me.Label_Cap4.Text = "Cap"
        Me.Label_Cap4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(104, 586)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(56, 17)
        Me.Label25.TabIndex = 65
        Me.Label25.Text = "Sciv"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(160, 586)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(56, 17)
        Me.Label26.TabIndex = 64
        Me.Label26.Text = "Rib"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label28.Location = New System.Drawing.Point(8, 602)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(88, 16)
        Me.Label28.TabIndex = 7
        Me.Label28.Text = "Azione Ed"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Rd_Cap
        '
        Me.Rd_Cap.BackColor = System.Drawing.Color.White
        Me.Rd_Cap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Rd_Cap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rd_Cap.Location = New System.Drawing.Point(216, 626)
        Me.Rd_Cap.Name = "Rd_Cap"
        Me.Rd_Cap.Size = New System.Drawing.Size(56, 16)
        Me.Rd_Cap.TabIndex = 69
        Me.Rd_Cap.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Rd_Sciv
        '
        Me.Rd_Sciv.BackColor = System.Drawing.Color.White
        Me.Rd_Sciv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Rd_Sciv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rd_Sciv.Location = New System.Drawing.Point(104, 626)
        Me.Rd_Sciv.Name = "Rd_Sciv"
        Me.Rd_Sciv.Size = New System.Drawing.Size(56, 16)
        Me.Rd_Sciv.TabIndex = 67
        Me.Rd_Sciv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Rd_Rib
        '
        Me.Rd_Rib.BackColor = System.Drawing.Color.White
        Me.Rd_Rib.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Rd_Rib.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rd_Rib.Location = New System.Drawing.Point(160, 626)
        Me.Rd_Rib.Name = "Rd_Rib"
        Me.Rd_Rib.Size = New System.Drawing.Size(56, 16)
        Me.Rd_Rib.TabIndex = 68
        Me.Rd_Rib.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label29.Location = New System.Drawing.Point(8, 626)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(88, 16)
        Me.Label29.TabIndex = 7
        Me.Label29.Text = "Resistenza Rd"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label30.Location = New System.Drawing.Point(8, 650)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(88, 16)
        Me.Label30.TabIndex = 7
        Me.Label30.Text = "Verifica Rd/Ed"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FS_Cap
        '
        Me.FS_Cap.BackColor = System.Drawing.Color.White
        Me.FS_Cap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FS_Cap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FS_Cap.Location = New System.Drawing.Point(216, 650)
        Me.FS_Cap.Name = "FS_Cap"
        Me.FS_Cap.Size = New System.Drawing.Size(56, 16)
        Me.FS_Cap.TabIndex = 69
        Me.FS_Cap.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FS_Sciv
        '
        Me.FS_Sciv.BackColor = System.Drawing.Color.White
        Me.FS_Sciv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FS_Sciv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FS_Sciv.Location = New System.Drawing.Point(104, 650)
        Me.FS_Sciv.Name = "FS_Sciv"
        Me.FS_Sciv.Size = New System.Drawing.Size(56, 16)
        Me.FS_Sciv.TabIndex = 67
        Me.FS_Sciv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FS_Rib
        '
        Me.FS_Rib.BackColor = System.Drawing.Color.White
        Me.FS_Rib.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FS_Rib.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FS_Rib.Location = New System.Drawing.Point(160, 650)
        Me.FS_Rib.Name = "FS_Rib"
        Me.FS_Rib.Size = New System.Drawing.Size(56, 16)
        Me.FS_Rib.TabIndex = 68
        Me.FS_Rib.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Cap_m4
        '
        Me.Cap_m4.BackColor = System.Drawing.Color.White
        Me.Cap_m4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cap_m4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cap_m4.Location = New System.Drawing.Point(304, 408)
        Me.Cap_m4.Name = "Cap_m4"
        Me.Cap_m4.Size = New System.Drawing.Size(40, 18)
        Me.Cap_m4.TabIndex = 94
        Me.Cap_m4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cap_m4.Visible = False
        '
        'Cap_m2
        '
        Me.Cap_m2.BackColor = System.Drawing.Color.White
        Me.Cap_m2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cap_m2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cap_m2.Location = New System.Drawing.Point(304, 360)
        Me.Cap_m2.Name = "Cap_m2"
        Me.Cap_m2.Size = New System.Drawing.Size(40, 18)
        Me.Cap_m2.TabIndex = 93
        Me.Cap_m2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cap_m2.Visible = False
        '
        'Cap_m5
        '
        Me.Cap_m5.BackColor = System.Drawing.Color.White
        Me.Cap_m5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cap_m5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cap_m5.Location = New System.Drawing.Point(304, 432)
        Me.Cap_m5.Name = "Cap_m5"
        Me.Cap_m5.Size = New System.Drawing.Size(40, 18)
        Me.Cap_m5.TabIndex = 92
        Me.Cap_m5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cap_m5.Visible = False
        '
        'Cap_m6
        '
        Me.Cap_m6.BackColor = System.Drawing.Color.White
        Me.Cap_m6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cap_m6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cap_m6.Location = New System.Drawing.Point(304, 456)
        Me.Cap_m6.Name = "Cap_m6"
        Me.Cap_m6.Size = New System.Drawing.Size(40, 18)
        Me.Cap_m6.TabIndex = 95
        Me.Cap_m6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cap_m6.Visible = False
        '
        'Cap_m7
        '
        Me.Cap_m7.BackColor = System.Drawing.Color.White
        Me.Cap_m7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cap_m7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cap_m7.Location = New System.Drawing.Point(304, 480)
        Me.Cap_m7.Name = "Cap_m7"
        Me.Cap_m7.Size = New System.Drawing.Size(40, 18)
        Me.Cap_m7.TabIndex = 91
        Me.Cap_m7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cap_m7.Visible = False
        '
        'Cap_m1
        '
        Me.Cap_m1.BackColor = System.Drawing.Color.White
        Me.Cap_m1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cap_m1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cap_m1.Location = New System.Drawing.Point(304, 336)
        Me.Cap_m1.Name = "Cap_m1"
        Me.Cap_m1.Size = New System.Drawing.Size(40, 18)
        Me.Cap_m1.TabIndex = 89
        Me.Cap_m1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cap_m1.Visible = False
        '
        'Cap_m3
        '
        Me.Cap_m3.BackColor = System.Drawing.Color.White
        Me.Cap_m3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cap_m3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cap_m3.Location = New System.Drawing.Point(304, 384)
        Me.Cap_m3.Name = "Cap_m3"
        Me.Cap_m3.Size = New System.Drawing.Size(40, 18)
        Me.Cap_m3.TabIndex = 90
        Me.Cap_m3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cap_m3.Visible = False
        '
        'Label_Cap2
        '
        Me.Label_Cap2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Cap2.Location = New System.Drawing.Point(304, 320)
        Me.Label_Cap2.Name = "Label_Cap2"
        Me.Label_Cap2.Size = New System.Drawing.Size(40, 17)
        Me.Label_Cap2.TabIndex = 88
        Me.Label_Cap2.Text = "P_m"
        Me.Label_Cap2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_Cap2.Visible = False
        '
        'Ed_Cap_m
        '
        Me.Ed_Cap_m.BackColor = System.Drawing.Color.White
        Me.Ed_Cap_m.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Ed_Cap_m.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ed_Cap_m.Location = New System.Drawing.Point(272, 602)
        Me.Ed_Cap_m.Name = "Ed_Cap_m"
        Me.Ed_Cap_m.Size = New System.Drawing.Size(56, 16)
        Me.Ed_Cap_m.TabIndex = 99
        Me.Ed_Cap_m.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ed_Cap_m.Visible = False
        '
        'Label_Cap5
        '
        Me.Label_Cap5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Cap5.Location = New System.Drawing.Point(272, 586)
        Me.Label_Cap5.Name = "Label_Cap5"
        Me.Label_Cap5.Size = New System.Drawing.Size(56, 17)
        Me.Label_Cap5.TabIndex = 96
        Me.Label_Cap5.Text = "P_m"
        Me.Label_Cap5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_Cap5.Visible = False
        '
        'Rd_Cap_m
        '
        Me.Rd_Cap_m.BackColor = System.Drawing.Color.White
        Me.Rd_Cap_m.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Rd_Cap_m.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rd_Cap_m.Location = New System.Drawing.Point(272, 626)
        Me.Rd_Cap_m.Name = "Rd_Cap_m"
        Me.Rd_Cap_m.Size = New System.Drawing.Size(56, 16)
        Me.Rd_Cap_m.TabIndex = 100
        Me.Rd_Cap_m.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Rd_Cap_m.Visible = False
        '
        'FS_Cap_m
        '
        Me.FS_Cap_m.BackColor = System.Drawing.Color.White
        Me.FS_Cap_m.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FS_Cap_m.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FS_Cap_m.Location = New System.Drawing.Point(272, 650)
        Me.FS_Cap_m.Name = "FS_Cap_m"
        Me.FS_Cap_m.Size = New System.Drawing.Size(56, 16)
        Me.FS_Cap_m.TabIndex = 97
        Me.FS_Cap_m.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.FS_Cap_m.Visible = False
        '
        'TIR4
        '
        Me.TIR4.BackColor = System.Drawing.Color.White
        Me.TIR4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TIR4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TIR4.Location = New System.Drawing.Point(352, 408)
        Me.TIR4.Name = "TIR4"
        Me.TIR4.Size = New System.Drawing.Size(40, 18)
        Me.TIR4.TabIndex = 107
        Me.TIR4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TIR4.Visible = False
        '
        'TIR2
        '
        Me.TIR2.BackColor = System.Drawing.Color.White
        Me.TIR2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TIR2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TIR2.Location = New System.Drawing.Point(352, 360)
        Me.TIR2.Name = "TIR2"
        Me.TIR2.Size = New System.Drawing.Size(40, 18)
        Me.TIR2.TabIndex = 106
        Me.TIR2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TIR2.Visible = False
        '
        'TIR5
        '
        Me.TIR5.BackColor = System.Drawing.Color.White
        Me.TIR5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TIR5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TIR5.Location = New System.Drawing.Point(352, 432)
        Me.TIR5.Name = "TIR5"
        Me.TIR5.Size = New System.Drawing.Size(40, 18)
        Me.TIR5.TabIndex = 105
        Me.TIR5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TIR5.Visible = False
        '
        'TIR6
        '
        Me.TIR6.BackColor = System.Drawing.Color.White
        Me.TIR6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TIR6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TIR6.Location = New System.Drawing.Point(352, 456)
        Me.TIR6.Name = "TIR6"
        Me.TIR6.Size = New System.Drawing.Size(40, 18)
        Me.TIR6.TabIndex = 108
        Me.TIR6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TIR6.Visible = False
        '
        'TIR7
        '
        Me.TIR7.BackColor = System.Drawing.Color.White
        Me.TIR7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TIR7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TIR7.Location = New System.Drawing.Point(352, 480)
        Me.TIR7.Name = "TIR7"
        Me.TIR7.Size = New System.Drawing.Size(40, 18)
        Me.TIR7.TabIndex = 104
        Me.TIR7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TIR7.Visible = False
        '
        'TIR1
        '
        Me.TIR1.BackColor = System.Drawing.Color.White
        Me.TIR1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TIR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TIR1.Location = New System.Drawing.Point(352, 336)
        Me.TIR1.Name = "TIR1"
        Me.TIR1.Size = New System.Drawing.Size(40, 18)
        Me.TIR1.TabIndex = 102
        Me.TIR1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TIR1.Visible = False
        '
        'TIR3
        '
        Me.TIR3.BackColor = System.Drawing.Color.White
        Me.TIR3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TIR3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TIR3.Location = New System.Drawing.Point(352, 384)
        Me.TIR3.Name = "TIR3"
        Me.TIR3.Size = New System.Drawing.Size(40, 18)
        Me.TIR3.TabIndex = 103
        Me.TIR3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TIR3.Visible = False
        '
        'Label_TIR0
        '
        Me.Label_TIR0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_TIR0.Location = New System.Drawing.Point(352, 320)
        Me.Label_TIR0.Name = "Label_TIR0"
        Me.Label_TIR0.Size = New System.Drawing.Size(40, 17)
        Me.Label_TIR0.TabIndex = 101
        Me.Label_TIR0.Text = "Tir"
        Me.Label_TIR0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_TIR0.Visible = False
        '
        'Ed_Tir
        '
        Me.Ed_Tir.BackColor = System.Drawing.Color.White
        Me.Ed_Tir.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Ed_Tir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ed_Tir.Location = New System.Drawing.Point(336, 602)
        Me.Ed_Tir.Name = "Ed_Tir"
        Me.Ed_Tir.Size = New System.Drawing.Size(56, 16)
        Me.Ed_Tir.TabIndex = 111
        Me.Ed_Tir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Ed_Tir.Visible = False
        '
        'Label_TIR
        '
        Me.Label_TIR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_TIR.Location = New System.Drawing.Point(336, 586)
        Me.Label_TIR.Name = "Label_TIR"
        Me.Label_TIR.Size = New System.Drawing.Size(56, 17)
        Me.Label_TIR.TabIndex = 109
        Me.Label_TIR.Text = "Tir"
        Me.Label_TIR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_TIR.Visible = False
        '
        'Rd_Tir
        '
        Me.Rd_Tir.BackColor = System.Drawing.Color.White
        Me.Rd_Tir.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Rd_Tir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rd_Tir.Location = New System.Drawing.Point(336, 626)
        Me.Rd_Tir.Name = "Rd_Tir"
        Me.Rd_Tir.Size = New System.Drawing.Size(56, 16)
        Me.Rd_Tir.TabIndex = 112
        Me.Rd_Tir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Rd_Tir.Visible = False
        '
        'FS_Tir
        '
        Me.FS_Tir.BackColor = System.Drawing.Color.White
        Me.FS_Tir.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FS_Tir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FS_Tir.Location = New System.Drawing.Point(336, 650)
        Me.FS_Tir.Name = "FS_Tir"
        Me.FS_Tir.Size = New System.Drawing.Size(56, 16)
        Me.FS_Tir.TabIndex = 110
        Me.FS_Tir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.FS_Tir.Visible = False
        '
        'ChB_MM
        '
        Me.ChB_MM.Enabled = False
        Me.ChB_MM.Location = New System.Drawing.Point(16, 24)
        Me.ChB_MM.Name = "ChB_MM"
        Me.ChB_MM.Size = New System.Drawing.Size(16, 16)
        Me.ChB_MM.TabIndex = 113
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label20.Location = New System.Drawing.Point(8, 8)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(32, 16)
        Me.Label20.TabIndex = 114
        Me.Label20.Text = "MM"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label21.Location = New System.Drawing.Point(40, 8)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(32, 16)
        Me.Label21.TabIndex = 116
        Me.Label21.Text = "MT"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChB_MT
        '
        Me.ChB_MT.Enabled = False
        Me.ChB_MT.Location = New System.Drawing.Point(48, 24)
        Me.ChB_MT.Name = "ChB_MT"
        Me.ChB_MT.Size = New System.Drawing.Size(16, 16)
        Me.ChB_MT.TabIndex = 115
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label22.Location = New System.Drawing.Point(72, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(32, 16)
        Me.Label22.TabIndex = 118
        Me.Label22.Text = "PG"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChB_PG
        '
        Me.ChB_PG.Enabled = False
        Me.ChB_PG.Location = New System.Drawing.Point(80, 24)
        Me.ChB_PG.Name = "ChB_PG"
        Me.ChB_PG.Size = New System.Drawing.Size(16, 16)
        Me.ChB_PG.TabIndex = 117
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label23.Location = New System.Drawing.Point(104, 8)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(32, 16)
        Me.Label23.TabIndex = 120
        Me.Label23.Text = "Ka"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChB_Ka
        '
        Me.ChB_Ka.Enabled = False
        Me.ChB_Ka.Location = New System.Drawing.Point(112, 24)
        Me.ChB_Ka.Name = "ChB_Ka"
        Me.ChB_Ka.Size = New System.Drawing.Size(16, 16)
        Me.ChB_Ka.TabIndex = 119
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label32.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label32.Location = New System.Drawing.Point(136, 8)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(16, 16)
        Me.Label32.TabIndex = 126
        Me.Label32.Text = "s"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label33.Location = New System.Drawing.Point(144, 8)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(24, 16)
        Me.Label33.TabIndex = 125
        Me.Label33.Text = "eff"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChB_Seff
        '
        Me.ChB_Seff.Enabled = False
        Me.ChB_Seff.Location = New System.Drawing.Point(144, 24)
        Me.ChB_Seff.Name = "ChB_Seff"
        Me.ChB_Seff.Size = New System.Drawing.Size(16, 16)
        Me.ChB_Seff.TabIndex = 124
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label34.Location = New System.Drawing.Point(168, 8)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(32, 16)
        Me.Label34.TabIndex = 128
        Me.Label34.Text = "FT"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChB_FT
        '
        Me.ChB_FT.Enabled = False
        Me.ChB_FT.Location = New System.Drawing.Point(176, 24)
        Me.ChB_FT.Name = "ChB_FT"
        Me.ChB_FT.Size = New System.Drawing.Size(16, 16)
        Me.ChB_FT.TabIndex = 127
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label35.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label35.Location = New System.Drawing.Point(200, 8)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(16, 16)
        Me.Label35.TabIndex = 131
        Me.Label35.Text = "s"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label36.Location = New System.Drawing.Point(208, 8)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(24, 16)
        Me.Label36.TabIndex = 130
        Me.Label36.Text = "w"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChB_Sw
        '
        Me.ChB_Sw.Enabled = False
        Me.ChB_Sw.Location = New System.Drawing.Point(208, 24)
        Me.ChB_Sw.Name = "ChB_Sw"
        Me.ChB_Sw.Size = New System.Drawing.Size(16, 16)
        Me.ChB_Sw.TabIndex = 129
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label37.Location = New System.Drawing.Point(248, 8)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(32, 16)
        Me.Label37.TabIndex = 133
        Me.Label37.Text = "R"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChB_Ris
        '
        Me.ChB_Ris.Enabled = False
        Me.ChB_Ris.Location = New System.Drawing.Point(256, 24)
        Me.ChB_Ris.Name = "ChB_Ris"
        Me.ChB_Ris.Size = New System.Drawing.Size(16, 16)
        Me.ChB_Ris.TabIndex = 132
        '
        'Label38
        '
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label38.Location = New System.Drawing.Point(280, 8)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(32, 16)
        Me.Label38.TabIndex = 135
        Me.Label38.Text = "Ver"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChB_Ver
        '
        Me.ChB_Ver.Checked = True
        Me.ChB_Ver.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChB_Ver.Enabled = False
        Me.ChB_Ver.Location = New System.Drawing.Point(288, 24)
        Me.ChB_Ver.Name = "ChB_Ver"
        Me.ChB_Ver.Size = New System.Drawing.Size(16, 16)
        Me.ChB_Ver.TabIndex = 134
        '
        'Label_Chk_Info
        '
        Me.Label_Chk_Info.AutoSize = True
        Me.Label_Chk_Info.BackColor = System.Drawing.SystemColors.Info
        Me.Label_Chk_Info.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Chk_Info.Location = New System.Drawing.Point(48, 754)
        Me.Label_Chk_Info.Name = "Label_Chk_Info"
        Me.Label_Chk_Info.Size = New System.Drawing.Size(67, 15)
        Me.Label_Chk_Info.TabIndex = 136
        Me.Label_Chk_Info.Text = "Masse Muro"
        Me.Label_Chk_Info.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_Chk_Info.Visible = False
        '
        'BT_Run2
        '
        Me.BT_Run2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_Run2.Image = CType(resources.GetObject("BT_Run2.Image"), System.Drawing.Image)
        Me.BT_Run2.Location = New System.Drawing.Point(189, 3)
        Me.BT_Run2.Name = "BT_Run2"
        Me.BT_Run2.Size = New System.Drawing.Size(32, 32)
        Me.BT_Run2.TabIndex = 137
        Me.BT_Run2.Visible = False
        '
        'BT_Run3
        '
        Me.BT_Run3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_Run3.Image = CType(resources.GetObject("BT_Run3.Image"), System.Drawing.Image)
        Me.BT_Run3.Location = New System.Drawing.Point(189, 3)
        Me.BT_Run3.Name = "BT_Run3"
        Me.BT_Run3.Size = New System.Drawing.Size(32, 32)
        Me.BT_Run3.TabIndex = 138
        Me.BT_Run3.Visible = False
        '
        'BT_Sintesi
        '
        Me.BT_Sintesi.Location = New System.Drawing.Point(8, 570)
        Me.BT_Sintesi.Name = "BT_Sintesi"
        Me.BT_Sintesi.Size = New System.Drawing.Size(80, 24)
        Me.BT_Sintesi.TabIndex = 139
        Me.BT_Sintesi.Text = "View Sintesi"
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label24.Location = New System.Drawing.Point(32, 730)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(88, 16)
        Me.Label24.TabIndex = 140
        Me.Label24.Text = "Scelta Dettagli"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChB_Tir
        '
        Me.ChB_Tir.Enabled = False
        Me.ChB_Tir.Location = New System.Drawing.Point(232, 24)
        Me.ChB_Tir.Name = "ChB_Tir"
        Me.ChB_Tir.Size = New System.Drawing.Size(16, 16)
        Me.ChB_Tir.TabIndex = 141
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label27.Location = New System.Drawing.Point(232, 8)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(16, 16)
        Me.Label27.TabIndex = 142
        Me.Label27.Text = "T"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Chk_R
        '
        Me.Chk_R.Location = New System.Drawing.Point(376, 128)
        Me.Chk_R.Name = "Chk_R"
        Me.Chk_R.Size = New System.Drawing.Size(16, 16)
        Me.Chk_R.TabIndex = 143
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(341, 128)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(16, 16)
        Me.Label31.TabIndex = 144
        Me.Label31.Text = "R"
        '
        'BT_SxM
        '
        Me.BT_SxM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_SxM.Image = CType(resources.GetObject("BT_SxM.Image"), System.Drawing.Image)
        Me.BT_SxM.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BT_SxM.Location = New System.Drawing.Point(480, 656)
        Me.BT_SxM.Name = "BT_SxM"
        Me.BT_SxM.Size = New System.Drawing.Size(32, 20)
        Me.BT_SxM.TabIndex = 145
        '
        'BT_SxP
        '
        Me.BT_SxP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_SxP.Image = CType(resources.GetObject("BT_SxP.Image"), System.Drawing.Image)
        Me.BT_SxP.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BT_SxP.Location = New System.Drawing.Point(536, 656)
        Me.BT_SxP.Name = "BT_SxP"
        Me.BT_SxP.Size = New System.Drawing.Size(32, 20)
        Me.BT_SxP.TabIndex = 146
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.SystemColors.Control
        Me.Label39.Location = New System.Drawing.Point(480, 681)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(88, 19)
        Me.Label39.TabIndex = 147
        Me.Label39.Text = "Fond. Anteriore"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.SystemColors.Control
        Me.Label40.Location = New System.Drawing.Point(824, 681)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(88, 19)
        Me.Label40.TabIndex = 150
        Me.Label40.Text = "Fond. Posteriore"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BT_DxP
        '
        Me.BT_DxP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_DxP.Image = CType(resources.GetObject("BT_DxP.Image"), System.Drawing.Image)
        Me.BT_DxP.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BT_DxP.Location = New System.Drawing.Point(880, 656)
        Me.BT_DxP.Name = "BT_DxP"
        Me.BT_DxP.Size = New System.Drawing.Size(32, 20)
        Me.BT_DxP.TabIndex = 149
        '
        'BT_DxM
        '
        Me.BT_DxM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_DxM.Image = CType(resources.GetObject("BT_DxM.Image"), System.Drawing.Image)
        Me.BT_DxM.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BT_DxM.Location = New System.Drawing.Point(824, 656)
        Me.BT_DxM.Name = "BT_DxM"
        Me.BT_DxM.Size = New System.Drawing.Size(32, 20)
        Me.BT_DxM.TabIndex = 148
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuPrint, Me.MenuChiudiAnteprima})
        '
        'MenuPrint
        '
        Me.MenuPrint.Index = 0
        Me.MenuPrint.Text = "Print ..."
        '
        'MenuChiudiAnteprima
        '
        Me.MenuChiudiAnteprima.Index = 1
        Me.MenuChiudiAnteprima.Text = "Chiudi"
        '
        'Chk_St
        '
        Me.Chk_St.Location = New System.Drawing.Point(376, 200)
        Me.Chk_St.Name = "Chk_St"
        Me.Chk_St.Size = New System.Drawing.Size(16, 16)
        Me.Chk_St.TabIndex = 25
        '
        'Label41
        '
        Me.Label41.Font = New System.Drawing.Font("Symbol", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.DarkRed
        Me.Label41.Location = New System.Drawing.Point(341, 192)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(16, 21)
        Me.Label41.TabIndex = 35
        Me.Label41.Text = "s"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.DarkRed
        Me.Label42.Location = New System.Drawing.Point(353, 200)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(12, 16)
        Me.Label42.TabIndex = 26
        Me.Label42.Text = "t"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label43
        '
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label43.Location = New System.Drawing.Point(315, 8)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(40, 16)
        Me.Label43.TabIndex = 142
        Me.Label43.Text = "MNT"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChB_MNT
        '
        Me.ChB_MNT.Enabled = False
        Me.ChB_MNT.Location = New System.Drawing.Point(328, 24)
        Me.ChB_MNT.Name = "ChB_MNT"
        Me.ChB_MNT.Size = New System.Drawing.Size(16, 16)
        Me.ChB_MNT.TabIndex = 141
        '
        'Label47
        '
        Me.Label47.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label47.Location = New System.Drawing.Point(48, 260)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(80, 16)
        Me.Label47.TabIndex = 7
        Me.Label47.Text = "Stab. Globale"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolBar3
        '
        Me.ToolBar3.AutoSize = False
        Me.ToolBar3.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton14})
        Me.ToolBar3.ButtonSize = New System.Drawing.Size(64, 32)
        Me.ToolBar3.Divider = False
        Me.ToolBar3.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar3.DropDownArrows = True
        Me.ToolBar3.ImageList = Me.ImageList3
        Me.ToolBar3.Location = New System.Drawing.Point(260, 1)
        Me.ToolBar3.Name = "ToolBar3"
        Me.ToolBar3.ShowToolTips = True
        Me.ToolBar3.Size = New System.Drawing.Size(72, 34)
        Me.ToolBar3.TabIndex = 151
        Me.ToolBar3.Wrappable = False
        '
        'ToolBarButton14
        '
        Me.ToolBarButton14.ImageIndex = 0
        Me.ToolBarButton14.Name = "ToolBarButton14"
        Me.ToolBarButton14.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton14.ToolTipText = "Stabilità Globale"
        '
        'ImageList3
        '
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList3.Images.SetKeyName(0, "")
        '
        'Panel_GStab
        '
        Me.Panel_GStab.BackColor = System.Drawing.Color.LightCyan
        Me.Panel_GStab.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel_GStab.Controls.Add(Me.BTN_Origine)
        Me.Panel_GStab.Controls.Add(Me.TB_maglia_Passo)
        Me.Panel_GStab.Controls.Add(Me.Label48)
        Me.Panel_GStab.Controls.Add(Me.TB_Maglia_Nx)
        Me.Panel_GStab.Controls.Add(Me.TB_Maglia_Ny)
        Me.Panel_GStab.Controls.Add(Me.Label49)
        Me.Panel_GStab.Controls.Add(Me.Label50)
        Me.Panel_GStab.Controls.Add(Me.Label51)
        Me.Panel_GStab.Controls.Add(Me.Label52)
        Me.Panel_GStab.Controls.Add(Me.Label53)
        Me.Panel_GStab.Controls.Add(Me.Label54)
        Me.Panel_GStab.Controls.Add(Me.Label55)
        Me.Panel_GStab.Controls.Add(Me.BTN_P1)
        Me.Panel_GStab.Controls.Add(Me.BTN_P2)
        Me.Panel_GStab.Controls.Add(Me.Label56)
        Me.Panel_GStab.Controls.Add(Me.TB_LConci)
        Me.Panel_GStab.Controls.Add(Me.TB_Mx)
        Me.Panel_GStab.Controls.Add(Me.TB_My)
        Me.Panel_GStab.Controls.Add(Me.TB_PB1_x)
        Me.Panel_GStab.Controls.Add(Me.TB_PB1_y)
        Me.Panel_GStab.Controls.Add(Me.TB_PB2_y)
        Me.Panel_GStab.Controls.Add(Me.TB_PB2_x)
        Me.Panel_GStab.Location = New System.Drawing.Point(104, 61)
        Me.Panel_GStab.Name = "Panel_GStab"
        Me.Panel_GStab.Size = New System.Drawing.Size(224, 243)
        Me.Panel_GStab.TabIndex = 152
        Me.Panel_GStab.Visible = False
        '
        'BTN_Origine
        '
        Me.BTN_Origine.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Origine.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Origine.Location = New System.Drawing.Point(186, 96)
        Me.BTN_Origine.Name = "BTN_Origine"
        Me.BTN_Origine.Size = New System.Drawing.Size(32, 24)
        Me.BTN_Origine.TabIndex = 0
        Me.BTN_Origine.Text = "..."
        Me.BTN_Origine.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_Origine.UseVisualStyleBackColor = False
        '
        'TB_maglia_Passo
        '
        Me.TB_maglia_Passo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_maglia_Passo.Location = New System.Drawing.Point(136, 72)
        Me.TB_maglia_Passo.Name = "TB_maglia_Passo"
        Me.TB_maglia_Passo.Size = New System.Drawing.Size(48, 21)
        Me.TB_maglia_Passo.TabIndex = 39
        Me.TB_maglia_Passo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label48
        '
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(8, -4)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(168, 26)
        Me.Label48.TabIndex = 38
        Me.Label48.Text = "Maglia dei Centri"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Maglia_Nx
        '
        Me.TB_Maglia_Nx.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Maglia_Nx.Location = New System.Drawing.Point(136, 24)
        Me.TB_Maglia_Nx.Name = "TB_Maglia_Nx"
        Me.TB_Maglia_Nx.Size = New System.Drawing.Size(48, 21)
        Me.TB_Maglia_Nx.TabIndex = 39
        Me.TB_Maglia_Nx.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_Maglia_Ny
        '
        Me.TB_Maglia_Ny.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Maglia_Ny.Location = New System.Drawing.Point(136, 48)
        Me.TB_Maglia_Ny.Name = "TB_Maglia_Ny"
        Me.TB_Maglia_Ny.Size = New System.Drawing.Size(48, 21)
        Me.TB_Maglia_Ny.TabIndex = 39
        Me.TB_Maglia_Ny.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label49
        '
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label49.Location = New System.Drawing.Point(8, 26)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(96, 18)
        Me.Label49.TabIndex = 6
        Me.Label49.Text = "N. Centri in X"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label50
        '
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label50.Location = New System.Drawing.Point(8, 50)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(96, 18)
        Me.Label50.TabIndex = 6
        Me.Label50.Text = "N. Centri in Y"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label51
        '
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label51.Location = New System.Drawing.Point(8, 74)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(88, 18)
        Me.Label51.TabIndex = 6
        Me.Label51.Text = "Passo (m)"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label52
        '
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(8, 131)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(80, 18)
        Me.Label52.TabIndex = 38
        Me.Label52.Text = "Punti Base"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label53
        '
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label53.Location = New System.Drawing.Point(8, 96)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(88, 18)
        Me.Label53.TabIndex = 6
        Me.Label53.Text = "Origine (x ; y)"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label54
        '
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label54.Location = New System.Drawing.Point(8, 148)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(72, 18)
        Me.Label54.TabIndex = 6
        Me.Label54.Text = "P1   (x ; y)"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label55
        '
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label55.Location = New System.Drawing.Point(8, 174)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(72, 18)
        Me.Label55.TabIndex = 6
        Me.Label55.Text = "P2   (x ; y)"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BTN_P1
        '
        Me.BTN_P1.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_P1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_P1.Location = New System.Drawing.Point(186, 144)
        Me.BTN_P1.Name = "BTN_P1"
        Me.BTN_P1.Size = New System.Drawing.Size(32, 24)
        Me.BTN_P1.TabIndex = 0
        Me.BTN_P1.Text = "..."
        Me.BTN_P1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_P1.UseVisualStyleBackColor = False
        '
        'BTN_P2
        '
        Me.BTN_P2.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_P2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_P2.Location = New System.Drawing.Point(186, 170)
        Me.BTN_P2.Name = "BTN_P2"
        Me.BTN_P2.Size = New System.Drawing.Size(32, 24)
        Me.BTN_P2.TabIndex = 0
        Me.BTN_P2.Text = "..."
        Me.BTN_P2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_P2.UseVisualStyleBackColor = False
        '
        'Label56
        '
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label56.Location = New System.Drawing.Point(8, 211)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(112, 18)
        Me.Label56.TabIndex = 6
        Me.Label56.Text = "Largh. Conci (m)"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_LConci
        '
        Me.TB_LConci.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_LConci.Location = New System.Drawing.Point(136, 211)
        Me.TB_LConci.Name = "TB_LConci"
        Me.TB_LConci.Size = New System.Drawing.Size(48, 21)
        Me.TB_LConci.TabIndex = 39
        Me.TB_LConci.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_Mx
        '
        Me.TB_Mx.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Mx.Location = New System.Drawing.Point(104, 96)
        Me.TB_Mx.Name = "TB_Mx"
        Me.TB_Mx.Size = New System.Drawing.Size(40, 21)
        Me.TB_Mx.TabIndex = 39
        Me.TB_Mx.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_My
        '
        Me.TB_My.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_My.Location = New System.Drawing.Point(144, 96)
        Me.TB_My.Name = "TB_My"
        Me.TB_My.Size = New System.Drawing.Size(40, 21)
        Me.TB_My.TabIndex = 39
        Me.TB_My.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_PB1_x
        '
        Me.TB_PB1_x.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_PB1_x.Location = New System.Drawing.Point(104, 146)
        Me.TB_PB1_x.Name = "TB_PB1_x"
        Me.TB_PB1_x.Size = New System.Drawing.Size(40, 21)
        Me.TB_PB1_x.TabIndex = 39
        Me.TB_PB1_x.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_PB1_y
        '
        Me.TB_PB1_y.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_PB1_y.Location = New System.Drawing.Point(144, 146)
        Me.TB_PB1_y.Name = "TB_PB1_y"
        Me.TB_PB1_y.Size = New System.Drawing.Size(40, 21)
        Me.TB_PB1_y.TabIndex = 39
        Me.TB_PB1_y.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_PB2_y
        '
        Me.TB_PB2_y.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_PB2_y.Location = New System.Drawing.Point(144, 172)
        Me.TB_PB2_y.Name = "TB_PB2_y"
        Me.TB_PB2_y.Size = New System.Drawing.Size(40, 21)
        Me.TB_PB2_y.TabIndex = 39
        Me.TB_PB2_y.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_PB2_x
        '
        Me.TB_PB2_x.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_PB2_x.Location = New System.Drawing.Point(104, 172)
        Me.TB_PB2_x.Name = "TB_PB2_x"
        Me.TB_PB2_x.Size = New System.Drawing.Size(40, 21)
        Me.TB_PB2_x.TabIndex = 39
        Me.TB_PB2_x.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelGStab
        '
        Me.LabelGStab.BackColor = System.Drawing.Color.Azure
        Me.LabelGStab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelGStab.Location = New System.Drawing.Point(256, 40)
        Me.LabelGStab.Name = "LabelGStab"
        Me.LabelGStab.Size = New System.Drawing.Size(72, 19)
        Me.LabelGStab.TabIndex = 34
        Me.LabelGStab.Text = "Global Stab"
        Me.LabelGStab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelGStab.Visible = False
        '
        'Lbl_Curve
        '
        Me.Lbl_Curve.AutoSize = True
        Me.Lbl_Curve.BackColor = System.Drawing.Color.Azure
        Me.Lbl_Curve.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_Curve.Location = New System.Drawing.Point(405, 626)
        Me.Lbl_Curve.Name = "Lbl_Curve"
        Me.Lbl_Curve.Size = New System.Drawing.Size(104, 15)
        Me.Lbl_Curve.TabIndex = 34
        Me.Lbl_Curve.Text = "N.ro Curve Valide = "
        Me.Lbl_Curve.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lbl_Curve.Visible = False
        '
        'Caselle_Dettali_Locale
        '
        Me.Caselle_Dettali_Locale.Controls.Add(Me.Label20)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.Label21)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.ChB_MT)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.Label22)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.ChB_PG)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.Label23)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.ChB_Ka)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.Label32)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.Label33)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.ChB_Seff)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.Label34)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.ChB_FT)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.Label35)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.Label36)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.ChB_Sw)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.Label37)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.ChB_Ris)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.Label38)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.ChB_Ver)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.ChB_Tir)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.Label27)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.ChB_MM)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.Label43)
        Me.Caselle_Dettali_Locale.Controls.Add(Me.ChB_MNT)
        Me.Caselle_Dettali_Locale.Location = New System.Drawing.Point(8, 682)
        Me.Caselle_Dettali_Locale.Name = "Caselle_Dettali_Locale"
        Me.Caselle_Dettali_Locale.Size = New System.Drawing.Size(368, 48)
        Me.Caselle_Dettali_Locale.TabIndex = 153
        '
        'Caselle_Dettali_GStab
        '
        Me.Caselle_Dettali_GStab.Controls.Add(Me.Label57)
        Me.Caselle_Dettali_GStab.Controls.Add(Me.Label58)
        Me.Caselle_Dettali_GStab.Controls.Add(Me.ChB_Con)
        Me.Caselle_Dettali_GStab.Controls.Add(Me.Label59)
        Me.Caselle_Dettali_GStab.Controls.Add(Me.ChB_Fs)
        Me.Caselle_Dettali_GStab.Controls.Add(Me.ChB_Mg)
        Me.Caselle_Dettali_GStab.Location = New System.Drawing.Point(392, 714)
        Me.Caselle_Dettali_GStab.Name = "Caselle_Dettali_GStab"
        Me.Caselle_Dettali_GStab.Size = New System.Drawing.Size(112, 48)
        Me.Caselle_Dettali_GStab.TabIndex = 153
        Me.Caselle_Dettali_GStab.Visible = False
        '
        'Label57
        '
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label57.Location = New System.Drawing.Point(8, 8)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(32, 16)
        Me.Label57.TabIndex = 114
        Me.Label57.Text = "Mg"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label58
        '
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label58.Location = New System.Drawing.Point(40, 8)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(32, 16)
        Me.Label58.TabIndex = 116
        Me.Label58.Text = "Con"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChB_Con
        '
        Me.ChB_Con.Enabled = False
        Me.ChB_Con.Location = New System.Drawing.Point(48, 24)
        Me.ChB_Con.Name = "ChB_Con"
        Me.ChB_Con.Size = New System.Drawing.Size(16, 16)
        Me.ChB_Con.TabIndex = 115
        '
        'Label59
        '
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label59.Location = New System.Drawing.Point(72, 8)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(32, 16)
        Me.Label59.TabIndex = 118
        Me.Label59.Text = "Fs"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChB_Fs
        '
        Me.ChB_Fs.Checked = True
        Me.ChB_Fs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChB_Fs.Enabled = False
        Me.ChB_Fs.Location = New System.Drawing.Point(80, 24)
        Me.ChB_Fs.Name = "ChB_Fs"
        Me.ChB_Fs.Size = New System.Drawing.Size(16, 16)
        Me.ChB_Fs.TabIndex = 117
        '
        'ChB_Mg
        '
        Me.ChB_Mg.Enabled = False
        Me.ChB_Mg.Location = New System.Drawing.Point(16, 24)
        Me.ChB_Mg.Name = "ChB_Mg"
        Me.ChB_Mg.Size = New System.Drawing.Size(16, 16)
        Me.ChB_Mg.TabIndex = 113
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RB_Fellenius)
        Me.GroupBox2.Controls.Add(Me.RB_Bishop)
        Me.GroupBox2.Controls.Add(Me.RB_Janbu)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(310, 320)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(90, 104)
        Me.GroupBox2.TabIndex = 154
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Visualizza"
        Me.GroupBox2.Visible = False
        '
        'RB_Fellenius
        '
        Me.RB_Fellenius.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_Fellenius.ForeColor = System.Drawing.Color.Red
        Me.RB_Fellenius.Location = New System.Drawing.Point(8, 16)
        Me.RB_Fellenius.Name = "RB_Fellenius"
        Me.RB_Fellenius.Size = New System.Drawing.Size(77, 24)
        Me.RB_Fellenius.TabIndex = 0
        Me.RB_Fellenius.Text = "Fellenius"
        '
        'RB_Bishop
        '
        Me.RB_Bishop.Checked = True
        Me.RB_Bishop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_Bishop.ForeColor = System.Drawing.Color.Green
        Me.RB_Bishop.Location = New System.Drawing.Point(8, 40)
        Me.RB_Bishop.Name = "RB_Bishop"
        Me.RB_Bishop.Size = New System.Drawing.Size(77, 24)
        Me.RB_Bishop.TabIndex = 0
        Me.RB_Bishop.TabStop = True
        Me.RB_Bishop.Text = "Bishop"
        '
        'RB_Janbu
        '
        Me.RB_Janbu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_Janbu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RB_Janbu.Location = New System.Drawing.Point(8, 64)
        Me.RB_Janbu.Name = "RB_Janbu"
        Me.RB_Janbu.Size = New System.Drawing.Size(77, 24)
        Me.RB_Janbu.TabIndex = 0
        Me.RB_Janbu.Text = "Janbu"
        '
        'GBox_MNT
        '
        Me.GBox_MNT.Controls.Add(Me.Chk_Tgl)
        Me.GBox_MNT.Controls.Add(Me.Chk_Norm)
        Me.GBox_MNT.Controls.Add(Me.Chk_Mom)
        Me.GBox_MNT.Location = New System.Drawing.Point(344, 256)
        Me.GBox_MNT.Name = "GBox_MNT"
        Me.GBox_MNT.Size = New System.Drawing.Size(48, 64)
        Me.GBox_MNT.TabIndex = 155
        Me.GBox_MNT.TabStop = False
        '
        'Chk_Tgl
        '
        Me.Chk_Tgl.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chk_Tgl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chk_Tgl.ForeColor = System.Drawing.Color.Magenta
        Me.Chk_Tgl.Location = New System.Drawing.Point(8, 43)
        Me.Chk_Tgl.Name = "Chk_Tgl"
        Me.Chk_Tgl.Size = New System.Drawing.Size(32, 16)
        Me.Chk_Tgl.TabIndex = 2
        Me.Chk_Tgl.Text = "T"
        '
        'Chk_Norm
        '
        Me.Chk_Norm.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chk_Norm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chk_Norm.ForeColor = System.Drawing.Color.Green
        Me.Chk_Norm.Location = New System.Drawing.Point(8, 24)
        Me.Chk_Norm.Name = "Chk_Norm"
        Me.Chk_Norm.Size = New System.Drawing.Size(32, 24)
        Me.Chk_Norm.TabIndex = 1
        Me.Chk_Norm.Text = "N"
        '
        'Chk_Mom
        '
        Me.Chk_Mom.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chk_Mom.Checked = True
        Me.Chk_Mom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chk_Mom.ForeColor = System.Drawing.Color.Red
        Me.Chk_Mom.Location = New System.Drawing.Point(8, 8)
        Me.Chk_Mom.Name = "Chk_Mom"
        Me.Chk_Mom.Size = New System.Drawing.Size(32, 24)
        Me.Chk_Mom.TabIndex = 0
        Me.Chk_Mom.TabStop = True
        Me.Chk_Mom.Text = "M"
        '
        'CB_MNT
        '
        Me.CB_MNT.Location = New System.Drawing.Point(344, 227)
        Me.CB_MNT.Name = "CB_MNT"
        Me.CB_MNT.Size = New System.Drawing.Size(16, 16)
        Me.CB_MNT.TabIndex = 143
        '
        'Label70
        '
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.Black
        Me.Label70.Location = New System.Drawing.Point(360, 227)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(38, 16)
        Me.Label70.TabIndex = 28
        Me.Label70.Text = "MNT"
        '
        'BT_MNT
        '
        Me.BT_MNT.Location = New System.Drawing.Point(296, 264)
        Me.BT_MNT.Name = "BT_MNT"
        Me.BT_MNT.Size = New System.Drawing.Size(48, 24)
        Me.BT_MNT.TabIndex = 23
        Me.BT_MNT.Text = "? Sez"
        '
        'Lbl_MNT
        '
        Me.Lbl_MNT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Lbl_MNT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_MNT.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_MNT.Location = New System.Drawing.Point(648, 666)
        Me.Lbl_MNT.Name = "Lbl_MNT"
        Me.Lbl_MNT.Size = New System.Drawing.Size(136, 72)
        Me.Lbl_MNT.TabIndex = 34
        Me.Lbl_MNT.Text = "'aaaaaaaa"
        Me.Lbl_MNT.Visible = False
        '
        'CB_Invil
        '
        Me.CB_Invil.Location = New System.Drawing.Point(344, 244)
        Me.CB_Invil.Name = "CB_Invil"
        Me.CB_Invil.Size = New System.Drawing.Size(16, 16)
        Me.CB_Invil.TabIndex = 157
        '
        'Label44
        '
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(360, 244)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(36, 16)
        Me.Label44.TabIndex = 156
        Me.Label44.Text = "Invil"
        '
        'GB_vedi_tutte_COMB
        '
        Me.GB_vedi_tutte_COMB.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.GB_vedi_tutte_COMB.Controls.Add(Me.Vedi_Tutte_Combin)
        Me.GB_vedi_tutte_COMB.Controls.Add(Me.Vedi_Solo_COMB_di_Norma)
        Me.GB_vedi_tutte_COMB.Location = New System.Drawing.Point(608, 674)
        Me.GB_vedi_tutte_COMB.Name = "GB_vedi_tutte_COMB"
        Me.GB_vedi_tutte_COMB.Size = New System.Drawing.Size(200, 72)
        Me.GB_vedi_tutte_COMB.TabIndex = 158
        Me.GB_vedi_tutte_COMB.TabStop = False
        Me.GB_vedi_tutte_COMB.Text = "Visualizza Combinazioni"
        Me.GB_vedi_tutte_COMB.Visible = False
        '
        'Vedi_Tutte_Combin
        '
        Me.Vedi_Tutte_Combin.Location = New System.Drawing.Point(8, 16)
        Me.Vedi_Tutte_Combin.Name = "Vedi_Tutte_Combin"
        Me.Vedi_Tutte_Combin.Size = New System.Drawing.Size(168, 24)
        Me.Vedi_Tutte_Combin.TabIndex = 0
        Me.Vedi_Tutte_Combin.Text = "Vedi TUTTE le Comb."
        '
        'Vedi_Solo_COMB_di_Norma
        '
        Me.Vedi_Solo_COMB_di_Norma.Checked = True
        Me.Vedi_Solo_COMB_di_Norma.Location = New System.Drawing.Point(8, 40)
        Me.Vedi_Solo_COMB_di_Norma.Name = "Vedi_Solo_COMB_di_Norma"
        Me.Vedi_Solo_COMB_di_Norma.Size = New System.Drawing.Size(168, 24)
        Me.Vedi_Solo_COMB_di_Norma.TabIndex = 0
        Me.Vedi_Solo_COMB_di_Norma.TabStop = True
        Me.Vedi_Solo_COMB_di_Norma.Text = "Vedi SOLO Comb. di Norma"
        '
        'SCIV_8
        '
        Me.SCIV_8.BackColor = System.Drawing.Color.White
        Me.SCIV_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SCIV_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCIV_8.Location = New System.Drawing.Point(184, 502)
        Me.SCIV_8.Name = "SCIV_8"
        Me.SCIV_8.Size = New System.Drawing.Size(40, 18)
        Me.SCIV_8.TabIndex = 70
        Me.SCIV_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CAP_8
        '
        Me.CAP_8.BackColor = System.Drawing.Color.White
        Me.CAP_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CAP_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAP_8.Location = New System.Drawing.Point(264, 502)
        Me.CAP_8.Name = "CAP_8"
        Me.CAP_8.Size = New System.Drawing.Size(40, 18)
        Me.CAP_8.TabIndex = 77
        Me.CAP_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RIB_8
        '
        Me.RIB_8.BackColor = System.Drawing.Color.White
        Me.RIB_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RIB_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RIB_8.Location = New System.Drawing.Point(224, 502)
        Me.RIB_8.Name = "RIB_8"
        Me.RIB_8.Size = New System.Drawing.Size(40, 18)
        Me.RIB_8.TabIndex = 84
        Me.RIB_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Cap_m8
        '
        Me.Cap_m8.BackColor = System.Drawing.Color.White
        Me.Cap_m8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cap_m8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cap_m8.Location = New System.Drawing.Point(304, 502)
        Me.Cap_m8.Name = "Cap_m8"
        Me.Cap_m8.Size = New System.Drawing.Size(40, 18)
        Me.Cap_m8.TabIndex = 91
        Me.Cap_m8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cap_m8.Visible = False
        '
        'TIR8
        '
        Me.TIR8.BackColor = System.Drawing.Color.White
        Me.TIR8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TIR8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TIR8.Location = New System.Drawing.Point(352, 502)
        Me.TIR8.Name = "TIR8"
        Me.TIR8.Size = New System.Drawing.Size(40, 18)
        Me.TIR8.TabIndex = 104
        Me.TIR8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TIR8.Visible = False
        '
        'SCIV_9
        '
        Me.SCIV_9.BackColor = System.Drawing.Color.White
        Me.SCIV_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SCIV_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCIV_9.Location = New System.Drawing.Point(184, 526)
        Me.SCIV_9.Name = "SCIV_9"
        Me.SCIV_9.Size = New System.Drawing.Size(40, 18)
        Me.SCIV_9.TabIndex = 70
        Me.SCIV_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CAP_9
        '
        Me.CAP_9.BackColor = System.Drawing.Color.White
        Me.CAP_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CAP_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAP_9.Location = New System.Drawing.Point(264, 526)
        Me.CAP_9.Name = "CAP_9"
        Me.CAP_9.Size = New System.Drawing.Size(40, 18)
        Me.CAP_9.TabIndex = 77
        Me.CAP_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RIB_9
        '
        Me.RIB_9.BackColor = System.Drawing.Color.White
        Me.RIB_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RIB_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RIB_9.Location = New System.Drawing.Point(224, 526)
        Me.RIB_9.Name = "RIB_9"
        Me.RIB_9.Size = New System.Drawing.Size(40, 18)
        Me.RIB_9.TabIndex = 84
        Me.RIB_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Cap_m9
        '
        Me.Cap_m9.BackColor = System.Drawing.Color.White
        Me.Cap_m9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Cap_m9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cap_m9.Location = New System.Drawing.Point(304, 526)
        Me.Cap_m9.Name = "Cap_m9"
        Me.Cap_m9.Size = New System.Drawing.Size(40, 18)
        Me.Cap_m9.TabIndex = 91
        Me.Cap_m9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cap_m9.Visible = False
        '
        'TIR9
        '
        Me.TIR9.BackColor = System.Drawing.Color.White
        Me.TIR9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TIR9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TIR9.Location = New System.Drawing.Point(352, 526)
        Me.TIR9.Name = "TIR9"
        Me.TIR9.Size = New System.Drawing.Size(40, 18)
        Me.TIR9.TabIndex = 104
        Me.TIR9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TIR9.Visible = False
        '
        'BT_CA
        '
        Me.BT_CA.Enabled = False
        Me.BT_CA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_CA.Location = New System.Drawing.Point(333, 2)
        Me.BT_CA.Name = "BT_CA"
        Me.BT_CA.Size = New System.Drawing.Size(44, 32)
        Me.BT_CA.TabIndex = 159
        Me.BT_CA.Text = "C.A."
        Me.BT_CA.UseVisualStyleBackColor = True
        Me.BT_CA.Visible = False
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(354, 105)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(10, 16)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "t"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Form1
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1042, 804)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.BT_CA)
        Me.Controls.Add(Me.Lbl_MNT)
        Me.Controls.Add(Me.CB_Invil)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.BT_MNT)
        Me.Controls.Add(Me.GBox_MNT)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label_Chk_Info)
        Me.Controls.Add(Me.Lbl_Curve)
        Me.Controls.Add(Me.Lbl_BT_Info)
        Me.Controls.Add(Me.Caselle_Dettali_GStab)
        Me.Controls.Add(Me.Caselle_Dettali_Locale)
        Me.Controls.Add(Me.Panel_GStab)
        Me.Controls.Add(Me.ToolBar3)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.BT_DxP)
        Me.Controls.Add(Me.BT_DxM)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.BT_SxP)
        Me.Controls.Add(Me.BT_SxM)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.BT_Sintesi)
        Me.Controls.Add(Me.BT_Run3)
        Me.Controls.Add(Me.BT_Run2)
        Me.Controls.Add(Me.Ed_Tir)
        Me.Controls.Add(Me.Label_TIR)
        Me.Controls.Add(Me.Rd_Tir)
        Me.Controls.Add(Me.FS_Tir)
        Me.Controls.Add(Me.TIR4)
        Me.Controls.Add(Me.TIR2)
        Me.Controls.Add(Me.TIR5)
        Me.Controls.Add(Me.TIR6)
        Me.Controls.Add(Me.TIR9)
        Me.Controls.Add(Me.TIR8)
        Me.Controls.Add(Me.TIR7)
        Me.Controls.Add(Me.TIR1)
        Me.Controls.Add(Me.TIR3)
        Me.Controls.Add(Me.Label_TIR0)
        Me.Controls.Add(Me.Ed_Cap_m)
        Me.Controls.Add(Me.Label_Cap5)
        Me.Controls.Add(Me.Rd_Cap_m)
        Me.Controls.Add(Me.FS_Cap_m)
        Me.Controls.Add(Me.Cap_m4)
        Me.Controls.Add(Me.Cap_m2)
        Me.Controls.Add(Me.Cap_m5)
        Me.Controls.Add(Me.Cap_m6)
        Me.Controls.Add(Me.Cap_m9)
        Me.Controls.Add(Me.Cap_m8)
        Me.Controls.Add(Me.Cap_m7)
        Me.Controls.Add(Me.Cap_m1)
        Me.Controls.Add(Me.Cap_m3)
        Me.Controls.Add(Me.Label_Cap2)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.BT_Azzera_Run)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.BT_Run)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolBar2)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BT_Dettagli)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.RIB_4)
        Me.Controls.Add(Me.CAP_4)
        Me.Controls.Add(Me.CAP_2)
        Me.Controls.Add(Me.SCIV_2)
        Me.Controls.Add(Me.CAP_5)
        Me.Controls.Add(Me.SCIV_5)
        Me.Controls.Add(Me.RIB_6)
        Me.Controls.Add(Me.CAP_6)
        Me.Controls.Add(Me.SCIV_6)
        Me.Controls.Add(Me.RIB_9)
        Me.Controls.Add(Me.RIB_8)
        Me.Controls.Add(Me.RIB_7)
        Me.Controls.Add(Me.CAP_9)
        Me.Controls.Add(Me.CAP_8)
        Me.Controls.Add(Me.CAP_7)
        Me.Controls.Add(Me.SCIV_9)
        Me.Controls.Add(Me.SCIV_8)
        Me.Controls.Add(Me.SCIV_7)
        Me.Controls.Add(Me.RIB_2)
        Me.Controls.Add(Me.CAP_1)
        Me.Controls.Add(Me.SCIV_1)
        Me.Controls.Add(Me.RIB_1)
        Me.Controls.Add(Me.SCIV_4)
        Me.Controls.Add(Me.RIB_5)
        Me.Controls.Add(Me.SCIV_3)
        Me.Controls.Add(Me.RIB_3)
        Me.Controls.Add(Me.CAP_3)
        Me.Controls.Add(Me.Label_Cap1)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Ed_Cap)
        Me.Controls.Add(Me.Ed_Sciv)
        Me.Controls.Add(Me.Ed_Rib)
        Me.Controls.Add(Me.Label_Cap4)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Rd_Cap)
        Me.Controls.Add(Me.Rd_Sciv)
        Me.Controls.Add(Me.Rd_Rib)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.FS_Cap)
        Me.Controls.Add(Me.FS_Sciv)
        Me.Controls.Add(Me.FS_Rib)
        Me.Controls.Add(Me.Chk_R)
        Me.Controls.Add(Me.Chk_Sp)
        Me.Controls.Add(Me.Chk_Sw)
        Me.Controls.Add(Me.Chk_Pw)
        Me.Controls.Add(Me.Chk_Pr)
        Me.Controls.Add(Me.Chk_St)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.LabelGStab)
        Me.Controls.Add(Me.CB_MNT)
        Me.Controls.Add(Me.Label70)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GB_vedi_tutte_COMB)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MB Muro"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel_GStab.ResumeLayout(False)
        Me.Panel_GStab.PerformLayout()
        Me.Caselle_Dettali_Locale.ResumeLayout(False)
        Me.Caselle_Dettali_GStab.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GBox_MNT.ResumeLayout(False)
        Me.GB_vedi_tutte_COMB.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
