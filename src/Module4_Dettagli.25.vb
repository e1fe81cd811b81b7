' Builds and returns a fixed heading, with a symbol legend, for the design at-rest Ko effective
' pressures of the downstream soil layers; it takes no input and keeps no state.
Partial Module Module4_Dettagli

#Region "Sarcina Peso Proprio Terrapieno Ko"

#Region "Intestazione (Ko EFFICACIA VALLE)"
    Public Function Scrivi_Intestazione_pressioni_ko_VALLE() As String
        Dim Testo As String = ""
        ' Two leading line breaks set the heading apart from any text written before it.
        Testo &= vbCrLf
        Testo &= vbCrLf
        Testo &= "=================================================================" & vbCrLf
        Testo &= "*** PRESSIONI A RIPOSO Ko EFFICACI DI CALCOLO STRATI DI VALLE ***" & vbCrLf
        Testo &= "=================================================================" & vbCrLf
        Testo &= "Legenda:  " & vbCrLf
        Testo &= "z          = Quota a partire dal piano fondazione" & vbCrLf
        Testo &= "sig_T      = Componente di tensione efficace del Terreno" & vbCrLf
        Testo &= "Gamma_G1   = Coeff. di combinazione" & vbCrLf
        ' The legend defines each design stress as its component times a combination coefficient;
        ' for example sig_T 10 with Gamma_G1 1.3 gives sig_Td 13.
        Testo &= "sig_Td     = sig_T * Gamma_G1 = Tensione di Calcolo del Terreno" & vbCrLf
        Testo &= vbCrLf
        Testo &= "sig_Q      = Componente di tensione efficace per Sovraccarico" & vbCrLf
        Testo &= "Gamma_Q    = Coeff. di combinazione" & vbCrLf
        Testo &= "sig_Qd     = sig_Q * Gamma_Q = Tensione di Calcolo per Sovracc." & vbCrLf
        Testo &= vbCrLf
        Testo &= "DS_T       = Incremento Sismico di tensione del Terreno" & vbCrLf
        Testo &= "DS_Q       = Incremento Sismico di tensione per Sovraccarico" & vbCrLf
        Testo &= vbCrLf
        ' The resultant adds the four terms, so 13 + 3 + 2 + 1 gives 19.
        Testo &= "Sig_eff    = sig_Td + sig_Qd + DS_T + DS_q = Tensione Risultante efficace" & vbCrLf
        ' Every line ends in vbCrLf, and this final blank line separates the legend from the text
        ' that follows.
        Testo &= vbCrLf
        Return Testo
    End Function
#End Region

#End Region

End Module
