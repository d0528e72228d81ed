' Holds one document type (id, name and description) for COM clients. The Friend constructor
' copies a row of the WsGin PrehledTypuDokumentu response, while the public parameterless one lets
' COM create an empty object whose properties are Nothing. The properties are plain get/set with
' no validation.
Imports System.Runtime.InteropServices

<ComClass("8A13A074-7B3C-4811-A202-76F77F19FDC5", "CA140DC8-7012-4248-AD38-A2BF1447D068", "2D3FEFE5-770C-41B4-A3FB-0DB739DA6A4B")> _
Public Class TypDokumentu

    ''' <summary>
    ''' It writes the backing fields directly instead of using the setters, which is the same here
    ''' because the setters only assign.
    ''' </summary>
    Friend Sub New(ByVal data As Syvafen.Fenix.SSL.Wrapper.WsGin.PrehledTypuDokumentu.Response.XrgPrehledtypudokumentu)
        _idTypuDokumentu = data.Idtypudokumentu
        _nazev = data.Nazevtypudokumentu
        _popis = data.Popistypudokumentu
    End Sub

    Public Sub New()

    End Sub

    Private _idTypuDokumentu As String
    <ComVisible(True)> _
    Public Property IdTypuDokumentu() As String
        Get

            Return _idTypuDokumentu
        End Get
        Set(ByVal value As String)
            _idTypuDokumentu = value
        End Set
    End Property

    Private _nazev As String
    <ComVisible(True)> _
    Public Property Nazev() As String
        Get

            Return _nazev
        End Get
        Set(ByVal value As String)
            _nazev = value
        End Set
    End Property

    Private _popis As String
    <ComVisible(True)> _
    Public Property Popis() As String
        Get

            Return _popis
        End Get
        Set(ByVal value As String)
            _popis = value
        End Set
    End Property

End Class
