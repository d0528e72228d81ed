Imports System.Globalization

Namespace Methods

    ''' <summary>
    ''' Řazení textů podle české abecedy (ch za h, diakritika).
    ''' </summary>
    Public NotInheritable Class RusoCollator
        Private Shared ReadOnly Kultura As New CultureInfo("cs-CZ")

        Public Shared Function RusoStringCompare(ByVal x As String, ByVal y As String) As Integer
            Return String.Compare(x, y, Kultura, CompareOptions.IgnoreCase)
        End Function
    End Class

End Namespace
