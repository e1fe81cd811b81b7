''' <summary>
''' Holds the program's shared state as Public module-level fields: option flags with defaults, path
''' and setup strings, several parallel sets of Single coefficients, and the geometry, load,
''' intermediate and per-combination result arrays. The module has no methods, so data moves between
''' the rest of the program only through these fields, and any code can read or overwrite any of
''' them at any moment. Most arrays are declared without bounds and stay Nothing until sized, so
''' sizing has to happen before the first read or write of an element. The few sized arrays get
''' their bounds once, at module initialisation, in declaration order.
''' </summary>
Module Module1

    Public LettoIPconfig As Boolean = False

    ''' <summary>
    ''' Fixed at 201 slots, indices 0 to 200; writing index 201 or above throws
    ''' IndexOutOfRangeException, and the size only changes through a ReDim.
    ''' </summary>
    Public Linee_Testo(200) As String
    ''' <summary>
    ''' Indirizzo_IP, Descrizione_Scheda, Password and Password_Primaria all have bound 50, so each
    ''' has 51 slots (0 to 50) and one index can address all four; Nro_indirizzi has no declared
    ''' limit of its own, so a count above 51 does not fit these arrays.
    ''' </summary>
    Public Indirizzo_IP(50) As String
    Public Descrizione_Scheda(50) As String
    Public Password(50) As String
    Public Password_Primaria(50) As String
    Public Dati_cambiati As Boolean = False
    ''' <summary>
    ''' No initializer, so it is Nothing until assigned; calling a member such as Length on it
    ''' before then throws NullReferenceException.
    ''' </summary>
    Public Normativa As String
    Public Input_Geometria As Boolean = False
    Public Calcola_Comunque_No_Sisma As Boolean = False
    Public Calcola_Comunque_ka As Boolean = False
    Public Calcola_Comunque_Sisma_Alto As Boolean = False
    Public Calcola_Comunque_Sisma_Basso As Boolean = False
    ''' <summary>
    ''' Integer starting at 0, whereas the similarly named Tutte_Verifiche_GStab_OK further down is
    ''' Boolean starting True, so the two cannot be tested the same way.
    ''' </summary>
    Public Tutte_Verifiche_OK As Integer = 0
    ''' <summary>
    ''' This setting and the next two all start at 1; nothing in the declarations restricts them to
    ''' the codes listed in their comments.
    ''' </summary>
    Public Metodo_Calcolo As Integer = 1 ' "1=Stati Limite;2=Stato Biambientale"
    Public Approccio_Calcolo As Integer = 1 ' "1=Spinte Muro;2=d1-d2"
    Public Calcola_MNT As Integer = 1 ' "Applica metodo NTAV solo a SISMA o a TUTTE le Combinazioni"

''' <summary>
''' These three are Boolean, unlike the Integer Vedi_ flags further down; Vedi_Legenda_Strati is the
''' only one of them that starts True.
''' </summary>
Public Vedi_TUTTE_Comb_MNT As Boolean = False
Public Vedi_TUTTE_Comb_GSTAB As Boolean = False
Public Vedi_Legenda_Strati As Boolean = True
''' <summary>
''' 11 slots, indices 0 to 10, the same range as the second dimension of BETA and BETA_GSTAB.
''' </summary>
Public Tipo_Suolo(10) As String
''' <summary>
''' DescrizioneBETA and Limite_BETA have 6 slots (0 to 5), the same range as the first dimension of
''' BETA, which holds 6 × 11 = 66 Single cells.
''' </summary>
Public DescrizioneBETA(5) As String
Public Limite_BETA(5) As Single
Public BETA(5, 10) As Single
''' <summary>
''' Same shapes as the three arrays above (6 descriptions, 6 limits and a 6 × 11 table), kept as an
''' independent set with the _GSTAB suffix.
''' </summary>
Public DescrizioneBETA_GSTAB(5) As String
Public Limite_BETA_GSTAB(5) As Single
Public BETA_GSTAB(5, 10) As Single
Public Contorno_Orario As Boolean = False
''' <summary>
''' Read once, when the module initialises, to size barra; assigning a new value later leaves barra
''' at its original size.
''' </summary>
Public Num_Ferri As Integer = 14
''' <summary>
''' No As clause, so the elements are Object and numbers stored here are boxed and need converting
''' back; with Num_Ferri = 14 the array is 15 × 3 (indices 0..14 and 0..2). It must stay below
''' Num_Ferri: fields initialise in declaration order, and placed above it the bound would read 0,
''' giving a 1 × 3 array.
''' </summary>
Public barra(Num_Ferri, 2)
Public Considera_Terreno_Anteriore As Boolean = False
Public Considera_Terreno_Su_Fondazione As Boolean = False
Public Considera_Resistenza_Passiva As Boolean = False
''' <summary>
''' Starts at 1, while Numstrati further down has no initializer and starts at 0.
''' </summary>
Public Numstrati_Ant As Integer = 1

''' <summary>
''' All of these flags start False except Tutte_Verifiche_GStab_OK, which reads True until some code
''' clears it.
''' </summary>
Public Input_Gstab As Boolean = False
Public Modalita_Gstab As Boolean = False
Public Calcolato_Gstab As Boolean = False
Public Primo_Calcolo_Gstab As Boolean = False
Public Tutte_Verifiche_GStab_OK As Boolean = True

Public Leggi_Origine_Maglia As Boolean = False
''' <summary>
''' With both counts at 15 the defaults give 15 × 15 = 225 combinations; NMax_Centri_X and
''' NMax_Centri_Y further down are separate fields with no initializer and start at 0.
''' </summary>
Public Nro_Centri_X As Integer = 15
Public Nro_Centri_Y As Integer = 15
''' <summary>
''' Stored as Single, where 0.2 has no exact form (about 0.2000000030); 14 repeated additions can
''' drift slightly from 2.8, so comparisons against multiples of it need a tolerance.
''' </summary>
Public Passo As Single = 0.2
Public Leggi_Punto_Base_1 As Boolean = False
Public Leggi_Punto_Base_2 As Boolean = False
''' <summary>
''' 0.5 is exactly representable in Single, so repeated additions of it do not accumulate rounding
''' error until the sums exceed Single precision.
''' </summary>
Public Larghezza_Conci As Single = 0.5
''' <summary>
''' A Single near 1 resolves steps of roughly 1.2e-7, far finer than 0.0005, so this tolerance is
''' held without loss.
''' </summary>
Public Tolleranza_Fs_Gstab As Single = 0.0005
Public NMax_Iterazioni As Integer = 100

''' <summary>
''' All path and setup strings in this group start as Nothing; passing one to Path.Combine or to a
''' file-opening call before it is assigned throws an exception.
''' </summary>
Public Directory_Installazione As String
Public Versione_Programma As String
Public Codice_Installazione As String
Public File_ini As String
Public File_Pwd As String
Public File_SIS_ini As String
Public File_PT_ini As String
Public File_CB_ini As String
Public FILE_TEMP As String
Public FILE_TEMP1 As String

''' <summary>
''' 0.05 has no exact Single form, so twenty additions of Incremento land near 1.0 rather than
''' exactly on it; Tolleranza at 0.0001 is many times larger than that rounding error.
''' </summary>
Public Tolleranza As Single = 0.0001
Public Incremento As Single = 0.05
Public Versione_DEMO As Integer
Public Nro_indirizzi As Integer ' numero indirizzi IP letti Da HARDDISK o PENDRIVE
''' <summary>
''' Date with no initializer, so it holds Date.MinValue until assigned, and any comparison treats
''' that value as earlier than every real date.
''' </summary>
Public DATA_SCADENZA As Date

