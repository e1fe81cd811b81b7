' Builds the fixed Italian-language header and symbol legend for a report section on design
' passive effective pressures of the downstream layers, returned as one CRLF-delimited string.
Partial Module Module4_Dettagli

    ''' <summary>
    ''' Appends constant lines to an empty string; it reads no input or state, so every call returns
    ''' identical text.
    ''' </summary>
    Public Function Scrivi_Intestazione_pressioni_kp() As String
        Dim Mystring As String
        Mystring = ""

        Mystring += vbCrLf
        Mystring += vbCrLf
        Mystring += "=================================================================" + vbCrLf
        Mystring += "***   PRESSIONI PASSIVE EFFICACI DI CALCOLO STRATI DI VALLE   ***" + vbCrLf
        Mystring += "=================================================================" + vbCrLf
        Mystring += "Legenda:  " + vbCrLf
        Mystring += "z          = Quota a partire dal piano fondazione" + vbCrLf
        Mystring += "sig_T      = Componente di tensione efficace del Terreno" + vbCrLf
        Mystring += "Gamma_G1   = Coeff. di combinazione" + vbCrLf
        Mystring += "sig_Td     = sig_T * Gamma_G1 = Tensione di Calcolo del Terreno" + vbCrLf
        Mystring += "" + vbCrLf
        Mystring += "sig_Q      = Componente di tensione efficace per Sovraccarico" + vbCrLf
        Mystring += "Gamma_Q    = Coeff. di combinazione" + vbCrLf
        Mystring += "sig_Qd     = sig_Q * Gamma_Q = Tensione di Calcolo per Sovracc." + vbCrLf
        Mystring += "" + vbCrLf
        Mystring += "Sig_eff    = sig_Td + sig_Qd = Tensione Risultante efficace Disponibile" + vbCrLf
        Mystring += "" + vbCrLf
        Mystring += "f_RP       = Aliquota Resistenza Passiva utilizzata" + vbCrLf
        Mystring += "G_RP       = Coefficiente di sicurezza su Resistenza Passiva" + vbCrLf
        ' This is legend text only: for example, Sig_eff 100, f_RP 0.5 and G_RP 2 would give
        ' SigP_Used 25.
        Mystring += "SigP_Used  = Sig_eff * f_Rp / G_Rp = Tensione Passiva utilizzata" + vbCrLf
        Mystring += "" + vbCrLf

        ' Every line ends in vbCrLf, and the final empty line leaves a blank line after the
        ' legend.
        Return Mystring
    End Function

End Module
