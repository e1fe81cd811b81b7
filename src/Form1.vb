' Declares the form's controls, menus, toolbars, dialogs, print documents and timer as Friend
' WithEvents fields of a Windows Forms form, so handlers can bind to their events with Handles
' clauses. The declarations carry no initial values or logic, and each field stays Nothing until
' an instance is assigned to it. Assigning a different instance to a WithEvents field moves the
' Handles-bound handlers from the old object to the new one. Because the class is Partial, these
' fields merge with every other Partial Form1 declaration into one type deriving from Form.
Partial Public Class Form1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A MenuItem only appears once it is added to a parent's MenuItems collection or to a
    ''' MainMenu, so declaring MnuNorma, Menu_NTC08 and Menu_NTC18 here does not by itself place
    ''' them in any menu.
    ''' </summary>
    Friend WithEvents MnuNorma As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_NTC08 As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_NTC18 As System.Windows.Forms.MenuItem
    Friend WithEvents Label_NTC As System.Windows.Forms.Label
    ''' <summary>
    ''' RadioButtons uncheck each other only when they share the same parent container, so Comb8 and
    ''' Comb9 are exclusive with Comb1 to Comb7 only if all of them sit in one container.
    ''' </summary>
    Friend WithEvents Comb9 As System.Windows.Forms.RadioButton
    Friend WithEvents Comb8 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The index-8 labels, and the index-9 labels below, continue the SCIV_, CAP_, RIB_, Cap_m and
    ''' TIR set that runs from 1 to 7 further down; Label.Text takes a string, so any number must be
    ''' formatted before it is shown.
    ''' </summary>
    Friend WithEvents SCIV_8 As System.Windows.Forms.Label
    Friend WithEvents CAP_8 As System.Windows.Forms.Label
    Friend WithEvents RIB_8 As System.Windows.Forms.Label
    Friend WithEvents Cap_m8 As System.Windows.Forms.Label
    Friend WithEvents TIR8 As System.Windows.Forms.Label
    Friend WithEvents SCIV_9 As System.Windows.Forms.Label
    Friend WithEvents CAP_9 As System.Windows.Forms.Label
    Friend WithEvents RIB_9 As System.Windows.Forms.Label
    Friend WithEvents Cap_m9 As System.Windows.Forms.Label
    Friend WithEvents TIR9 As System.Windows.Forms.Label
    ''' <summary>
    ''' A MenuItem does not toggle its Checked mark when clicked, so any show/hide state for this
    ''' item has to be set in code.
    ''' </summary>
    Friend WithEvents MenuVediLegendaStrati As System.Windows.Forms.MenuItem
    Friend WithEvents LBL_Scadenza As System.Windows.Forms.Label
    Friend WithEvents Label_Rev As System.Windows.Forms.Label
    ''' <summary>
    ''' A Button raises Click for mouse clicks, for keyboard activation and for PerformClick, so a
    ''' handler bound to BT_CA runs in all three cases.
    ''' </summary>
    Friend WithEvents BT_CA As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label

