''' <summary>
''' Holds one read-only pair of a code and its text, exposed to COM under the three fixed IDs that
''' the constants repeat. The public constructor leaves both values Nothing, so only code in the
''' same assembly can fill them, through the Friend constructor.
''' </summary>
<ComClass("ad6c30b4-c443-41d0-8211-7bb5671ce1f5", "61d685b3-a146-48eb-820c-833a941ff708", "18ecfd27-99d9-4b71-931c-3f322dc68035")>
Public Class PolozkaCiselniku
    Public Const ClassId As String = "ad6c30b4-c443-41d0-8211-7bb5671ce1f5"
    Public Const InterfaceId As String = "61d685b3-a146-48eb-820c-833a941ff708"
    Public Const EventsId As String = "18ecfd27-99d9-4b71-931c-3f322dc68035"

    Private _Kod As String
    Private _Text As String

    Public Sub New()
        MyBase.New()
    End Sub

    Friend Sub New(ByVal kod As String, ByVal text As String)
        _Kod = kod
        _Text = text
    End Sub

    ''' <summary>Kod položky číselníku</summary>
    Public ReadOnly Property Kod() As String
        Get
            Return _Kod
        End Get
    End Property

    ''' <summary>Text</summary>
    Public ReadOnly Property Text() As String
        Get
            Return _Text
        End Get
    End Property

End Class
