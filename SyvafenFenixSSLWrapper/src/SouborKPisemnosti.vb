''' <summary>
''' The Athena document (písemnost) a caller's identifier is filed under, with its reference number
''' and the file last stored to it (IdSouboru 0 while none is).
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)>
Public Class SouborKPisemnosti

    <System.Runtime.InteropServices.ComVisible(True)> Public Property Identifikator() As String
    <System.Runtime.InteropServices.ComVisible(True)> Public Property IdPisemnost() As Integer
    <System.Runtime.InteropServices.ComVisible(True)> Public Property CisloJednaci() As String
    <System.Runtime.InteropServices.ComVisible(True)> Public Property IdSouboru() As Integer
    <System.Runtime.InteropServices.ComVisible(True)> Public Property Vytvoreno() As DateTime

    Public Sub New()
    End Sub
End Class
