' Builds and returns the plain-text report of the resisting moment for one slip circle, selected
' by i and j, under load combination NC, using the Fellenius slice method. The report runs in a
' fixed order: the load carried by the slices under the wall foundation, a per-slice table of
' friction and cohesion resistance, external forces and couples, foundation piles, tie-backs, and
' finally the total with the safety-factor check. Every input comes from module-level arrays and
' settings. The function writes back Mstab_1 to Mstab_4 and Rd_Taglio_Palo_Valle, and reads
' FsMin_Fellenius(NC), which must already hold the factor for this combination.
Option Strict Off
Option Explicit On
Partial Module Module4_Dettagli
	
	''' <summary>
	''' i and j index the circle in the centre-grid and slice arrays (X_Centro, Y_Centro, R_Centro,
	''' XCONCI and so on), and NC picks the combination. Combinations 1 to 3 run without seismic
	''' terms, while 4 to 7 apply kv and kh. Each numeric cell is formatted, padded on the left to a
	''' fixed width, and then has its decimal separator overwritten with a dot, so the columns read
	''' the same under any regional number format.
	''' </summary>
	Public Function Scrivi_MSTAB_FELLENIUS(ByVal i As Integer, ByVal j As Integer, ByVal NC As Integer) As String
		
		'VERIFICA GLOBALE
		'2)METODO DI FELLENIUS O METODO DEI CONCI
		
		Dim Riga, Messaggio As String
		Dim Num_Varie, N_Varie As Integer
		' Kv and Kh are local copies of the seismic coefficients, adjusted per combination below;
		' Teta is kept in radians.
		Dim Kv, Kh, Teta As Single
		Dim Dx, Dy, DL, Alpha As Single
		Dim N_Strato As Integer
		' Peso is reused: first as the printed total load on the foundation, then as the load
		' spread over the slices under it. Forza is a scratch value for each single contribution.
		Dim Fi1, Co1, W, Q, B, Peso, Normale, U As Single
		Dim Xdx, Ydx As Single
		Dim Forza, Forza_H As Single
		' Mstab holds the moment of one row and Sum_Mstab the running total of the current table.
		' SMst is the grand total of the four partial moments.
		Dim Mstab, Sum_Mstab, SMst As Single
		Dim Mstab_Conci, Mstab_Forze, Mstab_Pali, Mstab_Tiranti As Single
		Dim Coeff, Gamma_RTR, Rpd As Single
		Dim X_Inizio_Sovra, X_Fine_Muro, Qv As Single
		Dim Gamma_R, Rd_Tir, Sin_At, Cos_At As Single

		' The seismic coefficients come from the shared kV_GSTAB and kH_GSTAB and are cleared for
		' combinations 1 to 3, so every later (1 + Kv) factor equals 1 there.
		Kv = kV_GSTAB
		Kh = kH_GSTAB
		If NC < 4 Then
			Kv = 0
			Kh = 0
		End If
		' Combinations 4 and 6 take kv with the opposite sign. With kV_GSTAB = 0.05, weights are
		' scaled by 0.95 in NC 4 and 6 and by 1.05 in NC 5 and 7.
		If NC = 4 Or NC = 6 Then Kv = -Kv
		Messaggio = ""
		Messaggio &= vbCrLf
		Messaggio &= vbCrLf
		Messaggio &= vbCrLf
		Messaggio &= vbCrLf
		Messaggio &= "CALCOLO MOMENTO RESISTENTE" & vbCrLf
		Messaggio &= "=====================================================================" & vbCrLf
		Messaggio &= vbCrLf
		Messaggio &= vbCrLf
		Messaggio &= "CARICO AGENTE SUI CONCI SOTTO FONDAZIONE MURO" & vbCrLf
		Messaggio &= "----------------------------------------------------" & vbCrLf
		Messaggio &= vbCrLf
		Messaggio &= "Componente di carico         Valore   +- kv    Azione" & vbCrLf
		Messaggio &= "-----------------------------------------------------" & vbCrLf
		' Forza accumulates the total vertical action on the foundation for this first table. Each
		' row shows the base value, the kv used and the value times (1 + Kv).
		Forza = 0

		' There is one row per wall material, read from P_Muro for this circle and combination.
		For Num_Varie = 1 To Nummat
			Riga = "Muro:           Mat. n." & Format(Num_Varie, "00")
			Messaggio &= Riga
			Riga = Format(P_Muro(i, j, Num_Varie, NC), "######0.00")
			' The value is padded to 10 characters, and then its third character from the end,
			' which is the separator of a two-decimal number, is overwritten with a dot, so 12,50
			' becomes 12.50. The same pattern recurs for every numeric cell below, with the
			' position shifted for the four- and three-decimal patterns.
			If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Messaggio &= Riga
			Riga = Format(Kv, "##0.0000")
			' The kv column is forced to zero for combinations 1 to 3, and combinations 5 and 7
			' use a pattern carrying a plus sign. Overwriting the fifth character from the end
			' targets the separator of the four-decimal number: " +0,0500" becomes " +0.0500".
			If NC < 4 Then Riga = Format(0#, "##0.0000")
			If NC = 4 Or NC = 6 Then Riga = Format(Kv, "##0.0000")
			If NC = 5 Or NC = 7 Then Riga = Format(Kv, "#+0.0000")
			If Len(Riga) < 8 Then Riga = StrDup(8 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 4, 1) = "."
			Messaggio &= Riga
			Riga = Format(P_Muro(i, j, Num_Varie, NC) * (1 + Kv), "######0.00")
			If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Messaggio &= Riga
			Messaggio &= vbCrLf
			Forza += P_Muro(i, j, Num_Varie, NC) * (1 + Kv)
		Next

		' Soil masses resting on the wall (Massa_Terreno) are added in the same way, each scaled
		' by (1 + Kv).
		For Num_Varie = 1 To Num_Aree_Terreno
			Riga = "Terr. su muro:  Area n." & Format(Num_Varie, "00")
			Messaggio &= Riga
			Riga = Format(Massa_Terreno(Num_Varie), "######0.00")
			If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Messaggio &= Riga
			Riga = Format(Kv, "##0.0000")
			If NC < 4 Then Riga = Format(0#, "##0.0000")
			If NC = 4 Or NC = 6 Then Riga = Format(Kv, "##0.0000")
			If NC = 5 Or NC = 7 Then Riga = Format(Kv, "#+0.0000")
			If Len(Riga) < 8 Then Riga = StrDup(8 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 4, 1) = "."
			Messaggio &= Riga
			Riga = Format(Massa_Terreno(Num_Varie) * (1 + Kv), "######0.00")
			If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Messaggio &= Riga
			Messaggio &= vbCrLf
			Forza += Massa_Terreno(Num_Varie) * (1 + Kv)
		Next

		' Front soil areas count only when both Considera_Terreno_Anteriore and
		' Considera_Terreno_Su_Fondazione are set. Their rows are numbered after the ordinary soil
		' areas, so with 3 entries in Massa_Terreno the first front area prints as Area n.04.
		If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
			For Num_Varie = 1 To Num_Aree_TerrenoA
				Riga = "Terr. su muro:  Area n." & Format(Num_Varie + Num_Aree_Terreno, "00")
				Messaggio &= Riga
				Riga = Format(Massa_TerrenoA(Num_Varie), "######0.00")
				If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
				Mid(Riga, Len(Riga) - 2, 1) = "."
				Messaggio &= Riga
				Riga = Format(Kv, "##0.0000")
				If NC < 4 Then Riga = Format(0#, "##0.0000")
				If NC = 4 Or NC = 6 Then Riga = Format(Kv, "##0.0000")
				If NC = 5 Or NC = 7 Then Riga = Format(Kv, "#+0.0000")
				If Len(Riga) < 8 Then Riga = StrDup(8 - Len(Riga), " ") & Riga
				Mid(Riga, Len(Riga) - 4, 1) = "."
				Messaggio &= Riga
				Riga = Format(Massa_TerrenoA(Num_Varie) * (1 + Kv), "######0.00")
				If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
				Mid(Riga, Len(Riga) - 2, 1) = "."
				Messaggio &= Riga
				Messaggio &= vbCrLf
				Forza += Massa_TerrenoA(Num_Varie) * (1 + Kv)
			Next
		End If

		' Surcharge on the wall is listed only when Sovra is nonzero and the left end of the last
		' stratum differs by more than Tolleranza from the end of the last segment.
		If Sovra <> 0 Then
			X_Inizio_Sovra = Estremo_SX_Strato(Numstrati).X
			X_Fine_Muro = x2_Segm(N_Segmenti)
			If Math.Abs(X_Inizio_Sovra - X_Fine_Muro) > Tolleranza Then
				' The two position tests are exact complements, so exactly one of the two blocks
				' runs. If the surcharge starts at or right of the circle centre, or the wall ends
				' at or left of it, only Q1_Muro is listed. Otherwise the centre falls between
				' them, and both Q1_Muro (SX) and Q2_Muro (DX) are listed.
				If X_Inizio_Sovra >= X_Centro(i, j) - Tolleranza Or X_Fine_Muro <= X_Centro(i, j) + Tolleranza Then
					Riga = "Sovracc. su muro:        "
					Messaggio &= Riga
					Riga = Format(Q1_Muro(i, j, NC), "######0.00")
					If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 2, 1) = "."
					Messaggio &= Riga
					Riga = Format(Kv, "##0.0000")
					If NC < 4 Then Riga = Format(0#, "##0.0000")
					If NC = 4 Or NC = 6 Then Riga = Format(Kv, "##0.0000")
					If NC = 5 Or NC = 7 Then Riga = Format(Kv, "#+0.0000")
					If Len(Riga) < 8 Then Riga = StrDup(8 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 4, 1) = "."
					Messaggio &= Riga
					Riga = Format(Q1_Muro(i, j, NC) * (1 + Kv), "######0.00")
					If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 2, 1) = "."
					Messaggio &= Riga
					Messaggio &= vbCrLf
					Forza += Q1_Muro(i, j, NC) * (1 + Kv)
				End If
				If X_Inizio_Sovra < X_Centro(i, j) - Tolleranza And X_Fine_Muro > X_Centro(i, j) + Tolleranza Then
					Riga = "Sovracc. su muro (SX):   "
					Messaggio &= Riga
					Riga = Format(Q1_Muro(i, j, NC), "######0.00")
					If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 2, 1) = "."
					Messaggio &= Riga
					Riga = Format(Kv, "##0.0000")
					If NC < 4 Then Riga = Format(0#, "##0.0000")
					If NC = 4 Or NC = 6 Then Riga = Format(Kv, "##0.0000")
					If NC = 5 Or NC = 7 Then Riga = Format(Kv, "#+0.0000")
					If Len(Riga) < 8 Then Riga = StrDup(8 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 4, 1) = "."
					Messaggio &= Riga
					Riga = Format(Q1_Muro(i, j, NC) * (1 + Kv), "######0.00")
					If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 2, 1) = "."
					Messaggio &= Riga
					Messaggio &= vbCrLf
					Forza += Q1_Muro(i, j, NC) * (1 + Kv)
					Riga = "Sovracc. su muro (DX):   "
					Messaggio &= Riga
					Riga = Format(Q2_Muro(i, j, NC), "######0.00")
					If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 2, 1) = "."
					Messaggio &= Riga
					Riga = Format(Kv, "##0.0000")
					If NC < 4 Then Riga = Format(0#, "##0.0000")
					If NC = 4 Or NC = 6 Then Riga = Format(Kv, "##0.0000")
					If NC = 5 Or NC = 7 Then Riga = Format(Kv, "#+0.0000")
					If Len(Riga) < 8 Then Riga = StrDup(8 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 4, 1) = "."
					Messaggio &= Riga
					Riga = Format(Q2_Muro(i, j, NC) * (1 + Kv), "######0.00")
					If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 2, 1) = "."
					Messaggio &= Riga
					Messaggio &= vbCrLf
					Forza += Q2_Muro(i, j, NC) * (1 + Kv)
				End If
			End If
		End If

		' Vertical point loads FY also bear on the foundation. The factor depends on the
		' combination and on the force's type, matched against Tipo_Forza(1) to (4). It also
		' depends on whether FY and its offset from the centre share a sign, which picks the
		' odd-numbered A1_, A2_ and EQU_ factors, or have opposite signs, which picks the
		' even-numbered ones. For NC above 3 the per-force Csi2_FY is used instead, set to zero
		' for type Tipo_Forza(3) when the signs agree.
		If Num_FY > 0 Then
			For Num_Varie = 1 To Num_FY
				Xdx = x_FY(Num_Varie) - X_Centro(i, j)
				If FY(Num_Varie) * Xdx >= 0 Then
					' An unmatched type falls back to the fifth factor (the sixth in the
					' opposite-sign branch). The following If lines override it in turn, so the
					' last matching type wins.
					If NC = 1 Then
						Coeff = A1_5
						If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = A1_1
						If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = A1_3
						If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = A1_5
						If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = A1_7
					End If
					If NC = 2 Then
						Coeff = A2_5
						If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = A2_1
						If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = A2_3
						If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = A2_5
						If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = A2_7
					End If
					If NC = 3 Then
						Coeff = EQU_5
						If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = EQU_1
						If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = EQU_3
						If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = EQU_5
						If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = EQU_7
					End If
					If NC > 3 Then
						Coeff = Csi2_FY(Num_Varie)
						If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = 0
					End If
				End If
				If FY(Num_Varie) * Xdx < 0 Then
					If NC = 1 Then
						Coeff = A1_6
						If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = A1_2
						If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = A1_4
						If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = A1_6
						If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = A1_8
					End If
					If NC = 2 Then
						Coeff = A2_6
						If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = A2_2
						If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = A2_4
						If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = A2_6
						If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = A2_8
					End If
					If NC = 3 Then
						Coeff = EQU_6
						If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = EQU_2
						If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = EQU_4
						If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = EQU_6
						If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = EQU_8
					End If
					If NC > 3 Then Coeff = Csi2_FY(Num_Varie)
				End If
				Riga = "Forze Fy su muro: Fy n." & Format(Num_Varie, "00")
				Messaggio &= Riga
				' FY enters with its sign reversed, so a force of -20 with Coeff 1.3 adds 26 to
				' the total. The kv column shows a dash because point loads get no seismic factor
				' here.
				Riga = Format(-FY(Num_Varie) * Coeff, "######0.00")
				If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
				Mid(Riga, Len(Riga) - 2, 1) = "."
				Messaggio &= Riga
				Messaggio &= "     -  "
				Riga = Format(-FY(Num_Varie) * Coeff, "######0.00")
				If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
				Mid(Riga, Len(Riga) - 2, 1) = "."
				Messaggio &= Riga
				Messaggio &= vbCrLf
				Forza -= FY(Num_Varie) * Coeff
			Next
		End If

		Messaggio &= "-----------------------------------------------------" & vbCrLf
		' Peso takes the printed total so that it can be spread over the foundation width. For
		' example, a total of 200 over B = 4 m prints 50 as the distributed load.
		Peso = Forza
		Messaggio &= "Azione totale:                             "
		Riga = Format(Peso, "######0.00")
		If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
		Mid(Riga, Len(Riga) - 2, 1) = "."
		If Units = 3 Then Riga &= " kN"
		If Units = 2 Then Riga &= " kg"
		If Units = 1 Then Riga &= " t"
		Messaggio = Messaggio & Riga & vbCrLf
		' B is the span between X(1,1) and X(1,2). It divides Peso both here and in the slice
		' loop, so it must be nonzero.
		B = X(1, 2) - X(1, 1)
		Messaggio &= "Larghezza Fondazione:                      "
		Riga = Format(B, "######0.00")
		If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
		Mid(Riga, Len(Riga) - 2, 1) = "."
		Messaggio = Messaggio & Riga & " m" & vbCrLf
		If i_micro = 0 Then
			Messaggio &= "Carico distribuito:                        "
			Riga = Format(Peso / B, "######0.00")
			If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			If Units = 3 Then Riga &= " kN/m2"
			If Units = 2 Then Riga &= " kg/m2"
			If Units = 1 Then Riga &= " t/m2"
			Messaggio = Messaggio & Riga & vbCrLf
		End If
		' With i_micro = 1 the load is reported as zero and marked as transferred to the
		' foundation piles. Peso is cleared here, and the slice section rebuilds it from scratch
		' anyway. Any i_micro other than 0 or 1 prints no distributed-load line.
		If i_micro = 1 Then
			Peso = 0
			Messaggio &= "Carico distribuito:                        "
			Riga = Format(0#, "######0.00")
			If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			If Units = 3 Then Riga &= " kN/m2"
			If Units = 2 Then Riga &= " kg/m2"
			If Units = 1 Then Riga &= " t/m2"
			Riga &= " (**) Trasferito ai pali di fondazione"
			Messaggio = Messaggio & Riga & vbCrLf
		End If

		Messaggio &= vbCrLf
		Messaggio &= vbCrLf
		Messaggio &= "RESISTENZE PER ATTRITO E COESIONE LUNGO LA SUPERFICIE DI SCIVOLAMENTO" & vbCrLf
		Messaggio &= "---------------------------------------------------------------------" & vbCrLf
		Messaggio &= "Legenda:" & vbCrLf
		Messaggio &= " kv    = Coeff. sism. verticale" & vbCrLf
		Messaggio &= " kh    = Coeff. sism. orizzontale" & vbCrLf
		Messaggio &= " R     = Raggio curva circolare di scivolamento" & vbCrLf
		Messaggio &= " Dx    = Larghezza del concio" & vbCrLf
		Messaggio &= " DL    = Lunghezza Base inclinata del concio" & vbCrLf
		Messaggio &= " Alpha = Inclinazione Base concio" & vbCrLf
		Messaggio &= " Phi   = Angolo di attrito alla Base" & vbCrLf
		Messaggio &= " Coe   = Coesione alla Base" & vbCrLf
		Messaggio &= " W     = Peso del concio (di combinazione)" & vbCrLf
		Messaggio &= " Q     = Carico aggiuntivo soprastante (di combinazione)" & vbCrLf
		Messaggio &= " N     = Risultante Normale alla Base del concio" & vbCrLf
		Messaggio &= " U     = (u*DL) Sottospinta idrostatica" & vbCrLf
		Messaggio &= vbCrLf
		Messaggio &= "                     kh                    " & vbCrLf
		Messaggio &= "theta = arctan (------------)              " & vbCrLf
		Messaggio &= "                  1 +/- kv                 " & vbCrLf
		Messaggio &= vbCrLf
		Messaggio &= "                cos(alpha+theta)           " & vbCrLf
		Messaggio &= " N = (W + Q)*(-------------------)         " & vbCrLf
		Messaggio &= "                   cos(theta)              " & vbCrLf
		Messaggio &= vbCrLf
		Messaggio &= " Mstab = Momento (Resistenza) Stabilizzante rispetto al centro della curva" & vbCrLf
		Messaggio &= vbCrLf
		Messaggio &= " M_Stab = [(N - u*DL)*tan(Phi) + Coe*DL ] * R" & vbCrLf
		Messaggio &= vbCrLf
		Messaggio &= vbCrLf
		' Column units follow Units: 1 for tonnes, 2 for kilograms and 3 for kilonewtons. Any
		' other value prints no unit row and no unit suffix elsewhere.
		Messaggio &= "Concio    Dx       DL     Alpha      Phi     Coe        W        Q        N        U     Mstab" & vbCrLf
		If Units = 1 Then Messaggio &= "  n.      [m]      [m]      [°]      [°]   [t/m2]     [ t]     [ t]     [ t]     [ t]    [ tm]" & vbCrLf
		If Units = 2 Then Messaggio &= "  n.      [m]      [m]      [°]      [°]  [kg/m2]     [kg]     [kg]     [kg]     [kg]    [kgm]" & vbCrLf
		If Units = 3 Then Messaggio &= "  n.      [m]      [m]      [°]      [°]  [kN/m2]     [kN]     [kN]     [kN]     [kN]    [kNm]" & vbCrLf
		Messaggio &= "----------------------------------------------------------------------------------------------" & vbCrLf
		' Theta tilts the slice load by the seismic ratio. With Kh = 0.1 and Kv = 0.05 it is
		' atan(0.1/1.05) = 0.0950 rad, about 5.4°. With Kv negated to -0.05 it becomes
		' atan(0.1/0.95) = 0.1049 rad, about 6.0°.
		If NC < 4 Then Teta = 0
		If NC > 3 Then Teta = Math.Atan(Kh / (1 + Kv))
		B = X(1, 2) - X(1, 1)
		' Peso is rebuilt as the load to be spread across the slices under the foundation. With
		' i_micro = 1 the block is skipped and Peso stays zero, so those slices carry no wall
		' load. Here both Q1_Muro and Q2_Muro are added whenever Sovra is nonzero.
		Peso = 0
		If i_micro <> 1 Then
			For N_Varie = 1 To Nummat
				Forza = P_Muro(i, j, N_Varie, NC)
				If NC > 3 Then Forza = Forza * (1 + Kv)
				Peso += Forza
			Next
			For N_Varie = 1 To Num_Aree_Terreno
				If NC < 4 Then Forza = Massa_Terreno(N_Varie)
				If NC > 3 Then Forza = Massa_Terreno(N_Varie) * (1 + Kv)
				Peso += Forza
			Next
			If Considera_Terreno_Anteriore And Considera_Terreno_Su_Fondazione Then
				For N_Varie = 1 To Num_Aree_TerrenoA
					If NC < 4 Then Forza = Massa_TerrenoA(N_Varie)
					If NC > 3 Then Forza = Massa_TerrenoA(N_Varie) * (1 + Kv)
					Peso += Forza
				Next
			End If
			If Sovra <> 0 Then
				Forza = Q1_Muro(i, j, NC)
				If NC > 3 Then Forza = Forza * (1 + Kv)
				Peso += Forza
				Forza = Q2_Muro(i, j, NC)
				If NC > 3 Then Forza = Forza * (1 + Kv)
				Peso += Forza
			End If
			' Point loads FY use the same factor selection as in the table above and are
			' subtracted, so their sign is reversed in Peso as well.
			If Num_FY > 0 Then
				For Num_Varie = 1 To Num_FY
					Xdx = x_FY(Num_Varie) - X_Centro(i, j)
					If FY(Num_Varie) * Xdx >= 0 Then
						If NC = 1 Then
							Coeff = A1_5
							If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = A1_1
							If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = A1_3
							If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = A1_5
							If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = A1_7
						End If
						If NC = 2 Then
							Coeff = A2_5
							If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = A2_1
							If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = A2_3
							If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = A2_5
							If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = A2_7
						End If
						If NC = 3 Then
							Coeff = EQU_5
							If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = EQU_1
							If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = EQU_3
							If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = EQU_5
							If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = EQU_7
						End If
						If NC > 3 Then
							Coeff = Csi2_FY(Num_Varie)
							If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = 0
						End If
					End If
					If FY(Num_Varie) * Xdx < 0 Then
						If NC = 1 Then
							Coeff = A1_6
							If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = A1_2
							If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = A1_4
							If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = A1_6
							If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = A1_8
						End If
						If NC = 2 Then
							Coeff = A2_6
							If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = A2_2
							If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = A2_4
							If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = A2_6
							If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = A2_8
						End If
						If NC = 3 Then
							Coeff = EQU_6
							If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = EQU_2
							If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = EQU_4
							If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = EQU_6
							If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = EQU_8
						End If
						If NC > 3 Then Coeff = Csi2_FY(Num_Varie)
					End If
					Forza = FY(Num_Varie) * Coeff
					Peso -= Forza
				Next
			End If
		End If

		Sum_Mstab = 0
		SMst = 0
		For Num_Varie = 1 To NCONCI(i, j)
			' Slices are bounded by consecutive points of XCONCI and Y1CONCI, so index 0 must hold
			' the start of the first slice. For example, Dx = 1.0 and Dy = 0.5 give Alpha =
			' atan(0.5) = 0.4636 rad (26.57°) and DL = 1/cos(Alpha) = 1.118. Slice widths must be
			' nonzero for Alpha and DL to be meaningful.
			Dx = XCONCI(i, j, Num_Varie) - XCONCI(i, j, Num_Varie - 1)
			Dy = Y1CONCI(i, j, Num_Varie) - Y1CONCI(i, j, Num_Varie - 1)
			Alpha = Math.Atan(Dy / Dx)
			DL = Dx / Math.Cos(Alpha)
			' The layer under the slice base selects the strength parameters. A value of zero or
			' less means the base lies in the soil described by Phi_Base and Coe_Base.
			N_Strato = N_Strato_Tratto(i, j, Num_Varie, 1)
			' Combinations 1, 4 and 5, and combination 3 when Normativa is NTC18, use the D1
			' parameter set, reduced by M1_1 and M1_2 for the base soil. All other combinations
			' use the D2 set with M2_1 and M2_2.
			If NC = 1 Or (NC = 3 And Normativa = "NTC18") Or NC = 4 Or NC = 5 Then
				If N_Strato > 0 Then
					Fi1 = Phi_Strato_D1(N_Strato)
					Co1 = Coe_Strato_D1(N_Strato)
				Else
					' The friction angle is reduced through its tangent and converted back to
					' degrees, while cohesion is divided directly. For example, Phi_Base = 30 with
					' a divisor of 1.25 gives atan(0.5774/1.25) = atan(0.4619) = 24.79°.
					Fi1 = Math.Atan(Math.Tan(Phi_Base * 3.141592653589793 / 180) / M1_1) * 57.29577951308232
					Co1 = Coe_Base / M1_2
				End If
			Else
				If N_Strato > 0 Then
					Fi1 = Phi_Strato_D2(N_Strato)
					Co1 = Coe_Strato_D2(N_Strato)
				Else
					Fi1 = Math.Atan(Math.Tan(Phi_Base * 3.141592653589793 / 180) / M2_1) * 57.29577951308232
					Co1 = Coe_Base / M2_2
				End If
			End If
			W = 0
			' Slice weight is the sum of the weights of its tracts. In seismic combinations both W
			' and the uplift term Uc are scaled by (1 + Kv).
			For N_Varie = 1 To Ntratti_Concio(i, j, Num_Varie)
				W += Peso_Tratto(i, j, Num_Varie, N_Varie)
			Next
			If NC > 3 Then W = W * (1 + Kv)
			U = Uc(i, j, Num_Varie)
			If NC > 3 Then U = U * (1 + Kv)
			' Q is decided by three tests in order, each overriding the previous one. First,
			' slices starting at or beyond the end of the last segment take the surcharge Q_Conci.
			' Next, slices inside X(1,1) to X(1,2) take the foundation load Peso / B * Dx; with
			' Peso = 200, B = 4 and Dx = 0.5 that is 25. Last, slices ending at or before X(1,1)
			' take the downstream load.
			Q = 0
			If Sovra <> 0 Then
				If XCONCI(i, j, Num_Varie - 1) >= x2_Segm(N_Segmenti) - Tolleranza Then
					Forza = Q_Conci(i, j, Num_Varie, NC)
					If NC > 3 Then Forza = Forza * (1 + Kv)
					Q = Forza
				End If
			End If
			If XCONCI(i, j, Num_Varie - 1) >= X(1, 1) - Tolleranza And XCONCI(i, j, Num_Varie) <= X(1, 2) + Tolleranza Then Q = Peso / B * Dx
			' In seismic combinations the downstream Q_Conci is scaled by (1 + Kv) when QValle is
			' positive and by (1 - Kv) when it is negative. With Kv = 0.05 that gives factors of
			' 1.05 and 0.95.
			If QValle <> 0 Then
				If XCONCI(i, j, Num_Varie) <= X(1, 1) + Tolleranza Then
					Forza = Q_Conci(i, j, Num_Varie, NC)
					If NC > 3 Then
						If QValle > 0 Then Forza = Forza * (1 + Kv)
						If QValle < 0 Then Forza = Forza * (1 - Kv)
					End If
					Q = Forza
				End If
			End If
			' Each slice row lists its number followed by nine values of width 9, matching the
			' header columns.
			Riga = Format(Num_Varie, " 000")
			Messaggio &= Riga
			Riga = Format(Dx, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Messaggio &= Riga
			Riga = Format(DL, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Messaggio &= Riga
			Riga = Format(Alpha * 180 / 3.141592653589793, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Messaggio &= Riga
			Riga = Format(Fi1, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Messaggio &= Riga
			Riga = Format(Co1, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Messaggio &= Riga
			Riga = Format(W, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Messaggio &= Riga
			Riga = Format(Q, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Messaggio &= Riga
			' The normal force on the base is N = (W + Q) cos(Alpha + Theta) / cos(Theta). With W
			' + Q = 100, Alpha = 26.57° and Theta = 0, N = 100 × 0.894 = 89.4. A positive Theta
			' lowers N on slices with positive Alpha.
			Normale = (W + Q) * Math.Cos(Alpha + Teta) / Math.Cos(Teta)
			Riga = Format(Normale, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Messaggio &= Riga
			Riga = Format(U * DL, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Messaggio &= Riga
			' The resisting moment about the centre is the effective normal force times tan(phi),
			' plus cohesion times base length, all times the radius R_Centro. Continuing the
			' example with U = 10 (so U·DL = 11.18), phi = 30°, cohesion 5 and R = 10: (78.22 ×
			' 0.5774 + 5 × 1.118) × 10 = (45.16 + 5.59) × 10 = 507.5.
			Mstab = ((Normale - U * DL) * Math.Tan(Fi1 * 3.141592653589793 / 180) + Co1 * DL) * R_Centro(i, j)
			Riga = Format(Mstab, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			' When Versione_DEMO is 1 the value is hidden but still summed, so Mstab_Conci and the
			' total are computed as usual.
			If Versione_DEMO = 1 Then Riga = "      -  "
			Messaggio &= Riga
			Messaggio &= vbCrLf
			Sum_Mstab += Mstab
		Next
		Messaggio &= "----------------------------------------------------------------------------------------------" & vbCrLf
		Messaggio &= "SOMMA:                                                                               "
		Riga = Format(Sum_Mstab, "#####0.00")
		If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
		Mid(Riga, Len(Riga) - 2, 1) = "."
		If Versione_DEMO = 1 Then Riga = "      -  "
		Messaggio &= Riga
		Messaggio &= vbCrLf
		' Mstab_Conci keeps the slice total, and Sum_Mstab is reused for the external-force table.
		Mstab_Conci = Sum_Mstab

		' The external-force table appears only when at least one of FX, FY, couples or QValle is
		' present. Otherwise Mstab_Forze keeps its initial zero.
		If Not (Num_FX = 0 And Num_FY = 0 And Num_Ce = 0 And QValle = 0) Then
			Messaggio &= vbCrLf
			Messaggio &= vbCrLf
			Messaggio &= "FORZE e COPPIE ESTERNE" & vbCrLf
			Messaggio &= "------------------------------------------------------------------" & vbCrLf
			Messaggio &= "Legenda:" & vbCrLf
			Messaggio &= " Fx    = Forza orizzontale" & vbCrLf
			Messaggio &= " Fy    = Forza verticale" & vbCrLf
			Messaggio &= " Ce    = Coppia" & vbCrLf
			Messaggio &= " F     = Valore dell'azione" & vbCrLf
			Messaggio &= " Fv    = Componente verticale" & vbCrLf
			Messaggio &= " Fh    = Componente orizzontale" & vbCrLf
			Messaggio &= " dx    = distanza orizz.  di Fv dal centro curva" & vbCrLf
			Messaggio &= " dy    = distanza vertic. di Fh dal centro curva" & vbCrLf
			Messaggio &= " Mstab  = Momento (Resistenza) Stabilizzante rispetto al centro della curva" & vbCrLf
			Messaggio &= " Mstab  = Fv*dx + Fh*dy +Ce" & vbCrLf
			Messaggio &= vbCrLf
			Messaggio &= "                  F       Fv       dx       Fh       dy     Mstab " & vbCrLf
			If Units = 1 Then Messaggio &= "Componente       [t]      [t]      [m]      [t]      [m]     [tm] " & vbCrLf
			If Units = 2 Then Messaggio &= "Componente      [kg]     [kg]      [m]     [kg]      [m]    [kgm] " & vbCrLf
			If Units = 3 Then Messaggio &= "Componente      [kN]     [kN]      [m]     [kN]      [m]    [kNm] " & vbCrLf
			Messaggio &= "------------------------------------------------------------------" & vbCrLf
			Sum_Mstab = 0
			Mstab = 0
			If Num_FX > 0 Then
				For Num_Varie = 1 To Num_FX
					Ydx = Y_Centro(i, j) - y_FX(Num_Varie)
					Xdx = x_FX(Num_Varie) - X_Centro(i, j)
					' Horizontal forces resist only when FX and the arm Y_Centro - y_FX have the
					' same sign or either is zero. Otherwise the row is labelled as a sliding
					' action and left out of the sum. Resisting rows use the odd-numbered factors
					' and contribute |FX × Ydx| × Coeff, so FX = 10 applied 3 m below the centre
					' with Coeff 1 gives 30.
					If FX(Num_Varie) * Ydx < 0 Then
						Riga = "Fx n. " & Format(Num_Varie, "00")
						Messaggio &= Riga
						Riga = Format(FX(Num_Varie), "########0.00")
						If Len(Riga) < 12 Then Riga = StrDup(12 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Messaggio &= "     ----     ----     ----     ----     ---- (Azione Scivolante)" & vbCrLf
					Else
						If NC = 1 Then
							Coeff = A1_5
							If Tipo_FX(Num_Varie) = Tipo_Forza(1) Then Coeff = A1_1
							If Tipo_FX(Num_Varie) = Tipo_Forza(2) Then Coeff = A1_3
							If Tipo_FX(Num_Varie) = Tipo_Forza(3) Then Coeff = A1_5
							If Tipo_FX(Num_Varie) = Tipo_Forza(4) Then Coeff = A1_7
						End If
						If NC = 2 Then
							Coeff = A2_5
							If Tipo_FX(Num_Varie) = Tipo_Forza(1) Then Coeff = A2_1
							If Tipo_FX(Num_Varie) = Tipo_Forza(2) Then Coeff = A2_3
							If Tipo_FX(Num_Varie) = Tipo_Forza(3) Then Coeff = A2_5
							If Tipo_FX(Num_Varie) = Tipo_Forza(4) Then Coeff = A2_7
						End If
						If NC = 3 Then
							Coeff = EQU_5
							If Tipo_FX(Num_Varie) = Tipo_Forza(1) Then Coeff = EQU_1
							If Tipo_FX(Num_Varie) = Tipo_Forza(2) Then Coeff = EQU_3
							If Tipo_FX(Num_Varie) = Tipo_Forza(3) Then Coeff = EQU_5
							If Tipo_FX(Num_Varie) = Tipo_Forza(4) Then Coeff = EQU_7
						End If
						If NC > 3 Then
							Coeff = Csi2_FX(Num_Varie)
							If Tipo_FX(Num_Varie) = Tipo_Forza(3) Then Coeff = 0
						End If
						Riga = "Fx n. " & Format(Num_Varie, "00")
						Messaggio &= Riga
						Riga = Format(FX(Num_Varie) * Coeff, "########0.00")
						If Len(Riga) < 12 Then Riga = StrDup(12 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Forza = 0
						Riga = Format(Forza, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Riga = Format(Xdx, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Forza_H = FX(Num_Varie) * Coeff
						Riga = Format(Forza_H, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Riga = Format(Ydx, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Mstab = Math.Abs(FX(Num_Varie) * Ydx) * Coeff
						Riga = Format(Mstab, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						If Versione_DEMO = 1 Then Riga = "      -  "
						Messaggio &= Riga
						Messaggio &= vbCrLf
						Sum_Mstab += Mstab
					End If
				Next
			End If
			If Num_FY > 0 Then
				For Num_Varie = 1 To Num_FY
					Xdx = x_FY(Num_Varie) - X_Centro(i, j)
					Ydx = Y_Centro(i, j) - y_FY(Num_Varie)
					' Vertical forces follow the same rule using the horizontal arm x_FY -
					' X_Centro. Opposite signs mark a sliding action; otherwise |FY × Xdx| × Coeff
					' is added. Ydx is only printed.
					If FY(Num_Varie) * Xdx < 0 Then
						Riga = "Fy n. " & Format(Num_Varie, "00")
						Messaggio &= Riga
						Riga = Format(FY(Num_Varie), "########0.00")
						If Len(Riga) < 12 Then Riga = StrDup(12 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Messaggio &= "     ----     ----     ----     ----     ---- (Azione Scivolante)" & vbCrLf
					Else
						If NC = 1 Then
							Coeff = A1_5
							If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = A1_1
							If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = A1_3
							If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = A1_5
							If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = A1_7
						End If
						If NC = 2 Then
							Coeff = A2_5
							If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = A2_1
							If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = A2_3
							If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = A2_5
							If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = A2_7
						End If
						If NC = 3 Then
							Coeff = EQU_5
							If Tipo_FY(Num_Varie) = Tipo_Forza(1) Then Coeff = EQU_1
							If Tipo_FY(Num_Varie) = Tipo_Forza(2) Then Coeff = EQU_3
							If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = EQU_5
							If Tipo_FY(Num_Varie) = Tipo_Forza(4) Then Coeff = EQU_7
						End If
						If NC > 3 Then
							Coeff = Csi2_FY(Num_Varie)
							If Tipo_FY(Num_Varie) = Tipo_Forza(3) Then Coeff = 0
						End If
						Riga = "Fy n. " & Format(Num_Varie, "00")
						Messaggio &= Riga
						Riga = Format(FY(Num_Varie) * Coeff, "########0.00")
						If Len(Riga) < 12 Then Riga = StrDup(12 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Forza = FY(Num_Varie) * Coeff
						Riga = Format(Forza, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Riga = Format(Xdx, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Forza_H = 0
						Riga = Format(Forza_H, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Riga = Format(Ydx, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Mstab = Math.Abs(FY(Num_Varie) * Xdx) * Coeff
						Riga = Format(Mstab, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						If Versione_DEMO = 1 Then Riga = "      -  "
						Messaggio &= Riga
						Messaggio &= vbCrLf
						Sum_Mstab += Mstab
					End If
				Next
			End If
			If Num_Ce > 0 Then
				For Num_Varie = 1 To Num_Ce
					Xdx = x_Ce(Num_Varie) - X_Centro(i, j)
					Ydx = Y_Centro(i, j) - y_Ce(Num_Varie)
					' A positive couple is treated as sliding and excluded. Zero or negative
					' couples add |Ce| × Coeff.
					If Ce(Num_Varie) > 0 Then
						Riga = "Ce n. " & Format(Num_Varie, "00")
						Messaggio &= Riga
						Riga = Format(Ce(Num_Varie), "########0.00")
						If Len(Riga) < 12 Then Riga = StrDup(12 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Messaggio &= "     ----     ----     ----     ----     ---- (Azione Scivolante)" & vbCrLf
					Else
						If NC = 1 Then
							Coeff = A1_5
							If Tipo_Ce(Num_Varie) = Tipo_Forza(1) Then Coeff = A1_1
							If Tipo_Ce(Num_Varie) = Tipo_Forza(2) Then Coeff = A1_3
							If Tipo_Ce(Num_Varie) = Tipo_Forza(3) Then Coeff = A1_5
							If Tipo_Ce(Num_Varie) = Tipo_Forza(4) Then Coeff = A1_7
						End If
						If NC = 2 Then
							Coeff = A2_5
							If Tipo_Ce(Num_Varie) = Tipo_Forza(1) Then Coeff = A2_1
							If Tipo_Ce(Num_Varie) = Tipo_Forza(2) Then Coeff = A2_3
							If Tipo_Ce(Num_Varie) = Tipo_Forza(3) Then Coeff = A2_5
							If Tipo_Ce(Num_Varie) = Tipo_Forza(4) Then Coeff = A2_7
						End If
						If NC = 3 Then
							Coeff = EQU_5
							If Tipo_Ce(Num_Varie) = Tipo_Forza(1) Then Coeff = EQU_1
							If Tipo_Ce(Num_Varie) = Tipo_Forza(2) Then Coeff = EQU_3
							If Tipo_Ce(Num_Varie) = Tipo_Forza(3) Then Coeff = EQU_5
							If Tipo_Ce(Num_Varie) = Tipo_Forza(4) Then Coeff = EQU_7
						End If
						If NC > 3 Then
							Coeff = Csi2_Ce(Num_Varie)
							If Tipo_Ce(Num_Varie) = Tipo_Forza(3) Then Coeff = 0
						End If
						Riga = "Ce n. " & Format(Num_Varie, "00")
						Messaggio &= Riga
						Riga = Format(Ce(Num_Varie) * Coeff, "########0.00")
						If Len(Riga) < 12 Then Riga = StrDup(12 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Forza = 0
						Riga = Format(Forza, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Riga = Format(Xdx, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Forza_H = 0
						Riga = Format(Forza_H, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Riga = Format(Ydx, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						Messaggio &= Riga
						Mstab = Math.Abs(Ce(Num_Varie)) * Coeff
						Riga = Format(Mstab, "#####0.00")
						If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
						Mid(Riga, Len(Riga) - 2, 1) = "."
						If Versione_DEMO = 1 Then Riga = "      -  "
						Messaggio &= Riga
						Messaggio &= vbCrLf
						Sum_Mstab += Mstab
					End If
				Next
			End If
			If QValle <> 0 Then
				' The downstream surcharge counts only when XA_Centro lies left of zero by more
				' than Tolleranza, and its loaded width is |XA_Centro|.
				If XA_Centro(i, j) < 0 - Tolleranza Then
					' The factor depends on NC, on the sign of QValle and on its type. A negative
					' load picks the even-numbered factors and a positive load the odd ones, and
					' an unmatched type keeps the fifth factor. In seismic combinations the
					' default is CSI2(3). It is replaced by Csi2_QValle for any listed type, or by
					' zero for a positive load of type Tipo_Forza(3).
					If NC = 1 Then
						Coeff = A1_5
						If QValle < 0 Then
							If Tipo_QValle = Tipo_Forza(1) Then Coeff = A1_2
							If Tipo_QValle = Tipo_Forza(2) Then Coeff = A1_4
							If Tipo_QValle = Tipo_Forza(3) Then Coeff = A1_6
							If Tipo_QValle = Tipo_Forza(4) Then Coeff = A1_8
						End If
						If QValle > 0 Then
							If Tipo_QValle = Tipo_Forza(1) Then Coeff = A1_1
							If Tipo_QValle = Tipo_Forza(2) Then Coeff = A1_3
							If Tipo_QValle = Tipo_Forza(3) Then Coeff = A1_5
							If Tipo_QValle = Tipo_Forza(4) Then Coeff = A1_7
						End If
					End If
					If NC = 2 Then
						Coeff = A2_5
						If QValle < 0 Then
							If Tipo_QValle = Tipo_Forza(1) Then Coeff = A2_2
							If Tipo_QValle = Tipo_Forza(2) Then Coeff = A2_4
							If Tipo_QValle = Tipo_Forza(3) Then Coeff = A2_6
							If Tipo_QValle = Tipo_Forza(4) Then Coeff = A2_8
						End If
						If QValle > 0 Then
							If Tipo_QValle = Tipo_Forza(1) Then Coeff = A2_1
							If Tipo_QValle = Tipo_Forza(2) Then Coeff = A2_3
							If Tipo_QValle = Tipo_Forza(3) Then Coeff = A2_5
							If Tipo_QValle = Tipo_Forza(4) Then Coeff = A2_7
						End If
					End If
					If NC = 3 Then
						Coeff = EQU_5
						If QValle < 0 Then
							If Tipo_QValle = Tipo_Forza(1) Then Coeff = EQU_2
							If Tipo_QValle = Tipo_Forza(2) Then Coeff = EQU_4
							If Tipo_QValle = Tipo_Forza(3) Then Coeff = EQU_6
							If Tipo_QValle = Tipo_Forza(4) Then Coeff = EQU_8
						End If
						If QValle > 0 Then
							If Tipo_QValle = Tipo_Forza(1) Then Coeff = EQU_1
							If Tipo_QValle = Tipo_Forza(2) Then Coeff = EQU_3
							If Tipo_QValle = Tipo_Forza(3) Then Coeff = EQU_5
							If Tipo_QValle = Tipo_Forza(4) Then Coeff = EQU_7
						End If
					End If
					If NC > 3 Then
						Coeff = CSI2(3)
						If QValle < 0 Then
							If Tipo_QValle = Tipo_Forza(1) Then Coeff = Csi2_QValle
							If Tipo_QValle = Tipo_Forza(2) Then Coeff = Csi2_QValle
							If Tipo_QValle = Tipo_Forza(3) Then Coeff = Csi2_QValle
							If Tipo_QValle = Tipo_Forza(4) Then Coeff = Csi2_QValle
						End If
						If QValle > 0 Then
							If Tipo_QValle = Tipo_Forza(1) Then Coeff = Csi2_QValle
							If Tipo_QValle = Tipo_Forza(2) Then Coeff = Csi2_QValle
							If Tipo_QValle = Tipo_Forza(3) Then Coeff = 0
							If Tipo_QValle = Tipo_Forza(4) Then Coeff = Csi2_QValle
						End If
					End If
					' Qv applies the seismic scaling: (1 + Kv) for a positive load and (1 - Kv)
					' for a negative one. The F column shows the unscaled resultant and the Fv
					' column the scaled one.
					Qv = QValle
					If QValle > 0 Then Qv = Qv * (1 + Kv)
					If QValle < 0 Then Qv = Qv * (1 - Kv)
					Dx = Math.Abs(0 - XA_Centro(i, j))
					Forza = QValle * Coeff * Dx
					Riga = "Sovr.Valle"
					Messaggio &= Riga
					Riga = Format(Forza, "######0.00")
					If Len(Riga) < 10 Then Riga = StrDup(10 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 2, 1) = "."
					Messaggio &= Riga
					Forza = Qv * Coeff * Dx
					Riga = Format(Forza, "#####0.00")
					If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 2, 1) = "."
					Messaggio &= Riga
					' The arm of the vertical resultant is X_Centro plus half the loaded width.
					Xdx = X_Centro(i, j) + Dx / 2
					Riga = Format(Xdx, "#####0.00")
					If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 2, 1) = "."
					Messaggio &= Riga
					Forza_H = 0
					' The horizontal component exists only in seismic combinations and is printed
					' with a negative sign.
					If NC > 3 Then Forza_H = Math.Abs(QValle * Coeff * Dx * Kh)
					Riga = Format(-Forza_H, "#####0.00")
					If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 2, 1) = "."
					Messaggio &= Riga
					Ydx = Y_Centro(i, j)
					Riga = Format(Ydx, "#####0.00")
					If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 2, 1) = "."
					Messaggio &= Riga
					' Taking Coeff as 1, QValle = 10, XA_Centro = -4, X_Centro = 2, Y_Centro = 8,
					' Kh = 0.1 and Kv = 0.05: Qv = 10.5, Dx = 4, Fv = 42 and the arm is 2 + 4/2 =
					' 4. Then Fh = 4, so Mstab = 42 × 4 - 4 × 8 = 136.
					Mstab = Forza * Xdx - Forza_H * Ydx
					Riga = Format(Mstab, "#####0.00")
					If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
					Mid(Riga, Len(Riga) - 2, 1) = "."
					If Versione_DEMO = 1 Then Riga = "      -  "
					Messaggio &= Riga
					Messaggio &= vbCrLf
					Sum_Mstab += Mstab
				End If
			End If
			Messaggio &= "------------------------------------------------------------------" & vbCrLf
			Messaggio &= "SOMMA:                                                  "
			Riga = Format(Sum_Mstab, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			If Versione_DEMO = 1 Then Riga = "      -  "
			Messaggio &= Riga
			Messaggio &= vbCrLf
			Mstab_Forze = Sum_Mstab
		End If

		Mstab_Pali = 0
		' Piles add resistance only when i_micro is 1. Gamma_RTR comes from Rlat_Pali: index 1 for
		' combinations 1, 4 and 5, index 2 for 2 and 3, and index 3 for 6 and 7. The printed label
		' (R1, R2 or R3) depends on Normativa as well as on NC.
		If i_micro = 1 Then
			If NC = 1 Then Gamma_RTR = Rlat_Pali(1)
			If NC = 2 Or NC = 3 Then Gamma_RTR = Rlat_Pali(2)
			If NC = 4 Or NC = 5 Then Gamma_RTR = Rlat_Pali(1)
			If NC = 6 Or NC = 7 Then Gamma_RTR = Rlat_Pali(3)
			Messaggio &= vbCrLf
			Messaggio &= vbCrLf
			Messaggio &= "RESISTENZA PALI DI FONDAZIONE" & vbCrLf
			Messaggio &= "---------------------------------------------------------------------" & vbCrLf
			Messaggio = Messaggio & " Tipologia Pali:           " & TIPOLOGIA_PALI & vbCrLf
			' Coeff_X is only printed. Rk_Taglio_Palo_Valle is read as given, and the division by
			' x shown in its label is not performed here.
			Riga = Format(Coeff_X, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " Coeff. di Correlazione:   x      =" & Riga
			If Normativa = "NTC08" Then Riga &= " (NTC08 - Tab.6.4.IV)"
			If Normativa = "NTC18" Then Riga &= " (NTC18 - Tab.6.4.IV)"
			Messaggio = Messaggio & Riga & vbCrLf
			If NC = 1 Then
				Riga = Format(Gamma_RTR, "#####0.00")
				If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
				Mid(Riga, Len(Riga) - 2, 1) = "."
				If Normativa = "NTC08" Then Riga = " Coeff. Parz. (R1)         gR,TR  =" & Riga & "   (NTC08-Tab.6.4.VI)"
				If Normativa = "NTC18" Then Riga = " Coeff. Parz. (R3)         gR,TR  =" & Riga & "   (NTC18-Tab.6.4.VI)"
				Messaggio = Messaggio & Riga & vbCrLf
			End If
			If NC = 2 Or NC = 3 Then
				Riga = Format(Gamma_RTR, "#####0.00")
				If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
				Mid(Riga, Len(Riga) - 2, 1) = "."
				If Normativa = "NTC08" Then Riga = " Coeff. Parz. (R2)         gR,TR  =" & Riga & "   (NTC08-Tab.6.4.VI)"
				If Normativa = "NTC18" Then Riga = " Coeff. Parz. (R3)         gR,TR  =" & Riga & "   (NTC18-Tab.6.4.VI)"
				Messaggio = Messaggio & Riga & vbCrLf
			End If
			If NC = 4 Or NC = 5 Then
				Riga = Format(Gamma_RTR, "#####0.00")
				If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
				Mid(Riga, Len(Riga) - 2, 1) = "."
				If Normativa = "NTC08" Then Riga = " Coeff. Parz. (R1)         gR,TR  =" & Riga & "   (NTC08-Tab.6.4.VI)"
				If Normativa = "NTC18" Then Riga = " Coeff. Parz. (R3)         gR,TR  =" & Riga & "   (NTC18-Tab.6.4.VI)"
				Messaggio = Messaggio & Riga & vbCrLf
			End If
			If NC = 6 Or NC = 7 Then
				Riga = Format(Gamma_RTR, "#####0.00")
				If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
				Mid(Riga, Len(Riga) - 2, 1) = "."
				If Normativa = "NTC08" Then Riga = " Coeff. Parz. (R3)         gR,TR  =" & Riga & "   (NTC08-Tab.6.4.VI) e (Par.7.11.5.3)"
				If Normativa = "NTC18" Then Riga = " Coeff. Parz. (R3)         gR,TR  =" & Riga & "   (NTC18-Tab.6.4.VI)"
				Messaggio = Messaggio & Riga & vbCrLf
			End If
			Riga = Format(Rcal_Taglio_Palo_Valle, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " Portata Trasversale (analitica): Rtr,cal               =" & Riga
			If Units = 3 Then Riga &= " kN"
			If Units = 2 Then Riga &= " kg"
			If Units = 1 Then Riga &= "  t"
			Messaggio = Messaggio & Riga & vbCrLf
			Riga = Format(Rk_Taglio_Palo_Valle, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " Resist. Caratteristica Trasv.:   Rtr,k = Rtr_cal/x     =" & Riga
			If Units = 3 Then Riga &= " kN"
			If Units = 2 Then Riga &= " kg"
			If Units = 1 Then Riga &= "  t"
			Messaggio = Messaggio & Riga & vbCrLf
			' The design transverse resistance is written to the shared Rd_Taglio_Palo_Valle, so
			' code that reads it later sees the value from the last call.
			Rd_Taglio_Palo_Valle = Rk_Taglio_Palo_Valle / Gamma_RTR
			Riga = Format(Rd_Taglio_Palo_Valle, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " Resist. Trasv. di Calcolo:       Rtr,d = Rtr,k/gR,TR   =" & Riga
			If Units = 3 Then Riga &= " kN"
			If Units = 2 Then Riga &= " kg"
			If Units = 1 Then Riga &= "  t"
			Messaggio = Messaggio & Riga & vbCrLf
			Messaggio &= vbCrLf
			Riga = Format(iv_Micro, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " interasse pali di valle:            iv =" & Riga & " m"
			Messaggio = Messaggio & Riga & vbCrLf
			Riga = Format(im_Micro, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " interasse pali di monte:            im =" & Riga & " m"
			Messaggio = Messaggio & Riga & vbCrLf
			Messaggio &= vbCrLf
			Rpd = Rd_Taglio_Palo_Valle
			' Resistance per metre of wall sums the downstream and upstream pile rows, so both
			' spacings must be nonzero. For example, Rtr,d = 50 with iv = 1 m and im = 2 m gives
			' 50 × (1 + 0.5) = 75.
			Rpd = Rpd * (1 / iv_Micro + 1 / im_Micro)
			Riga = Format(Rpd, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " resistenza a metro di muro: Rp,d = Rtr,d*(1/iv + 1/im) =" & Riga
			If Units = 3 Then Riga &= " kN"
			If Units = 2 Then Riga &= " kg"
			If Units = 1 Then Riga &= "  t"
			Messaggio = Messaggio & Riga & vbCrLf
			Ydx = Y_Centro(i, j) - 0
			Riga = Format(Ydx, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " braccio di leva (y centro curva):   dy =" & Riga & " m"
			Messaggio = Messaggio & Riga & vbCrLf
			Messaggio &= "---------------------------------------------------------------------" & vbCrLf
			' The lever arm is the height of the circle centre above y = 0, so with Y_Centro = 8
			' the example gives 75 × 8 = 600.
			Mstab_Pali = Rpd * Ydx
			Riga = Format(Mstab_Pali, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " Momento Stabilizzante:      Mstab = Rp,d * dy          =" & Riga
			If Units = 3 Then Riga &= " kNm"
			If Units = 2 Then Riga &= " kgm"
			If Units = 1 Then Riga &= "  tm"
			Messaggio = Messaggio & Riga & vbCrLf
		End If

		Mstab_Tiranti = 0
		' Tie-backs add resistance only when i_tiranti is 1. Gamma_R is R_Tiranti(1,1) when
		' TIPOLOGIA_TIRANTE matches the first entry of Tipologie_Tiranti, and R_Tiranti(2,1) for
		' any other type.
		If i_tiranti = 1 Then
			Sin_At = Math.Sin(alpha_Tir * 3.141592653589793 / 180)
			Cos_At = Math.Cos(alpha_Tir * 3.141592653589793 / 180)
			If TIPOLOGIA_TIRANTE = Tipologie_Tiranti(1) Then
				Gamma_R = CSng(R_Tiranti(1, 1))
			Else
				Gamma_R = CSng(R_Tiranti(2, 1))
			End If
			Messaggio &= vbCrLf
			Messaggio &= vbCrLf
			Messaggio &= "RESISTENZA TIRANTI DI ANCORAGGIO" & vbCrLf
			Messaggio &= "---------------------------------------------------------------------" & vbCrLf
			Messaggio = Messaggio & " Tipologia Tiranti         " & TIPOLOGIA_TIRANTE & vbCrLf
			Riga = Format(Coeff_XT, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			If Normativa = "NTC08" Then Riga = " Coeff. di Correlazione:   x      =" & Riga & " (NTC08 - Tab.6.6.III)"
			If Normativa = "NTC18" Then Riga = " Coeff. di Correlazione:   x      =" & Riga & " (NTC18 - Tab.6.6.III)"
			Messaggio = Messaggio & Riga & vbCrLf
			Riga = Format(Gamma_R, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			If Normativa = "NTC08" Then Riga = " Coeff. Parz.              gR     =" & Riga & " (NTC08 - Tab.6.6.I)"
			If Normativa = "NTC18" Then Riga = " Coeff. Parz.              gR     =" & Riga & " (NTC18 - Tab.6.6.I)"
			Messaggio = Messaggio & Riga & vbCrLf
			Riga = Format(xo_Tir, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " Posizione:                xt     =" & Riga & " m"
			Messaggio = Messaggio & Riga & vbCrLf
			Riga = Format(yo_Tir, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = "                           yt     =" & Riga & " m"
			Messaggio = Messaggio & Riga & vbCrLf
			Riga = Format(int_Tir, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " interasse:                it     =" & Riga & " m"
			Messaggio = Messaggio & Riga & vbCrLf
			Riga = Format(alpha_Tir, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " inclinazione:             at     =" & Riga & " °"
			Messaggio = Messaggio & Riga & vbCrLf
			Messaggio &= vbCrLf
			Riga = Format(Rcal_Tirante, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " Resistenza fodazione:            Ra,cal                =" & Riga
			If Units = 3 Then Riga &= " kN"
			If Units = 2 Then Riga &= " kg"
			If Units = 1 Then Riga &= "  t"
			Messaggio = Messaggio & Riga & vbCrLf
			' Rk_Tirante is read as given, and the division by x shown in its label is not
			' performed here.
			Riga = Format(Rk_Tirante, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " Resist. Caratteristica:          Ra,k  = Ra,cal/x      =" & Riga
			If Units = 3 Then Riga &= " kN"
			If Units = 2 Then Riga &= " kg"
			If Units = 1 Then Riga &= "  t"
			Messaggio = Messaggio & Riga & vbCrLf
			Rd_Tir = Rk_Tirante / Gamma_R
			Riga = Format(Rd_Tir, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " Resist. di calcolo Tirante:      Ra,d  = Ra,k/gR       =" & Riga
			If Units = 3 Then Riga &= " kN"
			If Units = 2 Then Riga &= " kg"
			If Units = 1 Then Riga &= "  t"
			Messaggio = Messaggio & Riga & vbCrLf
			' The design resistance is divided by the spacing int_Tir to give a value per metre.
			' That value is then split into components by the inclination alpha_Tir.
			Rd_Tir = Rd_Tir / int_Tir
			Riga = Format(Rd_Tir, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " Resistenza a metro di muro:      RT,d  = Ra,d/it       =" & Riga
			If Units = 3 Then Riga &= " kN"
			If Units = 2 Then Riga &= " kg"
			If Units = 1 Then Riga &= "  t"
			Messaggio = Messaggio & Riga & vbCrLf
			Riga = Format(Rd_Tir * Cos_At, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = "  componente orizzontale:         RH,d  = RT,d*cos(at)  =" & Riga
			If Units = 3 Then Riga &= " kN"
			If Units = 2 Then Riga &= " kg"
			If Units = 1 Then Riga &= "  t"
			Messaggio = Messaggio & Riga & vbCrLf
			Riga = Format(Rd_Tir * Sin_At, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = "  componente verticale:           RV,d  = RT,d*sin(at)  =" & Riga
			If Units = 3 Then Riga &= " kN"
			If Units = 2 Then Riga &= " kg"
			If Units = 1 Then Riga &= "  t"
			Messaggio = Messaggio & Riga & vbCrLf
			' The horizontal arm here is X_Centro - xo_Tir, the reverse of the convention used in
			' the point-force tables.
			Xdx = X_Centro(i, j) - xo_Tir
			Riga = Format(Xdx, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " braccio di leva della compon. vertic.:  x =" & Riga & " m"
			Messaggio = Messaggio & Riga & vbCrLf
			Ydx = Y_Centro(i, j) - yo_Tir
			Riga = Format(Ydx, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " braccio di leva della compon. orizz. :  y =" & Riga & " m"
			Messaggio = Messaggio & Riga & vbCrLf
			Messaggio &= "---------------------------------------------------------------------" & vbCrLf
			' The moment is the horizontal component times the vertical arm plus the vertical
			' component times the horizontal arm. For example, Ra,d = 100 with it = 2 m gives 50
			' per metre. At 20° the components are 46.98 and 17.10, and with arms y = 5 and x = 3
			' the moment is 234.9 + 51.3 = 286.2.
			Mstab_Tiranti = Rd_Tir * Cos_At * Ydx + Rd_Tir * Sin_At * Xdx
			Riga = Format(Mstab_Tiranti, "#####0.00")
			If Len(Riga) < 9 Then Riga = StrDup(9 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			Riga = " Mom. Resist. Tiranti:         MR,T = RH,d*y + RV,d*x   =" & Riga
			If Units = 3 Then Riga &= " kNm"
			If Units = 2 Then Riga &= " kgm"
			If Units = 1 Then Riga &= "  tm"
			Messaggio = Messaggio & Riga & vbCrLf
		End If

		' The four partial moments are published in the shared Mstab_1 to Mstab_4 and then summed
		' into SMst.
		Mstab_1 = Mstab_Conci
		Mstab_2 = Mstab_Forze
		Mstab_3 = Mstab_Pali
		Mstab_4 = Mstab_Tiranti
		SMst = Mstab_Conci + Mstab_Forze + Mstab_Pali + Mstab_Tiranti
		Messaggio &= vbCrLf
		Messaggio &= vbCrLf
		Messaggio &= "CALCOLO MOMENTO STABILIZZANTE TOTALE:" & vbCrLf
		Messaggio &= "-----------------------------------------------------------" & vbCrLf
		Messaggio &= "ATTR. e COES. LUNGO LA SUP. DI SCIVOL. ....    "
		Riga = Format(Mstab_Conci, "########0.00")
		If Len(Riga) < 12 Then Riga = StrDup(12 - Len(Riga), " ") & Riga
		Mid(Riga, Len(Riga) - 2, 1) = "."
		If Versione_DEMO = 1 Then Riga = "         -  "
		Messaggio = Messaggio & Riga & vbCrLf
		Messaggio &= "FORZE E COPPIE ESTERNE ....................    "
		Riga = Format(Mstab_Forze, "########0.00")
		If Len(Riga) < 12 Then Riga = StrDup(12 - Len(Riga), " ") & Riga
		Mid(Riga, Len(Riga) - 2, 1) = "."
		If Versione_DEMO = 1 Then Riga = "         -  "
		Messaggio = Messaggio & Riga & vbCrLf
		' Pile and tie-back lines are listed only when those elements are active, but their zero
		' values always enter the total.
		If i_micro = 1 Then
			Messaggio &= "RESISTENZA PALI DI FONDAZIONE .............    "
			Riga = Format(Mstab_Pali, "########0.00")
			If Len(Riga) < 12 Then Riga = StrDup(12 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			If Versione_DEMO = 1 Then Riga = "         -  "
			Messaggio = Messaggio & Riga & vbCrLf
		End If
		If i_tiranti = 1 Then
			Messaggio &= "RESISTENZA TIRANTI DI ANCORAGGIO ..........    "
			Riga = Format(Mstab_Tiranti, "########0.00")
			If Len(Riga) < 12 Then Riga = StrDup(12 - Len(Riga), " ") & Riga
			Mid(Riga, Len(Riga) - 2, 1) = "."
			If Versione_DEMO = 1 Then Riga = "         -  "
			Messaggio = Messaggio & Riga & vbCrLf
		End If
		Messaggio &= "-----------------------------------------------------------" & vbCrLf
		Messaggio &= "MOMENTO STABILIZZANTE TOTALE:                  "
		Riga = Format(SMst, "########0.00")
		If Len(Riga) < 12 Then Riga = StrDup(12 - Len(Riga), " ") & Riga
		Mid(Riga, Len(Riga) - 2, 1) = "."
		If Versione_DEMO = 1 Then Riga = "         -  "
		If Units = 1 Then Riga &= " [tm]"
		If Units = 2 Then Riga &= " [kgm]"
		If Units = 3 Then Riga &= " [kNm]"
		Messaggio = Messaggio & Riga & vbCrLf
		Messaggio &= vbCrLf
		Messaggio &= "FATTORE DI SICUREZZA: Fs = MSTAB/MRIB =        "
		' The safety factor is not computed here; it is read from FsMin_Fellenius(NC). It is
		' printed with three decimals, so the separator sits fourth from the end.
		Riga = Format(FsMin_Fellenius(NC), "#######0.000")
		If Len(Riga) < 12 Then Riga = StrDup(12 - Len(Riga), " ") & Riga
		Mid(Riga, Len(Riga) - 3, 1) = "."
		If Versione_DEMO = 1 Then Riga = "         -  "
		Messaggio = Messaggio & Riga & vbCrLf
		' Fs_Gstab is printed with two decimals, with its separator replaced by a dot. The table
		' reference depends on Normativa, and any other Normativa value leaves just the bare
		' number.
		Riga = Format(Fs_Gstab, "0.00")
		Mid(Riga, Len(Riga) - 2, 1) = "."
		If Normativa = "NTC08" Then Riga = "Verifica:  Coeff. parz.(NTC08-Tab.6.8.I) [Gamma_R=" & Riga & "]"
		If Normativa = "NTC18" Then Riga = "Verifica:  Coeff. parz.(NTC18-Tab.6.8.I) [Gamma_R=" & Riga & "]"
		' When Versione_DEMO is 1 no verdict is added. Otherwise the result is ok when
		' FsMin_Fellenius(NC) reaches Fs_Gstab and NV(**) when it falls short.
		If Versione_DEMO = 1 Then
		ElseIf FsMin_Fellenius(NC) >= Fs_Gstab Then
			Riga &= "    ok "
		Else
			Riga &= " NV(**)"
		End If
		Messaggio = Messaggio & Riga & vbCrLf
		Return Messaggio
	End Function

End Module
