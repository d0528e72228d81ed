Namespace Licensing

    ''' <summary>
    ''' Původní licencování (platné do zavedení licenčního záznamu v databázi): licence funkcí podle
    ''' licenčního klíče uloženého u uživatele (registr, !Spol\Licence, hodnota Klic).
    ''' Klíč ověřuje algoritmus výrobce; ten zde není, takže žádný klíč funkci nepovolí.
    ''' </summary>
    Public Class License
        Private ReadOnly _Druh As String
        Private ReadOnly _PovoleneKody As New List(Of String)

        Friend Sub New(ByVal druh As String)
            _Druh = druh
        End Sub

        Public Function IsFeatureLicensedWithCurrentKey(ByVal kod As String) As Boolean
            Dim klic As String = Registr.CtiSpolReg("Klic", "", "Licence")
            If klic = "" Then Return False
            Return _PovoleneKody.Contains(kod)
        End Function
    End Class

    Public Class LicenseFactory
        Public Function CreateFeatureLicense() As License
            Return New License("Feature")
        End Function

        Public Function CreateSubFeatureLicense() As License
            Return New License("SubFeature")
        End Function
    End Class

End Namespace
