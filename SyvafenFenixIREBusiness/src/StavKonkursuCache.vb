''' <summary>
''' Keeps one process-wide, eagerly created instance that holds StavKonkursu objects keyed by Id in
''' a SortedDictionary. AddStavKonkursu replaces any entry with the same Id. GetStavKonkursu hands
''' out the stored object itself, while GetNewStavKonkursu returns a fresh copy made through the
''' Friend constructor. Both return Nothing for an unknown Id.
''' </summary>
Public Class StavKonkursuCache
    Private _stavKonkursuDic As New Generic.SortedDictionary(Of Integer, StavKonkursu)
    Private Shared _Instance As New StavKonkursuCache()
    Private Sub New()

    End Sub

    Public Shared ReadOnly Property Instance() As StavKonkursuCache
        Get
            Return _Instance
        End Get
    End Property

    Public Function GetStavKonkursu(stavKonkursuId As Integer) As StavKonkursu
        Dim stav As StavKonkursu = Nothing
        If _stavKonkursuDic.ContainsKey(stavKonkursuId) Then
            stav = _stavKonkursuDic.Item(stavKonkursuId)
        End If
        Return stav
    End Function

    Public Function GetNewStavKonkursu(stavKonkursuId As Integer) As StavKonkursu
        Dim stav As StavKonkursu = Nothing
        If _stavKonkursuDic.ContainsKey(stavKonkursuId) Then
            Dim s As StavKonkursu = _stavKonkursuDic.Item(stavKonkursuId)
            stav = New StavKonkursu(s.Id, s.Stav, s.Popis)
        End If
        Return stav
    End Function

    Public Sub AddStavKonkursu(stav As StavKonkursu)
        If _stavKonkursuDic.ContainsKey(stav.Id) Then
            _stavKonkursuDic.Remove(stav.Id)
        End If
        _stavKonkursuDic.Add(stav.Id, stav)
    End Sub

End Class
