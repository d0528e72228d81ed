''' <summary>
''' Spuštěná aplikace Fenix, určená zkratkou (prefix_apl v tabulce aplikace, např. "IRE", "OOU").
''' </summary>
Public Class Aplikace
    Private _Zkratka As String

    Private Sub New(ByVal zkratka As String)
        _Zkratka = zkratka
    End Sub

    Public Shared Function DejAplikaci(ByVal zkratka As String) As Aplikace
        Return New Aplikace(zkratka)
    End Function

    Public ReadOnly Property Zkratka As String
        Get
            Return _Zkratka
        End Get
    End Property
End Class
