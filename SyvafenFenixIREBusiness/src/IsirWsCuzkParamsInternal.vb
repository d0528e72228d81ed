''' <summary>
''' Wraps an IsirWsCuzkParams object and re-exposes its fields in the shape the ISIR web service
''' call takes. String fields pass straight through. Each nullable field becomes a plain value plus
''' a Boolean Specified flag that is True only when the source field has a value. WsIsirCuzkComm
''' keeps a single instance of this wrapper. Before each request it points the wrapper at new
''' parameters with SetParams, then reads every property into the call's argument list, so each read
''' goes to the object last passed in.
''' </summary>
Friend Class IsirWsCuzkParamsInternal
    ''' <summary>
    ''' Stays Nothing after the parameterless constructor until SetParams runs, so reading any
    ''' property before then throws a NullReferenceException.
    ''' </summary>
    Private _params As IsirWsCuzkParams

    Public Sub New()
    End Sub

    Public Sub New(ByVal params As IsirWsCuzkParams)
        SetParams(params)
    End Sub

    Public Sub SetParams(ByVal params As IsirWsCuzkParams)
        _params = params
    End Sub

    Public ReadOnly Property Ic As String
        Get
            Return _params.Ic
        End Get
    End Property

    Public ReadOnly Property RodneCislo As String
        Get
            Return _params.RodneCislo
        End Get
    End Property

    Public ReadOnly Property DruhVec As String
        Get
            Return _params.DruhVec
        End Get
    End Property

    Public ReadOnly Property BcVec As Integer
        Get
            If _params.BcVec.HasValue Then
                Return _params.BcVec.Value
            Else
                ' An unset value reads as 0, the same as a real 0, so only BcVecSpecified tells
                ' them apart. Rocnik, MaxPocetVysledku and MaxRelevanceVysledku follow the same
                ' pattern.
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property BcVecSpecified As Boolean
        Get
            Return _params.BcVec.HasValue
        End Get
    End Property

    Public ReadOnly Property Rocnik As Integer
        Get
            If _params.Rocnik.HasValue Then
                Return _params.Rocnik.Value
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property RocnikSpecified As Boolean
        Get
            Return _params.Rocnik.HasValue
        End Get
    End Property

    Public ReadOnly Property NazevOsoby As String
        Get
            Return _params.NazevOsoby
        End Get
    End Property

    Public ReadOnly Property Jmeno As String
        Get
            Return _params.Jmeno
        End Get
    End Property

    Public ReadOnly Property DatumNarozeni As Date
        Get
            If _params.DatumNarozeni.HasValue Then
                Return _params.DatumNarozeni.Value
            Else
                ' An unset birth date reads as Date.MinValue, and DatumNarozeniSpecified is then
                ' False.
                Return Date.MinValue
            End If
        End Get
    End Property

    Public ReadOnly Property DatumNarozeniSpecified As Boolean
        Get
            Return _params.DatumNarozeni.HasValue
        End Get
    End Property

    Public ReadOnly Property MaxPocetVysledku As Integer
        Get
            If _params.MaxPocetVysledku.HasValue Then
                Return _params.MaxPocetVysledku.Value
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property MaxPocetVysledkuSpecified As Boolean
        Get
            Return _params.MaxPocetVysledku.HasValue
        End Get
    End Property

    Public ReadOnly Property FiltrAktualniRizeni As WsIsir2.priznakType
        Get
            Return GetPriznakTypeValue(_params.FiltrAktualniRizeni)
        End Get
    End Property

    Public ReadOnly Property FiltrAktualniRizeniSpecified As Boolean
        Get
            Return _params.FiltrAktualniRizeni.HasValue
        End Get
    End Property

    Public ReadOnly Property VyhledatPresnouShoduJmen As WsIsir2.priznakType
        Get
            Return GetPriznakTypeValue(_params.VyhledatPresnouShoduJmen)
        End Get
    End Property

    Public ReadOnly Property VyhledatPresnouShoduJmenSpecified As Boolean
        Get
            Return _params.VyhledatPresnouShoduJmen.HasValue
        End Get
    End Property

    Public ReadOnly Property VyhledatBezDiakritiky As WsIsir2.priznakType
        Get
            Return GetPriznakTypeValue(_params.VyhledatBezDiakritiky)
        End Get
    End Property

    Public ReadOnly Property VyhledatBezDiakritikySpecified As Boolean
        Get
            Return _params.VyhledatBezDiakritiky.HasValue
        End Get
    End Property

    Public ReadOnly Property MaxRelevanceVysledku As Integer
        Get
            If _params.MaxRelevanceVysledku.HasValue Then
                Return _params.MaxRelevanceVysledku.Value
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property MaxRelevanceVysledkuSpecified As Boolean
        Get
            Return _params.MaxRelevanceVysledku.HasValue
        End Get
    End Property

    ''' <summary>
    ''' Maps True to T and False to F. A missing value also yields T, so the returned flag alone
    ''' cannot show whether the caller set it; only the paired Specified property does. For example,
    ''' Nothing gives T with Specified False.
    ''' </summary>
    Private Shared Function GetPriznakTypeValue(ByVal priznak As Boolean?) As WsIsir2.priznakType
        If priznak.HasValue Then
            If priznak.Value Then
                Return WsIsir2.priznakType.T
            Else
                Return WsIsir2.priznakType.F
            End If
        Else
            Return WsIsir2.priznakType.T
        End If
    End Function
End Class