''' <summary>
''' Calcolato and Primo_Calcolo are Integer, whereas Calcolato_Gstab and Primo_Calcolo_Gstab above
''' are Boolean; all start at 0 or False.
''' </summary>
Public Calcolato As Integer
Public Primo_Calcolo As Integer
Public MNT_Elevazione_Calcolati As Boolean


    Public NomeFileInput As String ' Percorso File'
    Public Versione_Dati_Input As String
    Public NomeFileOutput As String
    Public Titolo1 As String
    Public Titolo2 As String
    Public Titolo3 As String
    Public Titolo4 As String
    ''' <summary>
    ''' The pixel coordinates are Integer and the _geo coordinates Single; trovata_sez starts False
    ''' and the two Integer results start at 0 until set.
    ''' </summary>
    Public interroga_MNT_Sez As Boolean
    Public x1_pxl As Integer
    Public y1_pxl As Integer
    Public x1_geo As Single
    Public y1_geo As Single
    Public trovata_sez As Boolean
    Public tipo_sezione_trovata As Integer
    Public nro_sezione_trovata As Integer

    ''' <summary>
    ''' Integer counts and upper bounds with no initializer, all 0 until assigned; an array sized
    ''' from one of them while it is still 0, as in ReDim a(0), gets a single slot.
    ''' </summary>
    Public Units As Integer
    Public Spinte_ko As Integer
    Public Considera_Idrodinamica As Integer
    Public Considera_Sottospinta As Integer
    Public Nmax_Mat As Integer
    Public N_materiale As Integer
    Public NumnpMax As Integer
    Public NumstratiMax As Integer
    Public NumstratiMax_Ant As Integer
    Public NumFXMax As Integer
    Public NumFYMax As Integer
    Public NumCeMax As Integer

    ''' <summary>
    ''' The scale factors start at 0.0: multiplying by one before it is set collapses a drawing to
    ''' zero size, and dividing by one gives Infinity or NaN in Single instead of an exception.
    ''' </summary>
    Public DisegnaOK As Integer
    Public BordoX As Integer
    Public BordoY As Integer
    Public ScalaFX As Single
    Public ScalaFY As Single
    Public ScalaCe As Single
    Public ScalaSpinte As Single
    Public ScalaPressioni As Single
    Public ScalaMomenti As Single
    Public ScalaNormali As Single
    Public ScalaTagli As Single

    ''' <summary>
    ''' Every min/max pair starts equal at 0.0, so a span such as xmax - xmin is 0 until the extents
    ''' are set, and any division by that span yields Infinity or NaN.
    ''' </summary>
    Public XminZoom As Single
    Public YminZoom As Single
    Public XmaxZoom As Single
    Public YmaxZoom As Single
    Public xmax As Single
    Public xmin As Single
    Public ymax As Single
    Public ymin As Single
    Public Xo As Single
    Public Yo As Single
    Public scX As Single
    Public scY As Single
    Public clik_zoom As Integer
    ''' <summary>
    ''' The As clause covers the whole list, so both P1 and P2 are Point structures starting at (0,
    ''' 0); the lists on the next three lines work the same way (Integer, Single, Single).
    ''' </summary>
    Public P1, P2 As Point
    Public xp1, yp1, xp2, yp2 As Integer
    Public Dx1, Dx2, Dy1, Dy2 As Single
    Public Xz1, Xz2, Yz1, Yz2 As Single
    Public Vedi_FX As Integer
    Public Vedi_FY As Integer
    Public Vedi_Ce As Integer
    Public Vedi_Sovra As Integer
    ''' <summary>
    ''' Boolean, unlike the Integer Vedi_ flags around it; converted to a number, True becomes -1 in
    ''' VB, so a test written as = 1 for the other flags does not match it.
    ''' </summary>
    Public Vedi_Qvalle As Boolean

    ' 0=no,1=si lo diverso

    Public Vedi_Aree_Terreno As Integer
    Public Vedi_Profilo_Spinta As Integer
    Public Vedi_Aree_Muro As Integer
    Public Vedi_Quote As Integer
    Public Vedi_Pressioni As Integer
    Public Vedi_Spinte As Integer
    Public Vedi_Risultanti As Integer
    Public Vedi_PrH2O As Integer
    Public Vedi_SpH2O As Integer
    Public Vedi_Tensioni_in_Fondazione As Integer

    '"" Parametri di Resistenza dei terreni
    Public f_attr_V As Single
    ''' <summary>
    ''' The t_ group that follows declares the same four names as this f_ group, one for one, all
    ''' Single and all starting at 0.0.
    ''' </summary>
    Public f_attr_B As Single
    Public f_Coe_B As Single
    Public f_Rp As Single

    Public t_attr_V As Single
    Public t_attr_B As Single
    Public t_Coe_B As Single
    Public t_Rp As Single

    '"" Coefficienti parziali DA1C1 e DA1C2 Appr.1
    Public EQU_1 As Single
    ''' <summary>
    ''' EQU, A1 and A2 run from _1 to _8, M1 and M2 from _1 to _4, and the CapP, Sciv, Rib and Rp
    ''' groups have R1 to R3 here, with R4 for the same groups declared in a separate block below.
    ''' </summary>
    Public EQU_2 As Single
    Public EQU_3 As Single
    Public EQU_4 As Single
    Public EQU_5 As Single
    Public EQU_6 As Single
    Public EQU_7 As Single
    Public EQU_8 As Single
    Public A1_1 As Single
    Public A1_2 As Single
    Public A1_3 As Single
    Public A1_4 As Single
    Public A1_5 As Single
    Public A1_6 As Single
    Public A1_7 As Single
    Public A1_8 As Single
    Public A2_1 As Single
    Public A2_2 As Single
    Public A2_3 As Single
    Public A2_4 As Single
    Public A2_5 As Single
    Public A2_6 As Single
    Public A2_7 As Single
    Public A2_8 As Single
    Public M1_1 As Single
    Public M1_2 As Single
    Public M1_3 As Single
    Public M1_4 As Single
    Public M2_1 As Single
    Public M2_2 As Single
    Public M2_3 As Single
    Public M2_4 As Single
    Public R1_CapP As Single
    Public R2_CapP As Single
    Public R3_CapP As Single
    Public R1_Sciv As Single
    Public R2_Sciv As Single
    Public R3_Sciv As Single
    Public R1_Rib As Single
    Public R2_Rib As Single
    Public R3_Rib As Single
    Public R1_Rp As Single
    Public R2_Rp As Single
    Public R3_Rp As Single

    ''' <summary>
    ''' With these four, the unprefixed set covers R1 to R4 for each of CapP, Sciv, Rib and Rp, the
    ''' same coverage as the NTC18_ set.
    ''' </summary>
    Public R4_CapP As Single
    Public R4_Sciv As Single
    Public R4_Rib As Single
    Public R4_Rp As Single


    '"" Coefficienti parziali NTC2008
    Public NTC08_EQU_1 As Single
    ''' <summary>
    ''' Same layout as the unprefixed set, but with R1 to R3 only for CapP, Sciv, Rib and Rp; this
    ''' set has no R4 fields.
    ''' </summary>
    Public NTC08_EQU_2 As Single
    Public NTC08_EQU_3 As Single
    Public NTC08_EQU_4 As Single
    Public NTC08_EQU_5 As Single
    Public NTC08_EQU_6 As Single
    Public NTC08_EQU_7 As Single
    Public NTC08_EQU_8 As Single
    Public NTC08_A1_1 As Single
    Public NTC08_A1_2 As Single
    Public NTC08_A1_3 As Single
    Public NTC08_A1_4 As Single
    Public NTC08_A1_5 As Single
    Public NTC08_A1_6 As Single
    Public NTC08_A1_7 As Single
    Public NTC08_A1_8 As Single
    Public NTC08_A2_1 As Single
    Public NTC08_A2_2 As Single
    Public NTC08_A2_3 As Single
    Public NTC08_A2_4 As Single
    Public NTC08_A2_5 As Single
    Public NTC08_A2_6 As Single
    Public NTC08_A2_7 As Single
    Public NTC08_A2_8 As Single
    Public NTC08_M1_1 As Single
    Public NTC08_M1_2 As Single
    Public NTC08_M1_3 As Single
    Public NTC08_M1_4 As Single
    Public NTC08_M2_1 As Single
    Public NTC08_M2_2 As Single
    Public NTC08_M2_3 As Single
    Public NTC08_M2_4 As Single
    Public NTC08_R1_CapP As Single
    Public NTC08_R2_CapP As Single
    Public NTC08_R3_CapP As Single
    Public NTC08_R1_Sciv As Single
    Public NTC08_R2_Sciv As Single
    Public NTC08_R3_Sciv As Single
    Public NTC08_R1_Rib As Single
    Public NTC08_R2_Rib As Single
    Public NTC08_R3_Rib As Single
    Public NTC08_R1_Rp As Single
    Public NTC08_R2_Rp As Single
    Public NTC08_R3_Rp As Single

    '"" Coefficienti parziali NTC2018
    Public NTC18_EQU_1 As Single
    ''' <summary>
    ''' Same layout again, with R1 to R4 for each of the four groups, listed group by group.
    ''' </summary>
    Public NTC18_EQU_2 As Single
    Public NTC18_EQU_3 As Single
    Public NTC18_EQU_4 As Single
    Public NTC18_EQU_5 As Single
    Public NTC18_EQU_6 As Single
    Public NTC18_EQU_7 As Single
    Public NTC18_EQU_8 As Single
    Public NTC18_A1_1 As Single
    Public NTC18_A1_2 As Single
    Public NTC18_A1_3 As Single
    Public NTC18_A1_4 As Single
    Public NTC18_A1_5 As Single
    Public NTC18_A1_6 As Single
    Public NTC18_A1_7 As Single
    Public NTC18_A1_8 As Single
    Public NTC18_A2_1 As Single
    Public NTC18_A2_2 As Single
    Public NTC18_A2_3 As Single
    Public NTC18_A2_4 As Single
    Public NTC18_A2_5 As Single
    Public NTC18_A2_6 As Single
    Public NTC18_A2_7 As Single
    Public NTC18_A2_8 As Single
    Public NTC18_M1_1 As Single
    Public NTC18_M1_2 As Single
    Public NTC18_M1_3 As Single
    Public NTC18_M1_4 As Single
    Public NTC18_M2_1 As Single
    Public NTC18_M2_2 As Single
    Public NTC18_M2_3 As Single
    Public NTC18_M2_4 As Single
    Public NTC18_R1_CapP As Single
    Public NTC18_R2_CapP As Single
    Public NTC18_R3_CapP As Single
    Public NTC18_R4_CapP As Single
    Public NTC18_R1_Sciv As Single
    Public NTC18_R2_Sciv As Single
    Public NTC18_R3_Sciv As Single
    Public NTC18_R4_Sciv As Single
    Public NTC18_R1_Rib As Single
    Public NTC18_R2_Rib As Single
    Public NTC18_R3_Rib As Single
    Public NTC18_R4_Rib As Single
    Public NTC18_R1_Rp As Single
    Public NTC18_R2_Rp As Single
    Public NTC18_R3_Rp As Single
    Public NTC18_R4_Rp As Single

    ''' <summary>
    ''' Same names as the unprefixed set with a t prefix, interleaved by index (EQU, A1, A2 for each
    ''' of 1 to 8, then M1/M2 pairs); tR2_Gstab is the only field here with no counterpart in any
    ''' other set.
    ''' </summary>
    Public tEQU_1 As Single
    Public tA1_1 As Single
    Public tA2_1 As Single
    Public tEQU_2 As Single
    Public tA1_2 As Single
    Public tA2_2 As Single
    Public tEQU_3 As Single
    Public tA1_3 As Single
    Public tA2_3 As Single
    Public tEQU_4 As Single
    Public tA1_4 As Single
    Public tA2_4 As Single
    Public tEQU_5 As Single
    Public tA1_5 As Single
    Public tA2_5 As Single
    Public tEQU_6 As Single
    Public tA1_6 As Single
    Public tA2_6 As Single
    Public tEQU_7 As Single
    Public tA1_7 As Single
    Public tA2_7 As Single
    Public tEQU_8 As Single
    Public tA1_8 As Single
    Public tA2_8 As Single
    Public tM1_1 As Single
    Public tM2_1 As Single
    Public tM1_2 As Single
    Public tM2_2 As Single
    Public tM1_3 As Single
    Public tM2_3 As Single
    Public tM1_4 As Single
    Public tM2_4 As Single
    Public tR1_CapP As Single
    Public tR2_CapP As Single
    Public tR3_CapP As Single
    Public tR1_Sciv As Single
    Public tR2_Sciv As Single
    Public tR3_Sciv As Single
    Public tR1_Rib As Single
    Public tR2_Rib As Single
    Public tR3_Rib As Single
    Public tR1_Rp As Single
    Public tR2_Rp As Single
    Public tR3_Rp As Single
    Public tR2_Gstab As Single
    Public tR4_CapP As Single
    Public tR4_Sciv As Single
    Public tR4_Rib As Single
    Public tR4_Rp As Single


    ''' <summary>
    ''' Tipologie_Pali, Tipo_Portata_Palo and Rlat_Pali are one-dimensional and R_Pali
    ''' three-dimensional; all stay Nothing until sized.
    ''' </summary>
    Public Tipologie_Pali() As String
    Public R_Pali(,,) As Single
    Public Tipo_Portata_Palo() As String
    ''' <summary>
    ''' Correl_Pali, R_Tiranti and Correl_Tiranti have Object elements, so each cell can hold any
    ''' type; using a cell in arithmetic needs a conversion that, when implicit, can throw
    ''' InvalidCastException at run time.
    ''' </summary>
    Public Correl_Pali(,) As Object
    Public Rlat_Pali() As Single
    Public Tipologie_Tiranti() As String
    Public R_Tiranti(,) As Object
    Public Correl_Tiranti(,) As Object

    Public Ag_su_G As Single
    Public Ss As Single
    Public St As Single
    Public Categoria_Suolo As String
    Public Amax As Single
    Public Coeff_Beta As Single

    ''' <summary>
    ''' One As clause types the whole list, so both values are Single, as are the RIB_ pair and the
    ''' three GSTAB values a few lines down.
    ''' </summary>
    Public k_sism_H, k_sism_V As Single
    Public Incr_Coeff_Betam_NTC18 As Single
    Public Incr_Coeff_Betam As Single
    Public RIB_k_sism_H, RIB_k_sism_V As Single

    Public Coeff_Beta_GSTAB, kH_GSTAB, kV_GSTAB As Single
    ''' <summary>
    ''' Starts at 0 while Tipo_Suolo already has 11 slots; the count and the fixed array size are
    ''' independent, and the same holds for Num_Casi_Beta against the 6 rows of BETA.
    ''' </summary>
    Public Num_Tipi_Suolo As Integer
    Public Num_Casi_Beta As Integer
    Public BETA_NTC08 As Single
    Public BETA_NTC18 As Single
    Public Num_Casi_Beta_GSTAB As Integer

    Public Nummat As Integer 'numero di materiali
    Public Numnp() As Integer 'numero dei punti caratteristici di ciascun materiale 
    ''' <summary>
    ''' Two-dimensional Single arrays that start as Nothing; reading X(i, j) or Y(i, j) before they
    ''' are sized throws NullReferenceException.
    ''' </summary>
    Public X(,) As Single
    Public Y(,) As Single
    Public Gamma_Mat() As Single ' peso dell'unità di volume del singolo materiale [kg/m^3]
    Public Tipo_Mat() As String ' marchio del singolo materiale [C25/30.Fe B 38 K.1]
    Public Area_mat() As Single ' area del singolo materiale [m^2]
    Public Peso_mat() As Single ' peso del singolo materiale [t/m]
    Public Xg_mat() As Single ' ascissa del baricentro area del singolo materiale [m]
    Public Yg_mat() As Single ' ordinata del baricentro area del singolo materiale [m]
    Public pnt_alto As Integer ' pto più alto della sezione del muro
    ''' <summary>
    ''' The four extents start at 0.0, so a width or height taken from them is 0 until they are set.
    ''' </summary>
    Public X_Minimo_Muro As Single
    Public Y_Minimo_Muro As Single
    Public X_Massimo_Muro As Single
    Public Y_Massimo_Muro As Single

    ''' <summary>
    ''' Num_Tipi_CLS, Tipo_CLS and Resistenze_CLS have the same shape as Num_Tipi_Acciaio,
    ''' Tipo_Acciaio and Resistenze_Acciaio below: an Integer count, a one-dimensional String array
    ''' and a two-dimensional Single table.
    ''' </summary>
    Public Num_Tipi_CLS As Integer
    Public Tipo_CLS() As String
    Public Resistenze_CLS(,) As Single
    Public CLS_Fondazione As String
    Public CLS_Elevazione As String
    Public Rck_Fond As Single
    Public fck_Fond As Single
    Public Rck_Elev As Single
    Public fck_Elev As Single

    Public Num_Tipi_Acciaio As Integer
    Public Tipo_Acciaio() As String
    Public Resistenze_Acciaio(,) As Single
    Public Acciaio As String
    Public ftk_Acciaio As Single
    Public fyk_Acciaio As Single
    Public c_fond As Single
    Public c_elev As Single
    ''' <summary>
    ''' These start at 0.0; a strength divided by gamma_c or gamma_s before they are assigned gives
    ''' Infinity in Single rather than an error.
    ''' </summary>
    Public gamma_c As Single
    Public alfa_cc As Single
    Public gamma_s As Single

    ''' <summary>
    ''' Spacings are Single while the bar diameters below are Integer and hold whole numbers only;
    ''' the two Ripr diameters have no matching spacing fields.
    ''' </summary>
    Public Passo_Barre_Fond_inf As Single
    Public Passo_Barre_Fond_sup As Single
    Public Passo_Barre_Elev_Post As Single
    Public Passo_Barre_Elev_Ant As Single
    Public Diam_barre_Fond_Inf As Integer
    Public Diam_barre_Fond_Sup As Integer
    Public Diam_barre_Elev_Post As Integer
    Public Diam_barre_Elev_Ant As Integer
    Public Diam_barre_Ripr_Post As Integer
    Public Diam_barre_Ripr_Ant As Integer

    ''' <summary>
    ''' Each bar line pairs an Integer count with a two-dimensional Single array, six pairs in all:
    ''' Fond_inf, Fond_sup, Ripr_post, Ripr_ant, Elev_post and Elev_ant.
    ''' </summary>
    Public Numnp_Ferro_Fond_inf As Integer
    Public Ferro_Fond_Inf(,) As Single
    Public Numnp_Ferro_Fond_sup As Integer
    Public Ferro_Fond_sup(,) As Single
    Public Numnp_Ferro_Ripr_post As Integer
    Public Ferro_Ripr_post(,) As Single
    Public Numnp_Ferro_Ripr_ant As Integer
    Public Ferro_Ripr_ant(,) As Single
    Public Numnp_Ferro_Elev_post As Integer
    Public Ferro_Elev_post(,) As Single
    Public Numnp_Ferro_Elev_ant As Integer
    Public Ferro_Elev_ant(,) As Single

    Public fctm_Fond As Single 'resistenza media a trazione semplice [MPa]
    Public fctm_elev As Single

    ''' <summary>
    ''' All As_ arrays in this and the following groups are one-dimensional Single arrays; the min
    ''' and Max Fond arrays split only into Post and Ant, while the MOM, PRG and Utente Fond arrays
    ''' also split into Inf and Sup, and Ripresa arrays appear only in the PRG and Utente families.
    ''' </summary>
    Public As_min_Fond_Post() As Single 'area minima di acciaio lato valle
    Public As_Max_Fond_Post() As Single 'area massima  metri2= 0.04 acciaio lato valle
    Public As_min_Fond_Ant() As Single 'area minima di acciaio lato monte
    Public As_Max_Fond_Ant() As Single 'area massima metri 2 = 0.04 acciaio lato monte
    Public As_min_Elev() As Single 'area minima in metri2 0.0015 in elevazione
    Public As_Max_Elev() As Single 'area massima in metri2 0.04 in elevazione

    Public As_MOM_Fond_Post_Inf() As Single 'come sopra in F.P.Inf metri2 Calcolate su mometo di Pressoflessione
    Public As_MOM_Fond_Post_Sup() As Single 'come sopra in FP.Sup..metri2 Calcolate su mometo di Pressoflessione
    Public As_MOM_Fond_Ant_Inf() As Single 'come sopra in F.A.Inf metri2 Calcolate su mometo di Pressoflessione
    Public As_MOM_Fond_Ant_Sup() As Single 'come sopra in fond.ant metri2 Calcolate su mometo di Pressoflessione
    Public As_MOM_Elev_Post() As Single 'come sopra in elev.post metri2 Calcolate su mometo di Pressoflessione
    Public As_MOM_Elev_Ant() As Single 'come sopra in elev.ant metri2 Calcolate su mometo di Pressoflessione

    Public As_PRG_Elev_Post() As Single 'come sopra in elev.post metri2 Calcolate secondo Prog. Normativo
    Public As_PRG_Elev_Ant() As Single 'come sopra in elev.ant metri2 Calcolate secondo Prog. Normativo
    Public As_PRG_Fond_Post_Inf() As Single 'come sopra  Calcolate secondo Prog. Normativo
    Public As_PRG_Fond_Post_Sup() As Single 'come sopra  Calcolate secondo Prog. Normativo
    Public As_PRG_Fond_Ant_Inf() As Single 'come sopra  Calcolate secondo Prog. Normativo
    Public As_PRG_Fond_Ant_Sup() As Single 'come sopra  Calcolate secondo Prog. Normativo

    Public As_PRG_Ripresa_Post() As Single 'come sopra  Calcolate secondo Prog. Normativo
    Public As_PRG_Ripresa_Ant() As Single 'come sopra  Calcolate secondo Prog. Normativo

    Public As_Utente_Elev_Post() As Single 'come sopra inserite dall'Utente
    Public As_Utente_Elev_Ant() As Single 'come sopra inserite dall'Utente
    Public As_Utente_Fond_Post_Inf() As Single 'come sopra inserite dall'Utente
    Public As_Utente_Fond_Post_Sup() As Single 'come sopra inserite dall'Utente
    Public As_Utente_Fond_Ant_Inf() As Single 'come sopra inserite dall'Utente
    Public As_Utente_Fond_Ant_Sup() As Single 'come sopra inserite dall'Utente
    Public As_Utente_Ripresa_Post() As Single 'come sopra inserite dall'Utente
    Public As_Utente_Ripresa_Ant() As Single 'come sopra inserite dall'Utente

    ''' <summary>
    ''' Unlike the As_ families, the three MOM_Resistente arrays have no Inf/Sup split for the Fond
    ''' parts.
    ''' </summary>
    Public MOM_Resistente_Elev() As Single 'Momento Resistente calcolato sulla As_Utente dall'Utente
    Public MOM_Resistente_Fond_Post() As Single 'Momento Resistente calcolato sulla As_Utente dall'Utente
    Public MOM_Resistente_Fond_Ant() As Single 'Momento Resistente calcolato sulla As_Utente dall'Utente

    ''' <summary>
    ''' Starts at 0, while Numstrati_Ant above starts at 1.
    ''' </summary>
    Public Numstrati As Integer
    Public H_Strato() As Single 'altezza dello strato del terrenonel punto più alto Lato Monte x Spinta QUADRO
    Public Gamma_Strato() As Single ' Peso unità di volume del singolo strato
    Public Coe_Strato() As Single ' Coesione del singolo strato
    Public Phi_Strato() As Single 'Angolo di Attrito Del singolo strato
    Public Alpha_Strato() As Single 'inclinazione rispetto all'orizzontale dello strato
    ''' <summary>
    ''' These arrays hold PointF values; each has a _Plot twin of the same type, the same twin
    ''' pattern as the Xt_tot and _plot scalars further down.
    ''' </summary>
    Public Estremo_SX_Strato() As PointF
    Public Estremo_DX_Strato() As PointF
    Public Estremo_SX_Strato_Plot() As PointF
    Public Estremo_DX_Strato_Plot() As PointF
    Public Ht_tot As Single 'spessore totale degli strati

    ''' <summary>
    ''' Both Num_Max_ bounds start at 0 until assigned; the point arrays below are two-dimensional.
    ''' </summary>
    Public Num_Max_Rientranze As Integer
    Public Num_Max_Punti_per_Rientranza As Integer
    Public Nro_Rientranze As Integer
    Public pnt_ini_rientranza() As Integer
    Public pnt_fin_rientranza() As Integer
    Public Nro_pti_R() As Integer
    Public x_pto_R(,) As Single
    Public y_pto_R(,) As Single
    ''' <summary>
    ''' n_strato_pto and n_strato_ptoA are Single whereas Strato_Terreno and N_terreno_Segm are
    ''' Integer; a Single holds whole numbers exactly only up to 16,777,216.
    ''' </summary>
    Public n_strato_pto(,) As Single

    Public Num_Aree_Terreno As Integer
    Public Area_Terreno() As Single ' area del singolo terreno al Monte [m^2]
    Public x_MT(,) As Single ' ascissa dei punti MT degli strati di terreno [m]
    Public y_MT(,) As Single ' ordinata dei punti MT degli strati di terreno [m]
    Public Strato_Terreno() As Integer
    Public Gamma_Terreno() As Single ' peso dell'unità di volume del singolo terreno al Monte[kg/m^3]
    Public Massa_Terreno() As Single ' peso delle masse dei terreni
    Public Xg_massa_Terreno() As Single ' ascissa del baricentro area terreno [m]
    Public Yg_Massa_Terreno() As Single ' ordinata del baricentro area terreno [m]

    ''' <summary>
    ''' Numnp_Profilo_Max and Numnp_Profilo are separate Integers; the three profile arrays below
    ''' are one-dimensional, with N_terreno_profilo as Integer and the coordinates as Single.
    ''' </summary>
    Public Numnp_Profilo_Max As Integer ' numero massimo di vertici del profilo spinta sollecitante
    Public Numnp_Profilo As Integer ' numero di vertici del profilo spinta
    Public x_profilo() As Single ' profilo della spinta che investe il muro
    Public y_profilo() As Single ' profilo della spinta che investe il muro
    Public N_terreno_profilo() As Integer 'Individua il numero dello strato di terreno  x ogni singolo punto di profilo

    Public H_Strato_Ant() As Single 'altezza dello strato del terrenonel punto più alto Lato Valle x SpintaT
    Public Gamma_Strato_Ant() As Single ' Peso unità di volume del singolo strato Anteriore e su fondazione
    Public Coe_Strato_Ant() As Single ' Coesione del singolo strato Anteriore e su fondazione
    Public Phi_Strato_Ant() As Single 'Angolo di Attrito Del singolo strato Anteriore e su fondazione
    Public Alpha_Strato_Ant() As Single 'inclinazione rispetto all'orizzontale dello strato
    ''' <summary>
    ''' The four Sup_Ant coordinates are scalars starting at 0.0, so any line built from them is a
    ''' single point until they are assigned.
    ''' </summary>
    Public X1_Sup_Ant As Single
    Public Y1_Sup_Ant As Single
    Public X2_Sup_Ant As Single
    Public Y2_Sup_Ant As Single
    Public Estremo_SX_Strato_Ant() As PointF
    Public Estremo_DX_Strato_Ant() As PointF
    Public Estremo_SX_Strato_Ant_Plot() As PointF
    Public Estremo_DX_Strato_Ant_Plot() As PointF
    Public Nro_Rientranze_Ant As Integer
    Public pnt_ini_rientranza_ant() As Integer
    Public pnt_fin_rientranza_ant() As Integer
    Public Nro_pti_RA() As Integer
    Public x_pto_RA(,) As Single
    Public y_pto_RA(,) As Single
    Public n_strato_ptoA(,) As Single

    ''' <summary>
    ''' Same layout as the Num_Aree_Terreno block above, with an A suffix on every name.
    ''' </summary>
    Public Num_Aree_TerrenoA As Integer
    Public Area_TerrenoA() As Single
    Public x_MTA(,) As Single
    Public y_MTA(,) As Single
    Public Strato_TerrenoA() As Integer
    Public Gamma_TerrenoA() As Single
    Public Massa_TerrenoA() As Single
    Public Xg_massa_TerrenoA() As Single
    Public Yg_Massa_TerrenoA() As Single

    Public Gamma_Base As Single 'Peso unità di volume del terreno su fondazione
    Public Coe_Base As Single ' Coesione del terreno SottoBase (fondazione)
    Public Phi_Base As Single 'Angolo di Attrito del terreno sotto base (fondazione)
    Public Alpha_Monte_Base As Single 'Angolo base colonnare dal lato monte
    Public Alpha_Valle_Base As Single 'Angolo base colonnare dal lato valle
    Public Hw As Single ' variabili globali per falda lato valle
    ''' <summary>
    ''' Hw and HwA each have an _Originaria twin of the same type, so two values of each can be kept
    ''' side by side.
    ''' </summary>
    Public HwA As Single ' variabili globali per falda lato monte
    Public Hw_Originaria As Single ' variabili globali per falda lato valle
    Public HwA_Originaria As Single ' variabili globali per falda lato monte
    ''' <summary>
    ''' Starts at 0.0 like every unassigned Single here, so any term multiplied by it is zero until
    ''' it is set.
    ''' </summary>
    Public Gw As Single ' peso acqua

    'Variabili totali globali Elevato al quadro
    Public Xt_tot As Single 'erano strato
    Public Xt2_tot As Single 'erano strato
    Public Yt2_tot As Single 'erano strato

    'Variabili totali globali Elevato al quadrato per grafici
    Public Xt_tot_plot As Single 'erano strato
    Public Xt2_tot_plot As Single 'erano strato
    Public Yt2_tot_plot As Single 'erano strato

    'RICERCA COMBINAZIONI DI CARICO
    Public N_tipologie As Integer
    Public Tipo_Forza() As String
    ' Rettangolare/Triangolare/Quadrilatera
    Public CSI2() As Single

    ''' <summary>
    ''' FX and FY share one shape (count, x and y positions, value array, type strings, Csi2 array
    ''' and a _max scalar), and the Ce block below repeats it; Sovra and QValle are scalars instead,
    ''' with x1/x2 positions only for Sovra.
    ''' </summary>
    Public Num_FX As Integer
    Public x_FX() As Single
    Public y_FX() As Single
    Public FX() As Single
    Public Tipo_FX() As String
    Public Csi2_FX() As Single
    Public FX_max As Single
    Public Num_FY As Integer
    Public x_FY() As Single
    Public y_FY() As Single
    Public FY() As Single
    Public Tipo_FY() As String
    Public Csi2_FY() As Single
    Public FY_max As Single
    Public Forza_Max As Single
    Public Num_Ce As Integer
    Public x_Ce() As Single
    Public y_Ce() As Single
    Public Ce() As Single
    Public Tipo_Ce() As String
    Public Csi2_Ce() As Single
    Public Ce_max As Single
    Public x1_Sovra As Single
    Public x2_Sovra As Single
    Public Sovra As Single
    Public Tipo_Sovra As String
    Public Csi2_Sovra As Single
    Public QValle As Single
    Public Tipo_QValle As String
    Public Csi2_QValle As Single

    ''' <summary>
    ''' i_micro is Integer while iv_Micro and im_Micro are Single, so the three can hold different
    ''' kinds of value.
    ''' </summary>
    Public i_micro As Integer
    Public xv_Micro As Single
    Public iv_Micro As Single
    Public xm_Micro As Single
    Public im_Micro As Single

    ''' <summary>
    ''' Values come in three layers, Rcal_, Rk_ and Rd_, each with Valle and Monte variants; Rcal_
    ''' and Rk_ use Later, Base and Taglio, while Rd_ uses Compr, Traz and Taglio.
    ''' </summary>
    Public TIPOLOGIA_PALI As String
    Public Coeff_X As Single
    Public Rcal_Later_Palo_Valle As Single
    Public Rcal_Base_Palo_Valle As Single
    Public Rcal_Taglio_Palo_Valle As Single
    Public Rcal_Later_Palo_Monte As Single
    Public Rcal_Base_Palo_Monte As Single
    Public Rcal_Taglio_Palo_Monte As Single
    Public Rk_Later_Palo_Valle As Single
    Public Rk_Base_Palo_Valle As Single
    Public Rk_Taglio_Palo_Valle As Single
    Public Rk_Later_Palo_Monte As Single
    Public Rk_Base_Palo_Monte As Single
    Public Rk_Taglio_Palo_Monte As Single
    Public Rd_Compr_Palo_Valle As Single
    Public Rd_Traz_Palo_Valle As Single
    Public Rd_Taglio_Palo_Valle As Single
    Public Rd_Compr_Palo_Monte As Single
    Public Rd_Traz_Palo_Monte As Single
    Public Rd_Taglio_Palo_Monte As Single

    ''' <summary>
    ''' The single-tirante fields follow the same Rcal_, Rk_, Rd_ layering, with one value each
    ''' instead of Valle and Monte variants.
    ''' </summary>
    Public i_tiranti As Integer
    Public xo_Tir As Single
    Public yo_Tir As Single
    Public alpha_Tir As Single
    Public int_Tir As Single
    Public To_Tir As Single
    Public TIPOLOGIA_TIRANTE As String
    Public Coeff_XT As Single
    Public Rcal_Tirante As Single
    Public Rk_Tirante As Single
    Public Rd_Tirante As Single

    Public Tipologia As Integer ' 1=Pali 2=Micropali 3=pali e Tiranti 4=Tiranti e pali
    ''' <summary>
    ''' Separate from Nummat above; nothing in these declarations ties the two counts together.
    ''' </summary>
    Public Numero_Materiali As Integer
    Public B_Fond As Single ' larghezza di fondazione del Muro [m]
    Public H_Fond As Single ' spessore della Muro di Fondazione[m]
    Public S_Dente As Single
    Public S_DenteM As Single
    Public H_elev As Single ' spessore della Muro di Elevazione[m]
    ''' <summary>
    ''' Angles here are stored in degrees according to the comments, while Math.Sin and Math.Cos
    ''' take radians, so a value such as 10 must be multiplied by π/180 (about 0.1745) before those
    ''' calls.
    ''' </summary>
    Public i_Elev As Single ' Inclinazione del muro di elevazione[°]
    Public S_Testa As Single ' spessore della testa del muro [m]
    Public i_Post As Single ' Inclinazione del muro fondazione posteriore [°]
    Public H_Gradone As Single
    Public S_Gradone As Single
    Public H_Nervatura As Single
    Public St_Nervatura As Single
    Public Sb_Nervatura As Single
    Public Inter_Nervatura As Single
    Public SL_Nervatura As Single
    Public Gamma_Materiale As Single
    Public Gamma_Nervatura As Single

    ''' <summary>
    ''' Both segment counts start at 0; the segment arrays below are one-dimensional, with
    ''' coordinates as Single and N_terreno_Segm as Integer.
    ''' </summary>
    Public N_Segmenti_Max As Integer ' numero massimo dei segmenti interessati dalla spinta
    Public N_Segmenti As Integer ' numero dei segmenti interessati dalla spinta
    Public Nro_Segmenti_SottoFalda As Integer
    Public x1_Segm() As Single
    Public y1_Segm() As Single
    Public x2_Segm() As Single
    Public y2_Segm() As Single
    Public Csi_Segm() As Single
    Public N_terreno_Segm() As Integer

    ''' <summary>
    ''' The _D1 and _D2 blocks declare the same thirteen arrays; the A-suffixed blocks that follow
    ''' also have thirteen each, with ko turned into koA and every ka name turned into a kp name.
    ''' </summary>
    Public Gamma_Strato_D1() As Single ' peso dell'unità di volume dello strato [t/m^3]
    Public Coe_Strato_D1() As Single 'Coesione dello strato[t/m^2]
    Public Phi_Strato_D1() As Single 'Angolo di attrito del terreno[gradi]
    Public ko_D1() As Single 'coefficiente di spinta a riposo
    Public ka_D1() As Single
    Public Theta_SisUp_D1() As Single
    Public ka_SisUp_D1() As Single
    Public Theta_SisDw_D1() As Single
    Public ka_SisDw_D1() As Single
    Public RIB_Theta_SisUp_D1() As Single
    Public RIB_ka_SisUp_D1() As Single
    Public RIB_Theta_SisDw_D1() As Single
    Public RIB_ka_SisDw_D1() As Single

    Public Gamma_Strato_D2() As Single ' peso dell'unità di volume dello strato [t/m^3]
    Public Coe_Strato_D2() As Single 'Coesione dello strato[t/m^2]
    Public Phi_Strato_D2() As Single 'Angolo di attrito del terreno[gradi]
    Public ko_D2() As Single 'coefficiente di spinta a riposo
    Public ka_D2() As Single
    Public Theta_SisUp_D2() As Single
    Public ka_SisUp_D2() As Single
    Public Theta_SisDw_D2() As Single
    Public ka_SisDw_D2() As Single
    Public RIB_Theta_SisUp_D2() As Single
    Public RIB_ka_SisUp_D2() As Single
    Public RIB_Theta_SisDw_D2() As Single
    Public RIB_ka_SisDw_D2() As Single

    Public Gamma_StratoA_D1() As Single ' peso dell'unità di volume dello strato [t/m^3]
    Public Coe_StratoA_D1() As Single 'Coesione dello strato[t/m^2]
    Public Phi_StratoA_D1() As Single 'Angolo di attrito del terreno[gradi]
    Public koA_D1() As Single 'coefficiente di spinta a riposo
    Public kpA_D1() As Single
    Public Theta_SisUpA_D1() As Single
    Public kp_SisUpA_D1() As Single
    Public Theta_SisDwA_D1() As Single
    Public kp_SisDwA_D1() As Single
    Public RIB_Theta_SisUpA_D1() As Single
    Public RIB_kp_SisUpA_D1() As Single
    Public RIB_Theta_SisDwA_D1() As Single
    Public RIB_kp_SisDwA_D1() As Single

    Public Gamma_StratoA_D2() As Single ' peso dell'unità di volume dello strato [t/m^3]
    Public Coe_StratoA_D2() As Single 'Coesione dello strato[t/m^2]
    Public Phi_StratoA_D2() As Single 'Angolo di attrito del terreno[gradi]
    Public koA_D2() As Single 'coefficiente di spinta a riposo
    Public kpA_D2() As Single
    Public Theta_SisUpA_D2() As Single
    Public kp_SisUpA_D2() As Single
    Public Theta_SisDwA_D2() As Single
    Public kp_SisDwA_D2() As Single
    Public RIB_Theta_SisUpA_D2() As Single
    Public RIB_kp_SisUpA_D2() As Single
    Public RIB_Theta_SisDwA_D2() As Single
    Public RIB_kp_SisDwA_D2() As Single

    ''' <summary>
    ''' Nro_SegmA and Nro_SegmA_SottoFalda are Integer counts; the four RP arrays further down are
    ''' one-dimensional Single arrays.
    ''' </summary>
    Public Nro_SegmA As Integer
    Public XminMuro As Single
    Public Punto_di_XminMuro As Integer
    Public y1_SegmA() As Single
    Public y2_SegmA() As Single
    Public X_Intersect As Single
    Public Y_Intersect As Single
    Public Nro_SegmA_SottoFalda As Integer
    Public N_terreno_SegmA() As Integer
    Public YmaxPassiva As Single
    Public XmaxPassiva As Single
    Public H_MAX_RP() As Single
    Public M_MAX_RP() As Single
    Public H_RP_USED() As Single
    Public M_RP_USED() As Single

    'CALCOLO SPINTE DOVUTE A MNT
    Public SigmaT_v1_D1() As Single
    Public SigmaT_v2_D1() As Single
    Public Sig_eff_ka1_D1() As Single
    Public Sig_eff_SisUp1_D1() As Single
    Public Sig_eff_SisDw1_D1() As Single
    Public Sig_eff_ka2_D1() As Single
    Public Sig_eff_SisUp2_D1() As Single
    Public Sig_eff_SisDw2_D1() As Single
    Public RIB_Sig_eff_SisUp1_D1() As Single
    Public RIB_Sig_eff_SisDw1_D1() As Single
    Public RIB_Sig_eff_SisUp2_D1() As Single
    Public RIB_Sig_eff_SisDw2_D1() As Single
    Public Sig_eff_ko1_D1() As Single
    Public Sig_eff_ko2_D1() As Single
    Public Delta_Sig_eff_SisUp_ko_D1() As Single
    Public Delta_Sig_eff_SisDw_ko_D1() As Single
    Public SigmaTA_v1_D1() As Single
    Public SigmaTA_v2_D1() As Single
    Public Sig_effA_kp1_D1() As Single
    Public Sig_effA_SisUp1_D1() As Single
    Public Sig_effA_SisDw1_D1() As Single
    Public Sig_effA_kp2_D1() As Single
    Public Sig_effA_SisUp2_D1() As Single
    Public Sig_effA_SisDw2_D1() As Single
    Public RIB_Sig_effA_SisUp1_D1() As Single
    Public RIB_Sig_effA_SisDw1_D1() As Single
    Public RIB_Sig_effA_SisUp2_D1() As Single
    Public RIB_Sig_effA_SisDw2_D1() As Single
    Public Sig_effA_ko1_D1() As Single
    Public Sig_effA_ko2_D1() As Single
    Public Delta_Sig_effA_SisUp_ko_D1() As Single
    Public Delta_Sig_effA_SisDw_ko_D1() As Single

    Public Sig_q_ka_D1() As Single
    Public Sig_q_SisUp_D1() As Single
    Public Sig_q_SisDw_D1() As Single
    Public RIB_Sig_q_SisUp_D1() As Single
    Public RIB_Sig_q_SisDw_D1() As Single
    Public Sig_q_ko_D1() As Single
    Public Delta_Sig_q_ko_SisUp_D1() As Single
    Public Delta_Sig_q_ko_SisDw_D1() As Single
    Public Sig_qV_kp_D1() As Single
    Public Sig_qV_SisUp_D1() As Single
    Public Sig_qV_SisDw_D1() As Single
    Public RIB_Sig_qV_SisUp_D1() As Single
    Public RIB_Sig_qV_SisDw_D1() As Single
    Public Sig_qV_ko_D1() As Single
    Public Delta_Sig_qV_ko_SisUp_D1() As Single
    Public Delta_Sig_qV_ko_SisDw_D1() As Single

    ''' <summary>
    ''' The _D2 stress block repeats every name of the _D1 block above with the suffix changed.
    ''' </summary>
    Public SigmaT_v1_D2() As Single
    Public SigmaT_v2_D2() As Single
    Public Sig_eff_ka1_D2() As Single
    Public Sig_eff_SisUp1_D2() As Single
    Public Sig_eff_SisDw1_D2() As Single
    Public Sig_eff_ka2_D2() As Single
    Public Sig_eff_SisUp2_D2() As Single
    Public Sig_eff_SisDw2_D2() As Single
    Public RIB_Sig_eff_SisUp1_D2() As Single
    Public RIB_Sig_eff_SisDw1_D2() As Single
    Public RIB_Sig_eff_SisUp2_D2() As Single
    Public RIB_Sig_eff_SisDw2_D2() As Single
    Public Sig_eff_ko1_D2() As Single
    Public Sig_eff_ko2_D2() As Single
    Public Delta_Sig_eff_SisUp_ko_D2() As Single
    Public Delta_Sig_eff_SisDw_ko_D2() As Single

    ''' <summary>
    ''' The RIB_Delta_ arrays here and the three further RIB_Delta_ pairs below exist only in the
    ''' _D2 set; the _D1 block has the plain Delta_ arrays but none with a RIB_ prefix.
    ''' </summary>
    Public RIB_Delta_Sig_eff_SisUp_ko_D2() As Single
    Public RIB_Delta_Sig_eff_SisDw_ko_D2() As Single
    Public SigmaTA_v1_D2() As Single
    Public SigmaTA_v2_D2() As Single
    Public Sig_effA_kp1_D2() As Single
    Public Sig_effA_SisUp1_D2() As Single
    Public Sig_effA_SisDw1_D2() As Single
    Public Sig_effA_kp2_D2() As Single
    Public Sig_effA_SisUp2_D2() As Single
    Public Sig_effA_SisDw2_D2() As Single
    Public RIB_Sig_effA_SisUp1_D2() As Single
    Public RIB_Sig_effA_SisDw1_D2() As Single
    Public RIB_Sig_effA_SisUp2_D2() As Single
    Public RIB_Sig_effA_SisDw2_D2() As Single
    Public Sig_effA_ko1_D2() As Single
    Public Sig_effA_ko2_D2() As Single
    Public Delta_Sig_effA_SisUp_ko_D2() As Single
    Public Delta_Sig_effA_SisDw_ko_D2() As Single

    Public RIB_Delta_Sig_effA_SisUp_ko_D2() As Single
    Public RIB_Delta_Sig_effA_SisDw_ko_D2() As Single
    Public Sig_q_ka_D2() As Single
    Public Sig_q_SisUp_D2() As Single
    Public Sig_q_SisDw_D2() As Single
    Public RIB_Sig_q_SisUp_D2() As Single
    Public RIB_Sig_q_SisDw_D2() As Single
    Public Sig_q_ko_D2() As Single
    Public Delta_Sig_q_ko_SisUp_D2() As Single
    Public Delta_Sig_q_ko_SisDw_D2() As Single
    Public RIB_Delta_Sig_q_ko_SisUp_D2() As Single
    Public RIB_Delta_Sig_q_ko_SisDw_D2() As Single
    Public Sig_qV_kp_D2() As Single
    Public Sig_qV_SisUp_D2() As Single
    Public Sig_qV_SisDw_D2() As Single
    Public RIB_Sig_qV_SisUp_D2() As Single
    Public RIB_Sig_qV_SisDw_D2() As Single
    Public Sig_qV_ko_D2() As Single
    Public Delta_Sig_qV_ko_SisUp_D2() As Single
    Public Delta_Sig_qV_ko_SisDw_D2() As Single
    Public RIB_Delta_Sig_qV_ko_SisUp_D2() As Single
    Public RIB_Delta_Sig_qV_ko_SisDw_D2() As Single

    ''' <summary>
    ''' A String and an Integer count declared together; the String is Nothing and the count 0 until
    ''' assigned.
    ''' </summary>
    Public Scritta_Dettagli As String
    Public Nro_righe_scritta As Integer

    '""" NUOVO AGGIORNAMENTO SUI RISULTATI 20141219
    Public N_Comb As Integer
    ''' <summary>
    ''' Comb_Description and NC_Descrizioni are one-dimensional String arrays, each paired with its
    ''' own Integer count; nothing here enforces that an array length and its count agree.
    ''' </summary>
    Public Comb_Description() As String
    Public N_Comb_Totali As Integer
    Public NC_Descrizioni() As String

    ''' <summary>
    ''' The Stat, Sism and RIB_ Sism families are two-dimensional Single arrays with the same name
    ''' stems (ris1, ris2, FT, FX, FY, Px, Py); only the static family also has y_Sigma_0.
    ''' </summary>
    Public Sigma_Stat_ris1(,) As Single
    Public Sigma_Stat_ris2(,) As Single
    Public y_Sigma_0(,) As Single
    Public S_Stat_FT(,) As Single
    Public S_Stat_FX(,) As Single
    Public S_Stat_FY(,) As Single
    Public S_Stat_Px(,) As Single
    Public S_Stat_Py(,) As Single
    Public Sigma_Sism_ris1(,) As Single
    Public Sigma_Sism_ris2(,) As Single
    Public S_Sism_FT(,) As Single
    Public S_Sism_FX(,) As Single
    Public S_Sism_FY(,) As Single
    Public S_Sism_Px(,) As Single
    Public S_Sism_Py(,) As Single
    Public RIB_Sigma_Sism_ris1(,) As Single
    Public RIB_Sigma_Sism_ris2(,) As Single
    Public RIB_S_Sism_FT(,) As Single
    Public RIB_S_Sism_FX(,) As Single
    Public RIB_S_Sism_FY(,) As Single
    Public RIB_S_Sism_Px(,) As Single
    Public RIB_S_Sism_Py(,) As Single
    Public SpintaMAX As Single
    Public PressioneMAX As Single
    Public Momento_MAX As Single
    Public Normale_MAX As Single
    Public Taglio_MAX As Single

    ''' <summary>
    ''' Same pattern for the V and VR families; y_SigmaV_0 and y_SigmaVR_0 exist for the static case
    ''' only.
    ''' </summary>
    Public SigmaV_Stat_ris1(,) As Single
    Public SigmaV_Stat_ris2(,) As Single
    Public y_SigmaV_0(,) As Single
    Public SigmaVR_Stat_ris1(,) As Single
    Public SigmaVR_Stat_ris2(,) As Single
    Public y_SigmaVR_0(,) As Single
    Public SV_Stat_FT(,) As Single
    Public SV_Stat_FX(,) As Single
    Public SV_Stat_FY(,) As Single
    Public SV_Stat_Px(,) As Single
    Public SV_Stat_Py(,) As Single

    Public SigmaV_Sism_ris1(,) As Single
    Public SigmaV_Sism_ris2(,) As Single
    Public SigmaVR_Sism_ris1(,) As Single
    Public SigmaVR_Sism_ris2(,) As Single
    Public SV_Sism_FT(,) As Single
    Public SV_Sism_FX(,) As Single
    Public SV_Sism_FY(,) As Single
    Public SV_Sism_Px(,) As Single
    Public SV_Sism_Py(,) As Single
    Public RIB_SigmaV_Sism_ris1(,) As Single
    Public RIB_SigmaV_Sism_ris2(,) As Single
    Public RIB_SigmaVR_Sism_ris1(,) As Single
    Public RIB_SigmaVR_Sism_ris2(,) As Single
    Public RIB_SV_Sism_FT(,) As Single
    Public RIB_SV_Sism_FX(,) As Single
    Public RIB_SV_Sism_FY(,) As Single
    Public RIB_SV_Sism_Px(,) As Single
    Public RIB_SV_Sism_Py(,) As Single
    Public SpintaMAX_VALLE As Single
    Public PressioneMAX_VALLE As Single
    ''' <summary>
    ''' Sig_W and SW_ arrays, with their RIB_ twins, are two-dimensional Single arrays.
    ''' </summary>
    Public Sig_W1_Stat(,) As Single
    Public Sig_W2_Stat(,) As Single
    Public Sig_W1_Din(,) As Single
    Public Sig_W2_Din(,) As Single
    Public SW_Tot(,) As Single
    Public SW_FX(,) As Single
    Public SW_FY(,) As Single
    Public SW_Px(,) As Single
    Public SW_Py(,) As Single

    Public RIB_Sig_W1_Stat(,) As Single
    Public RIB_Sig_W2_Stat(,) As Single
    Public RIB_Sig_W1_Din(,) As Single
    Public RIB_Sig_W2_Din(,) As Single
    Public RIB_SW_Tot(,) As Single
    Public RIB_SW_FX(,) As Single
    Public RIB_SW_FY(,) As Single
    Public RIB_SW_Px(,) As Single
    Public RIB_SW_Py(,) As Single

    ''' <summary>
    ''' The SigV_W and SWV_ arrays and their RIB_ twins are one-dimensional, unlike the
    ''' two-dimensional Sig_W and SW_ arrays above, so they hold one value per index.
    ''' </summary>
    Public SigV_W1_Stat() As Single
    Public SigV_W2_Stat() As Single
    Public SigV_W1_Din() As Single
    Public SigV_W2_Din() As Single
    Public SWV_Tot() As Single
    Public SWV_FX() As Single
    Public SWV_FY() As Single
    Public SWV_Px() As Single
    Public SWV_Py() As Single

    Public RIB_SigV_W1_Stat() As Single
    Public RIB_SigV_W2_Stat() As Single
    Public RIB_SigV_W1_Din() As Single
    Public RIB_SigV_W2_Din() As Single
    Public RIB_SWV_Tot() As Single
    Public RIB_SWV_FX() As Single
    Public RIB_SWV_FY() As Single
    Public RIB_SWV_Px() As Single
    Public RIB_SWV_Py() As Single

    ''' <summary>
    ''' Seven parallel one-dimensional Single arrays; each starts as Nothing until sized.
    ''' </summary>
    Public RISULTANTE() As Single
    Public RISULTANTE_V() As Single
    Public RISULTANTE_H() As Single
    Public X_RISULTANTE() As Single
    Public Y_RISULTANTE() As Single
    Public MOM_RIBALTANTE() As Single
    Public MOM_STABILIZZANTE() As Single

    'SPINTE DEL TERRENO A VALLE
    Public SigmaT_Valle() As Single
    Public SigmaT_Monte() As Single
    Public X_SigmaT_Valle() As Single
    Public X_SigmaT_Monte() As Single

    ''' <summary>
    ''' Sciv, Rib and Cap each have Azione_, Resistenza_, Fatt_sic_ and GammaR_ arrays; only Sciv
    ''' and Rib also have a pair of arrays without the Tir part.
    ''' </summary>
    Public Azione_Sciv() As Single
    Public Resistenza_Sciv() As Single
    Public Fatt_sic_Sciv() As Single
    Public GammaR_Sciv() As Single
    Public Azione_Sciv_Senza_Tir() As Single
    Public Res_Sciv_Senza_Tir() As Single

    Public Azione_Rib() As Single
    Public Resistenza_Rib() As Single
    Public Fatt_sic_Rib() As Single
    Public GammaR_Rib() As Single
    Public Mrib_Senza_Tir() As Single
    Public Mstab_Senza_Tir() As Single

    Public Azione_Cap() As Single
    Public Resistenza_Cap() As Single
    Public Fatt_sic_Cap() As Single
    Public GammaR_Cap() As Single

    ''' <summary>
    ''' Pali results come as Valle and Monte pairs for azione, resistenza and Fatt_sic, plus one
    ''' Momento_Resitente_Pali array.
    ''' </summary>
    Public Azione_su_Pali_Valle() As Single
    Public Azione_su_Pali_Monte() As Single
    Public Resistenza_Pali_Valle() As Single
    Public Resistenza_Pali_Monte() As Single
    Public Fatt_sic_Pali_Valle() As Single
    Public Fatt_sic_Pali_Monte() As Single
    Public Momento_Resitente_Pali() As Single

    Public TIRO_Tirante() As Single
    Public TIRO_H() As Single
    Public TIRO_V() As Single
    Public Azione_su_Tiranti() As Single
    Public Resistenza_Tiranti() As Single
    Public Fatt_sic_Tirante() As Single
    Public Forza_Resitente_Tiranti() As Single
    Public Momento_Resitente_Tiranti() As Single

    '"" PARAMETRI SOLLECITANTI NELLE SEZIONI
    Public N_Sezioni_Max As Integer  ' numero massimo di sezioni per conci e barre di tiranti considerate
    Public N_Tot_Sezioni As Integer  ' numero di sezioni totali per conci e barre di tiranti considerate
    ''' <summary>
    ''' Y_Sez, X1_Sez and X2_Sez are one-dimensional, and the _Sez arrays a few lines down are
    ''' two-dimensional; the Max/Min arrays below them are one-dimensional again.
    ''' </summary>
    Public Y_Sez() As Single
    Public X1_Sez() As Single
    Public X2_Sez() As Single
    Public N_Sez_Spiccato As Integer
    Public N_Sez_Tirante As Integer
    Public M_Singola() As Single
    Public N_Singola() As Single
    Public T_Singola() As Single
    Public MRib_Sez(,) As Single
    Public MStab_Sez(,) As Single
    Public N_Sez(,) As Single
    Public Ecc_Sez(,) As Single
    Public MOM_Sez(,) As Single
    Public TGL_Sez(,) As Single
    Public MOM_Elev_Max() As Single
    Public MOM_Elev_Min() As Single
    Public NRM_Elev_Max() As Single
    Public NRM_Elev_Min() As Single
    Public TGL_Elev_Max() As Single
    Public TGL_Elev_Min() As Single
    ''' <summary>
    ''' The Post section block pairs an Integer maximum with a count, then one-dimensional geometry
    ''' arrays and two-dimensional force and result arrays.
    ''' </summary>
    Public N_Sez_Post_Max As Integer
    Public N_Sezioni_Post As Integer
    Public X_Sez_Post() As Single
    Public Y1_Sez_Post() As Single
    Public Y2_Sez_Post() As Single
    Public Area_Fond_Post() As Single
    Public Peso_Fond_Post() As Single
    Public Xg_Fond_Post() As Single
    Public Yg_Fond_Post() As Single
    ''' <summary>
    ''' x_AT and y_AT are three-dimensional while Area_AT, Peso_AT, Xg_AT and Yg_AT are
    ''' two-dimensional, one rank fewer; Nmax_pti_AT is a bound that starts at 0.
    ''' </summary>
    Public Nr_AT() As Integer
    Public Nr_strato_AT(,) As Integer
    Public Nr_pti_AT(,) As Integer
    Public Nmax_pti_AT As Integer
    Public x_AT(,,) As Single
    Public y_AT(,,) As Single
    Public Area_AT(,) As Single
    Public Peso_AT(,) As Single
    Public Xg_AT(,) As Single
    Public Yg_AT(,) As Single
    Public T_sez00 As Single
    Public N_sez00 As Single
    Public NW_idrost_sez00 As Single
    Public NW_Idrodin_sez00 As Single
    Public PRT_V(,) As Single
    Public PRT_H(,) As Single
    Public PX_RTV(,) As Single
    Public PRP_V(,) As Single
    Public PRP_H(,) As Single
    Public PRP_VV(,) As Single
    Public PRP_HV(,) As Single
    Public PRW_V(,) As Single
    Public PX_RW(,) As Single
    Public MOM_Sez_Post(,) As Single
    Public NRM_Sez_Post(,) As Single
    Public TGL_Sez_Post(,) As Single
    Public MOM_Post_Max() As Single
    Public MOM_Post_Min() As Single
    Public NRM_Post_Max() As Single
    Public NRM_Post_Min() As Single
    Public TGL_Post_Max() As Single
    Public TGL_Post_Min() As Single
    ''' <summary>
    ''' Mirrors the Post block: ART_, AX_, ARP_ and ARW_ correspond to PRT_, PX_, PRP_ and PRW_; the
    ''' Nr_AT family has no Ant counterpart.
    ''' </summary>
    Public N_Sez_Ant_Max As Integer
    Public N_Sezioni_Ant As Integer
    Public X_Sez_Ant() As Single
    Public Y1_Sez_Ant() As Single
    Public Y2_Sez_Ant() As Single
    Public Area_Fond_Ant() As Single
    Public Peso_Fond_Ant() As Single
    Public Xg_Fond_Ant() As Single
    Public Yg_Fond_Ant() As Single
    Public ART_V(,) As Single
    Public ART_H(,) As Single
    Public AX_RTV(,) As Single
    Public ARP_V(,) As Single
    Public ARP_H(,) As Single
    Public ARP_VV(,) As Single
    Public ARP_HV(,) As Single
    Public ARW_V(,) As Single
    Public AX_RW(,) As Single
    Public MOM_Sez_Ant(,) As Single
    Public NRM_Sez_Ant(,) As Single
    Public TGL_Sez_Ant(,) As Single
    Public MOM_Ant_Max() As Single
    Public MOM_Ant_Min() As Single
    Public NRM_Ant_Max() As Single
    Public NRM_Ant_Min() As Single
    Public TGL_Ant_Max() As Single
    Public TGL_Ant_Min() As Single
    '""" GRIGLIA DEI CENTRI
    Public Nro_Tot_Centri As Integer
    ''' <summary>
    ''' PointF structures start at (0, 0), so these three points sit at the origin until assigned.
    ''' </summary>
    Public Origine_Maglia As PointF
    Public Punto_Base_1 As PointF
    Public Punto_Base_2 As PointF
    Public NMax_Centri_X As Integer
    Public NMax_Centri_Y As Integer
    ''' <summary>
    ''' Two-dimensional Boolean array; once sized, every cell starts False until set.
    ''' </summary>
    Public Centro_Valido(,) As Boolean
    Public X_Centro(,) As Single
    Public Y_Centro(,) As Single
    Public R_Centro(,) As Single
    Public XA_Centro(,) As Single
    Public YA_Centro(,) As Single
    Public XB_Centro(,) As Single
    Public YB_Centro(,) As Single

    '""" PARAMETRI GEOMETRICI DEI CONCI
    Public Nro_Max_CONCI As Integer
    ''' <summary>
    ''' NCONCI is two-dimensional Integer, while XCONCI, Y1CONCI, Y2CONCI and Uc have three
    ''' dimensions; the falda arrays are two-dimensional, Boolean or Single.
    ''' </summary>
    Public NCONCI(,) As Integer
    Public XCONCI(,,) As Single
    Public Y1CONCI(,,) As Single
    Public Y2CONCI(,,) As Single
    Public interseca_falda(,) As Boolean
    Public interseca_falda_valle(,) As Boolean
    Public due_intersezioni_falda(,) As Boolean
    Public X1_falda(,) As Single
    Public X2_falda(,) As Single
    Public Uc(,,) As Single

    '""" PARAMETRI GEOMETRICI DEI SINGOLI TRATTI DI OGNI CONCIO
    Public Inters_Strato(,,) As PointF

    ''' <summary>
    ''' Each four-dimensional array needs the product of all four sizes: for example bounds 14, 14,
    ''' 40 and 10 give 15 × 15 × 41 × 11 = 101,475 cells, about 0.4 MB per Single array, and nine
    ''' arrays here have four dimensions.
    ''' </summary>
    Public Nro_Max_Tratti As Integer
    Public Ntratti_Concio(,,) As Integer
    Public Y1i_Tratto(,,,) As Single
    Public Y1s_Tratto(,,,) As Single
    Public Y2i_Tratto(,,,) As Single
    Public Y2s_Tratto(,,,) As Single
    Public XG_Tratto(,,,) As Single
    Public YG_Tratto(,,,) As Single
    Public Area_Tratto(,,,) As Single
    Public N_Strato_Tratto(,,,) As Integer
    Public Peso_Tratto(,,,) As Single

    Public Inters_Strato_Ant(,,) As PointF

    ''' <summary>
    ''' The NTC08_ and NTC18_ values are separate Singles from Fs_Gstab; all three start at 0.0.
    ''' </summary>
    Public NTC08_Fs_Gstab As Single 'coefficiente di sicurezza RICHIESTO
    Public NTC18_Fs_Gstab As Single 'coefficiente di sicurezza RICHIESTO
    Public Fs_Gstab As Single
    Public N_Iterazione As Integer
    ''' <summary>
    ''' Fellenius and Bishop store MSTAB_ and MRIB_ three-dimensional arrays, Janbu stores FSTAB_
    ''' and FSCIV_; each method also has i_c_min_, j_c_min_ and FsMin_ arrays, and only Bishop and
    ''' Janbu have an Fs_tmp_ array.
    ''' </summary>
    Public MSTAB_Fellenius(,,) As Single
    Public MRIB_Fellenius(,,) As Single
    Public FS_Fellenius(,,) As Single
    Public i_c_min_fellenius() As Integer
    Public j_c_min_fellenius() As Integer
    Public FsMin_Fellenius() As Single

    Public MSTAB_Bishop(,,) As Single
    Public MRIB_Bishop(,,) As Single
    Public FS_Bishop(,,) As Single
    Public i_c_min_bishop() As Integer
    Public j_c_min_bishop() As Integer
    Public FsMin_Bishop() As Single
    Public Fs_tmp_Bishop(,,) As Single

    Public FSTAB_Janbu(,,) As Single
    Public FSCIV_Janbu(,,) As Single
    Public FS_Janbu(,,) As Single
    Public i_c_min_janbu() As Integer
    Public j_c_min_janbu() As Integer
    Public FsMin_Janbu() As Single
    Public Fs_tmp_Janbu(,,) As Single

    ''' <summary>
    ''' The three method flags are Boolean with no initializer, so they all start False.
    ''' </summary>
    Public Vedi_Fellenius As Boolean
    Public Vedi_Bishop As Boolean
    Public Vedi_Janbu As Boolean
    ''' <summary>
    ''' Q_Conci and P_Muro are four-dimensional, and Q1_Muro and Q2_Muro three-dimensional.
    ''' </summary>
    Public Q_Conci(,,,) As Single ' forza totale agente sulla base del concio
    Public P_Muro(,,,) As Single
    Public Q1_Muro(,,) As Single
    Public Q2_Muro(,,) As Single
    ''' <summary>
    ''' Four Mrib_ and four Mstab_ scalars each sit beside a _Somma field; as single shared scalars,
    ''' every new assignment overwrites the previous value for all readers.
    ''' </summary>
    Public Mrib_1 As Single
    Public Mrib_2 As Single
    Public Mrib_3 As Single
    Public Mrib_4 As Single
    Public Mrib_Somma As Single

    Public Mstab_1 As Single
    Public Mstab_2 As Single
    Public Mstab_3 As Single
    Public Mstab_4 As Single
    Public Mstab_Somma As Single

End Module
