''' <summary>
''' Účetní období: globální nastavení UCA_Obdobi v sau_uziv_nast, jinak běžný rok.
''' </summary>
Public NotInheritable Class UcetniObdobi
    Public Shared Function VratUcetniObdobi(ByVal connStr As String) As Integer
        Return CInt(Val(SauUzivNastaveni.GetGlobal(connStr, "UCA_Obdobi", Now.Year.ToString())))
    End Function
End Class
