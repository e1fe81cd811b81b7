' Builds the fixed text header for the report section on effective at-rest (Ko) design pressures
' along the wall height, including a legend of the quantities shown.
Partial Module Module4_Dettagli

#Region "DinamicaTerreno-UrtoMuro"

	''' <summary>
	''' Takes no arguments and reads no shared state, so every call returns identical text, with
	''' CRLF line endings throughout.
	''' </summary>
	Public Function Scrivi_Intestazione_pressioni_ko() As String

		Dim s As String = ""

		' The two blank lines at the start separate this header from any text it is concatenated
		' after.
		s = s & vbCrLf
		s = s & vbCrLf
		s = s & "======================================================================" & vbCrLf
		s = s & "***  PRESSIONI A RIPOSO Ko EFFICACI DI CALCOLO LUNGO L'ELEVAZIONE  ***" & vbCrLf
		s = s & "======================================================================" & vbCrLf
		s = s & "Legenda:  " & vbCrLf
		s = s & "z          = Quota a partire dal piano fondazione" & vbCrLf
		s = s & "sig_T      = Componente di tensione efficace del Terreno" & vbCrLf
		s = s & "Gamma_G1   = Coeff. di combinazione" & vbCrLf
		s = s & "sig_Td     = sig_T * Gamma_G1 = Tensione di Calcolo del Terreno" & vbCrLf
		s = s & "" & vbCrLf
		s = s & "sig_Q      = Componente di tensione efficace per Sovraccarico" & vbCrLf
		s = s & "Gamma_Q    = Coeff. di combinazione" & vbCrLf
		s = s & "sig_Qd     = sig_Q * Gamma_Q = Tensione di Calcolo per Sovracc." & vbCrLf
		s = s & "" & vbCrLf
		s = s & "DS_T       = Incremento Sismico di tensione del Terreno" & vbCrLf
		s = s & "DS_Q       = Incremento Sismico di tensione per Sovraccarico" & vbCrLf
		s = s & "" & vbCrLf
		' The resultant is the sum of the two factored static stresses plus both seismic
		' increments, for example 10 + 4 + 3 + 1 = 18.
		s = s & "Sig_eff    = sig_Td + sig_Qd + DS_T + DS_q = Tensione Risultante efficace" & vbCrLf
		s = s & "" & vbCrLf

		Return s

    End Function
#End Region ' DinamicaTerreno-UrtoMuro


End Module