#Region " Controlli  "

    ''' <summary>
    ''' Components added to this IContainer are disposed together with it, which is why non-visual
    ''' parts such as the timer and the image lists are usually registered here.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' A MainMenu is shown only while it is assigned to the form's Menu property; the MnuDati
    ''' through MnuIstruzioni items form its items and submenus.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MnuDati As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGeometria As System.Windows.Forms.MenuItem
    Friend WithEvents MnuTerreno As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCarichi As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOpzioni As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPali As System.Windows.Forms.MenuItem
    Friend WithEvents MnuStampa As System.Windows.Forms.MenuItem
    Friend WithEvents MnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MnuInfo As System.Windows.Forms.MenuItem
    Friend WithEvents MnuIstruzioni As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ShowDialog returns DialogResult.OK only when the user confirms a file, so FileName should be
    ''' read only after checking that result.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuApri As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSalva As System.Windows.Forms.MenuItem
    Friend WithEvents MenuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSalvaCome As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' SaveFileDialog1 and SaveFileDialog2 are separate instances, so each keeps its own Filter,
    ''' InitialDirectory and last FileName between uses.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuPlot As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog2 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' A ContextMenu appears on right-click only for a control whose ContextMenu property refers to
    ''' it; its Popup event fires just before it is shown, which allows items to be enabled or
    ''' disabled per use.
    ''' </summary>
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuNuovoZoom As System.Windows.Forms.MenuItem
    Friend WithEvents MenuOttimizza As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNuovo As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSposta As System.Windows.Forms.MenuItem
    Friend WithEvents MenuVediFX As System.Windows.Forms.MenuItem
    Friend WithEvents MenuVediFY As System.Windows.Forms.MenuItem
    Friend WithEvents MenuVediCe As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTipologico As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCoordinate As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The preview draws whichever PrintDocument is assigned to its Document property by running
    ''' that document's PrintPage events, so the same handlers produce both the preview and the
    ''' printed output.
    ''' </summary>
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents MenuAnteprima As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' PrintPage is raised once per page, and another page follows only if the handler sets
    ''' e.HasMorePages to True; any per-page counter must be reset in BeginPrint, or a second print
    ''' or preview starts where the last one ended.
    ''' </summary>
    Friend WithEvents PD_Risultati As System.Drawing.Printing.PrintDocument
    Friend WithEvents Menu_Parametri As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A legacy ToolBar raises one ButtonClick event for all of its buttons, and the handler tells
    ''' them apart by comparing e.Button with ToolBarButton fields. Button images come from the
    ''' ImageList assigned to the bar, picked by each button's ImageIndex.
    ''' </summary>
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBar2 As System.Windows.Forms.ToolBar
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents TB_Titolo1 As System.Windows.Forms.Label
    Friend WithEvents TB_Titolo2 As System.Windows.Forms.Label
    Friend WithEvents TB_Titolo3 As System.Windows.Forms.Label
    Friend WithEvents TB_Titolo4 As System.Windows.Forms.Label
    Friend WithEvents MenuSolve As System.Windows.Forms.MenuItem
    Friend WithEvents MenuVediAree As System.Windows.Forms.MenuItem
    Friend WithEvents MenuVediProfilo As System.Windows.Forms.MenuItem
    Friend WithEvents MenuVediMuro As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents MnuPWD As System.Windows.Forms.MenuItem
    Friend WithEvents MenuVediSovra As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread every Interval milliseconds, and only
    ''' while Enabled is True; a Tick handler can update the controls directly without marshalling.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Menu_Sisma As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_Coeff As System.Windows.Forms.MenuItem
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' Controls placed inside a GroupBox move, hide and disable with it, and RadioButtons inside it
    ''' form their own exclusive group.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Comb2 As System.Windows.Forms.RadioButton
    Friend WithEvents Comb1 As System.Windows.Forms.RadioButton
    Friend WithEvents Comb3 As System.Windows.Forms.RadioButton
    Friend WithEvents Comb4 As System.Windows.Forms.RadioButton
    Friend WithEvents Comb5 As System.Windows.Forms.RadioButton
    Friend WithEvents Comb6 As System.Windows.Forms.RadioButton
    Friend WithEvents Comb7 As System.Windows.Forms.RadioButton
    Friend WithEvents BT_Dettagli As System.Windows.Forms.Button
    Friend WithEvents MenuStampaRISULTATI As System.Windows.Forms.MenuItem
    Friend WithEvents MnuTitoli As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' BT_Run, BT_Run2 and BT_Run3 are separate buttons, each with its own Click event, so they run
    ''' the same code only if one handler lists all of them.
    ''' </summary>
    Friend WithEvents BT_Run As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' CheckedChanged fires when Checked is set from code as well as when the user clicks, so code
    ''' that sets these boxes while loading state also triggers their handlers.
    ''' </summary>
    Friend WithEvents Chk_Pr As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_Sp As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Chk_Pw As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Chk_Sw As System.Windows.Forms.CheckBox
    Friend WithEvents BT_Azzera_Run As System.Windows.Forms.Button
    Friend WithEvents Lbl_BT_Info As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' The numbered label fields are declared out of index order; the order of field declarations
    ''' has no effect on behaviour or layout.
    ''' </summary>
    Friend WithEvents RIB_4 As System.Windows.Forms.Label
    Friend WithEvents CAP_4 As System.Windows.Forms.Label
    Friend WithEvents CAP_2 As System.Windows.Forms.Label
    Friend WithEvents SCIV_2 As System.Windows.Forms.Label
    Friend WithEvents CAP_5 As System.Windows.Forms.Label
    Friend WithEvents SCIV_5 As System.Windows.Forms.Label
    Friend WithEvents RIB_6 As System.Windows.Forms.Label
    Friend WithEvents CAP_6 As System.Windows.Forms.Label
    Friend WithEvents SCIV_6 As System.Windows.Forms.Label
    Friend WithEvents RIB_7 As System.Windows.Forms.Label
    Friend WithEvents CAP_7 As System.Windows.Forms.Label
    Friend WithEvents SCIV_7 As System.Windows.Forms.Label
    Friend WithEvents RIB_2 As System.Windows.Forms.Label
    Friend WithEvents CAP_1 As System.Windows.Forms.Label
    Friend WithEvents SCIV_1 As System.Windows.Forms.Label
    Friend WithEvents RIB_1 As System.Windows.Forms.Label
    Friend WithEvents SCIV_4 As System.Windows.Forms.Label
    Friend WithEvents RIB_5 As System.Windows.Forms.Label
    Friend WithEvents SCIV_3 As System.Windows.Forms.Label
    Friend WithEvents RIB_3 As System.Windows.Forms.Label
    Friend WithEvents CAP_3 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    ''' <summary>
    ''' The Ed_, Rd_ and FS_ labels come in parallel sets for the Sciv, Rib, Cap, Cap_m and Tir
    ''' suffixes, which matches the per-index label names above.
    ''' </summary>
    Friend WithEvents Ed_Sciv As System.Windows.Forms.Label
    Friend WithEvents Ed_Rib As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Rd_Cap As System.Windows.Forms.Label
    Friend WithEvents Rd_Sciv As System.Windows.Forms.Label
    Friend WithEvents Rd_Rib As System.Windows.Forms.Label
    Friend WithEvents FS_Cap As System.Windows.Forms.Label
    Friend WithEvents FS_Sciv As System.Windows.Forms.Label
    Friend WithEvents FS_Rib As System.Windows.Forms.Label
    Friend WithEvents Label_Cap1 As System.Windows.Forms.Label
    Friend WithEvents Label_Cap4 As System.Windows.Forms.Label
    Friend WithEvents Label_Cap2 As System.Windows.Forms.Label
    Friend WithEvents Label_Cap5 As System.Windows.Forms.Label
    Friend WithEvents Cap_m4 As System.Windows.Forms.Label
    Friend WithEvents Cap_m2 As System.Windows.Forms.Label
    Friend WithEvents Cap_m5 As System.Windows.Forms.Label
    Friend WithEvents Cap_m6 As System.Windows.Forms.Label
    Friend WithEvents Cap_m7 As System.Windows.Forms.Label
    Friend WithEvents Cap_m1 As System.Windows.Forms.Label
    Friend WithEvents Cap_m3 As System.Windows.Forms.Label
    Friend WithEvents Ed_Cap As System.Windows.Forms.Label
    Friend WithEvents Ed_Cap_m As System.Windows.Forms.Label
    Friend WithEvents Rd_Cap_m As System.Windows.Forms.Label
    Friend WithEvents FS_Cap_m As System.Windows.Forms.Label
    Friend WithEvents TIR4 As System.Windows.Forms.Label
    Friend WithEvents TIR2 As System.Windows.Forms.Label
    Friend WithEvents TIR5 As System.Windows.Forms.Label
    Friend WithEvents TIR6 As System.Windows.Forms.Label
    Friend WithEvents TIR7 As System.Windows.Forms.Label
    Friend WithEvents TIR1 As System.Windows.Forms.Label
    Friend WithEvents TIR3 As System.Windows.Forms.Label
    Friend WithEvents Label_TIR0 As System.Windows.Forms.Label
    Friend WithEvents Ed_Tir As System.Windows.Forms.Label
    Friend WithEvents Label_TIR As System.Windows.Forms.Label
    Friend WithEvents Rd_Tir As System.Windows.Forms.Label
    Friend WithEvents FS_Tir As System.Windows.Forms.Label
    ''' <summary>
    ''' Each ChB_ CheckBox is independent of the others; unlike RadioButtons, checking one never
    ''' clears another.
    ''' </summary>
    Friend WithEvents ChB_MM As System.Windows.Forms.CheckBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ChB_MT As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ChB_PG As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ChB_Ka As System.Windows.Forms.CheckBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents ChB_Seff As System.Windows.Forms.CheckBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents ChB_FT As System.Windows.Forms.CheckBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents ChB_Sw As System.Windows.Forms.CheckBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents ChB_Ris As System.Windows.Forms.CheckBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents ChB_Ver As System.Windows.Forms.CheckBox
    Friend WithEvents Label_Chk_Info As System.Windows.Forms.Label
    ''' <summary>
    ''' BT_Run2 and BT_Run3 add further run buttons alongside BT_Run, each with its own Click event.
    ''' </summary>
    Friend WithEvents BT_Run2 As System.Windows.Forms.Button
    Friend WithEvents BT_Run3 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents BT_Sintesi As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ChB_Tir As System.Windows.Forms.CheckBox
    Friend WithEvents MenuVediQuote As System.Windows.Forms.MenuItem
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Chk_R As System.Windows.Forms.CheckBox
    Friend WithEvents BT_SxM As System.Windows.Forms.Button
    Friend WithEvents BT_SxP As System.Windows.Forms.Button
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents BT_DxP As System.Windows.Forms.Button
    Friend WithEvents BT_DxM As System.Windows.Forms.Button
    ''' <summary>
    ''' When PrintDialog1.Document is set, printer and page choices are written into that document's
    ''' PrinterSettings, so the settings reach a PrintDocument only if the dialog is linked to it
    ''' before showing.
    ''' </summary>
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents MenuVediRISULTATI As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ContextMenu2 is a second context menu with its own item set; MenuPrint and
    ''' MenuChiudiAnteprima are declared next to it.
    ''' </summary>
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuPrint As System.Windows.Forms.MenuItem
    Friend WithEvents MenuChiudiAnteprima As System.Windows.Forms.MenuItem
    Friend WithEvents Help_00 As System.Windows.Forms.MenuItem
    Friend WithEvents Chk_St As System.Windows.Forms.CheckBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents ChB_MNT As System.Windows.Forms.CheckBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents ToolBar3 As System.Windows.Forms.ToolBar
    ''' <summary>
    ''' ToolBarButton14 is the only button field declared for ToolBar3; a ButtonClick handler
    ''' identifies it by reference comparison with e.Button.
    ''' </summary>
    Friend WithEvents ToolBarButton14 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Setting a Panel's Visible to False also hides every control inside it, so Panel_GStab can
    ''' show or hide a whole group of inputs with one assignment.
    ''' </summary>
    Friend WithEvents Panel_GStab As System.Windows.Forms.Panel
    Friend WithEvents Menu_GStab As System.Windows.Forms.MenuItem
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents LabelGStab As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox.Text is always a string; Integer.Parse or Double.Parse throws on empty or
    ''' non-numeric text, while TryParse returns False and leaves the caller to choose a fallback
    ''' value.
    ''' </summary>
    Friend WithEvents TB_Maglia_Nx As System.Windows.Forms.TextBox
    Friend WithEvents TB_Maglia_Ny As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents TB_maglia_Passo As System.Windows.Forms.TextBox
    Friend WithEvents BTN_Origine As System.Windows.Forms.Button
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents BTN_P1 As System.Windows.Forms.Button
    Friend WithEvents BTN_P2 As System.Windows.Forms.Button
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents TB_LConci As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Curve As System.Windows.Forms.Label
    ''' <summary>
    ''' Caselle_Dettali_Locale and Caselle_Dettali_GStab are two separate panels, so each can be
    ''' shown or hidden on its own.
    ''' </summary>
    Friend WithEvents Caselle_Dettali_Locale As System.Windows.Forms.Panel
    Friend WithEvents Caselle_Dettali_GStab As System.Windows.Forms.Panel
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents ChB_Con As System.Windows.Forms.CheckBox
    Friend WithEvents ChB_Mg As System.Windows.Forms.CheckBox
    Friend WithEvents ChB_Fs As System.Windows.Forms.CheckBox
    Friend WithEvents MenuVediDati As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuStampaDati As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' RB_Fellenius, RB_Bishop and RB_Janbu allow only one choice at a time only while they share
    ''' one parent, such as GroupBox2.
    ''' </summary>
    Friend WithEvents RB_Fellenius As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Bishop As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Janbu As System.Windows.Forms.RadioButton
    Friend WithEvents MenuVediConci As System.Windows.Forms.MenuItem
    Friend WithEvents MenuVediNriConci As System.Windows.Forms.MenuItem
    Friend WithEvents MenuVediCurve As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' PD_Schede_GSTAB is a second PrintDocument with its own BeginPrint and PrintPage events, so
    ''' its page counting is separate from PD_Risultati.
    ''' </summary>
    Friend WithEvents PD_Schede_GSTAB As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' TB_Mx, TB_My and the TB_PB1 and TB_PB2 x/y boxes hold numbers as text and need the same
    ''' parsing care as the other text boxes.
    ''' </summary>
    Friend WithEvents TB_Mx As System.Windows.Forms.TextBox
    Friend WithEvents TB_My As System.Windows.Forms.TextBox
    Friend WithEvents TB_PB1_x As System.Windows.Forms.TextBox
    Friend WithEvents TB_PB1_y As System.Windows.Forms.TextBox
    Friend WithEvents TB_PB2_y As System.Windows.Forms.TextBox
    Friend WithEvents TB_PB2_x As System.Windows.Forms.TextBox
    Friend WithEvents MenuVediQValle As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The ToolBar2 button fields let a ButtonClick handler tell which button on ToolBar2 was
    ''' pressed by comparing each one with e.Button.
    ''' </summary>
    Friend WithEvents ToolBar2Geometria As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar2Coordinate As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar2Strati As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar2PaliTiranti As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar2Carichi As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar2Sisma As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar2Gstab As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' The ToolBar1 buttons are handled the same way through ToolBar1's single ButtonClick event.
    ''' </summary>
    Friend WithEvents ToolBar1Apri As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar1Nuovo As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar1Salva As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar1Anteprima As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar1Stampa As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar1Opzioni As System.Windows.Forms.ToolBarButton
    Friend WithEvents CB_MNT As System.Windows.Forms.CheckBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents GBox_MNT As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Chk_Mom, Chk_Norm and Chk_Tgl are RadioButtons despite the Chk prefix, so they clear one
    ''' another inside a shared container instead of toggling independently like the Chk_
    ''' CheckBoxes.
    ''' </summary>
    Friend WithEvents Chk_Mom As System.Windows.Forms.RadioButton
    Friend WithEvents Chk_Norm As System.Windows.Forms.RadioButton
    Friend WithEvents Chk_Tgl As System.Windows.Forms.RadioButton
    Friend WithEvents BT_MNT As System.Windows.Forms.Button
    Friend WithEvents Lbl_MNT As System.Windows.Forms.Label
    ''' <summary>
    ''' CB_Invil is a CheckBox, so its CheckedChanged event fires both for user clicks and for
    ''' changes made in code.
    ''' </summary>
    Friend WithEvents CB_Invil As System.Windows.Forms.CheckBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    ''' <summary>
    ''' Vedi_Tutte_Combin and Vedi_Solo_COMB_di_Norma are exclusive only when both are children of
    ''' GB_vedi_tutte_COMB or of another shared parent.
    ''' </summary>
    Friend WithEvents GB_vedi_tutte_COMB As System.Windows.Forms.GroupBox
    Friend WithEvents Vedi_Tutte_Combin As System.Windows.Forms.RadioButton
    Friend WithEvents Vedi_Solo_COMB_di_Norma As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Like the other display items, MenuVediMagliaCentri needs its Checked mark set in code if it
    ''' is to show an on/off state.
    ''' </summary>
    Friend WithEvents MenuVediMagliaCentri As System.Windows.Forms.MenuItem

#End Region

End Class
