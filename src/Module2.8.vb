' Computes the world-coordinate drawing limits of the wall, soil layers, water level and applied
' loads, then maps those limits onto a picture box of given pixel size with one shared scale on
' both axes. Calcola_Limiti fills xmin/xmax/ymin/ymax; Ottimizza pads them and sets
' XminZoom..YmaxZoom and scX/scY; Zoomma narrows that window using the pixel rectangle xp1..yp2
' and the scale already in effect. Mostra_File_Help opens a file from the install directory
' through the command shell.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Module2
	Sub Calcola_Limiti()

        Dim istr, i As Integer
        Dim k, xo, yo, xf1 As Single

        xmin = X_Minimo_Muro
        xmax = X_Massimo_Muro
        ymin = Y_Minimo_Muro
        ymax = Y_Massimo_Muro

        'Calcolo limiti del contorno del muro e terreno
        '--------------------------------------------------

        Ht_tot = 0
        For istr = 1 To Numstrati
            Ht_tot = Ht_tot + H_Strato(istr)
        Next
        ' Height reached one wall width away along the slope of the last layer, with its angle
        ' converted from degrees; the left limit below is widened by the same width.
        yo = Ht_tot + (X_Massimo_Muro - X_Minimo_Muro) * Math.Tan(Alpha_Strato(Numstrati) * 3.141592653589793 / 180)
        xo = X_Massimo_Muro + (X_Massimo_Muro - X_Minimo_Muro)
        If xo > xmax Then xmax = xo
        If yo > ymax Then ymax = yo
        xmin = xmin - (X_Massimo_Muro - X_Minimo_Muro)

        If Hw > ymax Then ymax = Hw
        xf1 = (X(1, 2) - X(1, 1)) / 2   ' passo nodale in ascissa
        ' Only a negative Hw no deeper than half of X(1,2)-X(1,1) pulls ymin down, and by that
        ' half-difference rather than by Hw itself.
        If Hw < 0 And Math.Abs(Hw) <= xf1 Then
            If -xf1 < ymin Then
                ymin = -xf1
            End If
        End If
        'verifica se c'è una forza sul percorso
        '----------------------------------------
        Forza_Max = 0
        If Num_FX > 0 Then
            For i = 1 To Num_FX
                If y_FX(i) > ymax Then ymax = y_FX(i)
                If y_FX(i) < ymin Then ymin = y_FX(i)
                If Math.Abs(FX(i)) > Forza_Max Then Forza_Max = Math.Abs(FX(i))
            Next
        End If
        If Num_FY > 0 Then
            For i = 1 To Num_FY
                If x_FY(i) > xmax Then xmax = x_FY(i)
                If x_FY(i) < xmin Then xmin = x_FY(i)
                If Math.Abs(FY(i)) > Forza_Max Then Forza_Max = Math.Abs(FY(i))
            Next
        End If
        If Num_Ce > 0 Then
            Ce_max = 0
            For i = 1 To Num_Ce
                If x_Ce(i) > xmax Then xmax = x_Ce(i)
                If x_Ce(i) < xmin Then xmin = x_Ce(i)
                If y_Ce(i) > ymax Then ymax = y_Ce(i)
                If y_Ce(i) < ymin Then ymin = y_Ce(i)
                If Math.Abs(Ce(i)) > Ce_max Then Ce_max = Math.Abs(Ce(i))
            Next
        End If

        Calcola_Estremi_Strati()
        If Modalita_Gstab Then
            ' Far corner of the grid of centres: origin plus (count-1) steps, so bounds cover
            ' every centre.
            xo = Origine_Maglia.X + (Nro_Centri_X - 1) * Passo
            yo = Origine_Maglia.Y + (Nro_Centri_Y - 1) * Passo
            If xo > xmax Then xmax = xo
            If yo > ymax Then ymax = yo
            ' Runs a second time so it works with limits that now include that grid.
            Calcola_Estremi_Strati()
            CALCOLA_SUPERFICI_SCIVOLAMENTO()
        End If

        ' 20% of the smaller extent, e.g. x span 20 and y span 8 give k = 1.6.
        k = (xmax - xmin) * 0.2
        If (ymax - ymin) < (xmax - xmin) Then
            k = (ymax - ymin) * 0.2
        End If
        ymin = ymin - k

    End Sub

	Sub Ottimizza(ByVal pbW As Integer, ByVal pbH As Integer)
		
		XmaxZoom = xmax + (xmax - xmin) / 10
		YmaxZoom = ymax + (ymax - ymin) / 5
		XminZoom = xmin - (xmax - xmin) / 10
		YminZoom = ymin - (ymax - ymin) / 10
		' Pads x by 10% each side, y by 20% top and 10% bottom, then widens the narrower axis
		' about its centre to the box ratio. E.g. bounds 0..10 by 0..5 in 400x200 give x -1..11
		' and y -0.5..6; 6.5*2 = 13 > 12, so x becomes -1.5..11.5 and scX = 400/13.
		If (XmaxZoom - XminZoom) > ((YmaxZoom - YminZoom) * pbW) / pbH Then
			Dim yMinNuovo As Single = (YmaxZoom + YminZoom) / 2 - ((XmaxZoom - XminZoom) / 2 * pbH) / pbW
			Dim yMaxNuovo As Single = (YmaxZoom + YminZoom) / 2 + ((XmaxZoom - XminZoom) / 2 * pbH) / pbW
			YminZoom = yMinNuovo
			YmaxZoom = yMaxNuovo
		Else
			Dim xMinNuovo As Single = (XmaxZoom + XminZoom) / 2 - ((YmaxZoom - YminZoom) / 2 * pbW) / pbH
			Dim xMaxNuovo As Single = (XmaxZoom + XminZoom) / 2 + ((YmaxZoom - YminZoom) / 2 * pbW) / pbH
			XminZoom = xMinNuovo
			XmaxZoom = xMaxNuovo
		End If
		' A zero width would divide by zero, so the scale falls back to 1.
		If (XmaxZoom - XminZoom) = 0 Then
			scX = 1
		Else
			scX = pbW / (XmaxZoom - XminZoom)
		End If
		scY = scX
	End Sub
    Sub Zoomma(ByVal pbW As Integer, ByVal pbH As Integer)
        Dim xMinNuovo As Single
        Dim xMaxNuovo As Single
        Dim yMinNuovo As Single
        Dim yMaxNuovo As Single

        ' Pixel offsets are turned into world units with the current scX/scY, so this must happen
        ' before the scale is recomputed below.
        xMaxNuovo = xp2 / scX + XminZoom
        xMinNuovo = xp1 / scX + XminZoom
        yMaxNuovo = yp2 / scY + YminZoom
        yMinNuovo = yp1 / scY + YminZoom

        XmaxZoom = xMaxNuovo
        XminZoom = xMinNuovo
        YmaxZoom = yMaxNuovo
        YminZoom = yMinNuovo
        If (XmaxZoom - XminZoom) > ((YmaxZoom - YminZoom) * pbW) / pbH Then
            yMinNuovo = (YmaxZoom + YminZoom) / 2 - ((XmaxZoom - XminZoom) / 2 * pbH) / pbW
            yMaxNuovo = (YmaxZoom + YminZoom) / 2 + ((XmaxZoom - XminZoom) / 2 * pbH) / pbW
            YminZoom = yMinNuovo
            YmaxZoom = yMaxNuovo
        Else
            xMinNuovo = (XmaxZoom + XminZoom) / 2 - ((YmaxZoom - YminZoom) / 2 * pbW) / pbH
            xMaxNuovo = (XmaxZoom + XminZoom) / 2 + ((YmaxZoom - YminZoom) / 2 * pbW) / pbH
            XminZoom = xMinNuovo
            XmaxZoom = xMaxNuovo
        End If

        scX = pbW / (XmaxZoom - XminZoom)
        scY = scX

    End Sub


    Sub Mostra_File_Help(ByVal NomeFile As String)
        Dim Percorso As String
        Dim Cmd As String
        Dim ReturnValue As Integer

        Percorso = Directory_Installazione & "\" & NomeFile
        ' Doubled quotes give cmd /c ""path"", so cmd strips the outer pair and a path with spaces
        ' stays one argument.
        Cmd = "cmd.exe /c """"" & Percorso & """"""

        ' With Wait False Shell returns without waiting, so the timeout has no effect.
        ReturnValue = Shell(Cmd, AppWinStyle.MinimizedFocus, False, 20000)
    End Sub

End Module
