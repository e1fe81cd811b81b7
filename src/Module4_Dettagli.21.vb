' Builds the fixed header for the report section on design passive pressures of the downstream
' layers, used only for seismic overturning checks; it takes no inputs and reads no state.
Partial Module Module4_Dettagli

	' ******************************************
	' *** TESTO INTESTAZIONE RELAZIONE DI STAMPA
	' *** PRESSIONI PASSIVE EFFICACI IN KP
	' *** RIBALTAMENTO SISMICO
	' ******************************************
	Public Function Scrivi_Intestazione_pressioni_kp_RIB() As String
		Dim Ris As String = ""

		' Two leading line breaks separate this header from any text the caller has already
		' written.
		Ris += vbCrLf
		Ris += vbCrLf
		Ris += "============================================================================================" + vbCrLf
		Ris += "***  PRESSIONI PASSIVE EFFICACI DI CALCOLO STRATI DI VALLE   ***                            " + vbCrLf
		Ris += "     PER LE SOLE VERIFICHE A RIBALTAMENTO IN CONDIZIONI SISMICHE (NTC18 - 7.11.6.2.1)       " + vbCrLf
		Ris += "============================================================================================" + vbCrLf

		Ris += "Legenda:  " + vbCrLf
		Ris += "z          = Quota a partire dal piano fondazione" + vbCrLf
		Ris += "sig_T      = Componente di tensione efficace del Terreno" + vbCrLf
		Ris += "Gamma_G1   = Coeff. di combinazione" + vbCrLf
		' The legend follows the order the terms combine: soil and surcharge parts are each scaled
		' by their factor, then summed into Sig_eff.
		Ris += "sig_Td     = sig_T * Gamma_G1 = Tensione di Calcolo del Terreno" + vbCrLf
		Ris += vbCrLf
		Ris += "sig_Q      = Componente di tensione efficace per Sovraccarico" + vbCrLf
		Ris += "Gamma_Q    = Coeff. di combinazione" + vbCrLf
		Ris += "sig_Qd     = sig_Q * Gamma_Q = Tensione di Calcolo per Sovracc." + vbCrLf
		Ris += vbCrLf
		Ris += "Sig_eff    = sig_Td + sig_Qd = Tensione Risultante efficace Disponibile" + vbCrLf
		Ris += vbCrLf
		Ris += "f_RP       = Aliquota Resistenza Passiva utilizzata" + vbCrLf
		Ris += "G_RP       = Coefficiente di sicurezza su Resistenza Passiva" + vbCrLf
		' Example: Sig_eff 100, f_RP 0.5, G_RP 1.4 gives SigP_Used = 100 * 0.5 / 1.4, about 35.7.
		Ris += "SigP_Used  = Sig_eff * f_Rp / G_Rp = Tensione Passiva utilizzata" + vbCrLf

		' The final blank line leaves a gap before any text appended after this header.
		Ris += vbCrLf
		Return Ris
	End Function
End Module
