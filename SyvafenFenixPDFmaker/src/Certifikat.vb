''' <summary>
''' Jeden řádek seznamu certifikátů pro výběr (sloupce v pořadí vlastností)
''' </summary>
Public Class Certifikat
    Public Sub New(ByVal Nazev As String, ByVal Vydavatel As String, ByVal PlatnostOd As Date, ByVal PlatnostDo As Date)
        Me.Nazev = Nazev
        Me.Vydavatel = Vydavatel
        Me.PlatnostOd = PlatnostOd
        Me.PlatnostDo = PlatnostDo
    End Sub

    Public ReadOnly Property Nazev As String
    Public ReadOnly Property Vydavatel As String
    Public ReadOnly Property PlatnostOd As Date
    Public ReadOnly Property PlatnostDo As Date
End Class
