Imports Syvafen.Fenix.SSL.eObec.wsEobec4Fx

''' <summary>
''' A code list of the records service (ways of dispatch, kinds and forms of consignment) read by
''' DejCiselnik; the person types are the service's own two values. The items are PolozkaCiselniku.
''' </summary>
<ComClass(Ciselnik.ClassId, Ciselnik.InterfaceId, Ciselnik.EventsId)>
Public Class Ciselnik
    ''' <summary>
    ''' These GUIDs give the class and its interfaces their COM identity. Changing them stops
    ''' existing COM clients from reaching the class.
    ''' </summary>
    Public Const ClassId As String = "0b6f3f0e-5d64-4c1e-9d0a-3a4c2f7e9b11"
    Public Const InterfaceId As String = "6c2d8a41-7f0b-4b8e-a3d5-91e0c4b2f722"
    Public Const EventsId As String = "d4e7b1c9-2a6f-4e3d-8b5c-0f9a6e3d1c33"

    ''' <summary>
    ''' Only the Friend constructor fills this list. An instance from the parameterless constructor
    ''' stays empty, so Pocet is 0.
    ''' </summary>
    Private _Polozky As New Generic.List(Of PolozkaCiselniku)

    ''' <summary>
    ''' COM creation needs a public parameterless constructor. It yields an empty list.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Friend Sub New(TypCiselniku As SslConnector.ETypCiselniku, KodAplikace As String, ws As eobec4vitaPortTypeClient, ByRef ErrorMsg As String)
        ' Person types are not requested from the service. Each name of ZalozVypraveniTYP_OSOBA
        ' becomes both the code and the text of an item.
        If TypCiselniku = SslConnector.ETypCiselniku.TYP_OSOBA Then
            For Each t In [Enum].GetNames(GetType(ZalozVypraveniTYP_OSOBA))
                _Polozky.Add(New PolozkaCiselniku(t, t))
            Next
            Return
        End If
        Dim Rq = New DejCiselnik
        Rq.EXT_APP_KOD = KodAplikace
        ' The list is matched by name, so each ETypCiselniku name sent here must also exist in
        ' DejCiselnikCISELNIK. For example, TYP_ZASILKY must appear there, or Enum.Parse throws an
        ' ArgumentException.
        Rq.CISELNIK = CType([Enum].Parse(GetType(DejCiselnikCISELNIK), TypCiselniku.ToString), DejCiselnikCISELNIK)
        Dim Rs = ws.DejCiselnik(Rq)
        ' On any RESULT other than "0", the list stays empty and only ErrorMsg is set. Exceptions
        ' from the service call pass through to the caller.
        If Rs.RESULT = "0" Then
            If Rs.RESULT_RECORDS IsNot Nothing Then
                For Each r In Rs.RESULT_RECORDS
                    _Polozky.Add(New PolozkaCiselniku(r.KOD, r.TEXT))
                Next
            End If
        Else
            ErrorMsg = Rs.ERROR_MSG
        End If
    End Sub

    Public ReadOnly Property Pocet As Integer
        Get
            Return _Polozky.Count
        End Get
    End Property

    ''' <summary>
    ''' Index is zero-based, from 0 to Pocet minus 1. Any other value throws an
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Function Polozka(Index As Integer) As PolozkaCiselniku
        Return _Polozky(Index)
    End Function

End Class
