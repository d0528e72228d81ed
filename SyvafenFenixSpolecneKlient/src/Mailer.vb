Imports System.Text.RegularExpressions

''' <summary>
''' Pomocné funkce pro e-mailové adresy.
''' </summary>
Public NotInheritable Class Mailer
    ''' <summary>
    ''' True pro adresu tvaru jmeno@domena.tld (bez mezer).
    ''' </summary>
    Public Shared Function VerifyEmailAddress(ByVal adresa As String) As Boolean
        If String.IsNullOrEmpty(adresa) Then Return False
        Return Regex.IsMatch(adresa.Trim(), "^[^@\s]+@[^@\s]+\.[^@\s]+$")
    End Function
End Class
