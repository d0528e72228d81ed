''' <summary>
''' Holds a return code from ENavratKod with a description, both set only through a constructor and
''' read back through read-only properties. The parameterless constructor, which COM creation needs,
''' leaves ID at OK, the zero member, and Popis at Nothing.
''' </summary>
<ComClass(Result.ClassId, Result.InterfaceId, Result.EventsId)> Public Class Result

    Public Const ClassId As String = "c9bc39e6-5694-40ac-a682-8b0D2e2c3436"
    Public Const InterfaceId As String = "afc7001f-eb1b-45a0-896b-aa8cfaa57012"
    Public Const EventsId As String = "1fb2bfd7-3c14-44ef-bf77-8fbf1d90b79d"

    Public Enum ENavratKod
        OK = 0
        ChybaDB = 1
        ChybnyLogin = 2
        NeniOpravneni = 3
        NeplatneParametry = 4
        SluzbaNedostupna = 5
        JinaChyba = 99
    End Enum

    Dim mID As ENavratKod
    Dim mPopis As String

    Public Sub New()

    End Sub

    Public Sub New(ByVal ID As ENavratKod, ByVal Popis As String)
        mID = ID
        mPopis = Popis
    End Sub

    Public ReadOnly Property ID() As ENavratKod
        Get
            Return mID
        End Get
    End Property

    Public ReadOnly Property Popis() As String
        Get
            Return mPopis
        End Get
    End Property

End Class
