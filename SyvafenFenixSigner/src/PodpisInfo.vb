''' <summary>
''' Holds descriptive details of one certificate as plain read/write properties over private fields,
''' with no validation or derived values. The ComClass attribute exposes the class to COM under the
''' class, interface and events GUIDs given as its arguments, so COM clients can read and set every
''' property.
''' </summary>
<ComClass("7c1cd736-9198-4943-9c60-d35d25b04507", "956b2712-29ac-4f82-baff-aa4372baa13a", "9f575f26-7e8d-4173-86c0-37e4c0494683")> _
Public Class PodpisInfo
    ''' <summary>
    ''' These constants repeat the GUIDs passed literally to the ComClass attribute, so edit both
    ''' together, because changing either alters the COM identity that clients register against.
    ''' </summary>
    Public Const ClassId As String = "7c1cd736-9198-4943-9c60-d35d25b04507"
    Public Const InterfaceId As String = "956b2712-29ac-4f82-baff-aa4372baa13a"
    Public Const EventsId As String = "9f575f26-7e8d-4173-86c0-37e4c0494683"


    Private _CertSubjekt As String
    Public Property CertSubjekt As String
        Get
            Return _CertSubjekt
        End Get
        Set(value As String)
            _CertSubjekt = value
        End Set
    End Property

    Private _CertVystavil As String
    Public Property CertVystavil As String
        Get
            Return _CertVystavil
        End Get
        Set(value As String)
            _CertVystavil = value
        End Set
    End Property

    ''' <summary>
    ''' Both date fields hold Date.MinValue until assigned, so an unset validity bound cannot be
    ''' told apart from that value; the string fields start as Nothing.
    ''' </summary>
    Private _CertPlatnyOd As Date
    Public Property CertPlatnyOd As Date
        Get
            Return _CertPlatnyOd
        End Get
        Set(value As Date)
            _CertPlatnyOd = value
        End Set
    End Property

    Private _CertPlatnyDo As Date
    Public Property CertPlatnyDo As Date

        Get
            Return _CertPlatnyDo
        End Get
        Set(value As Date)
            _CertPlatnyDo = value
        End Set
    End Property

    Private _CertSerialNumber As String
    Public Property CertSerialNumber As String
        Get
            Return _CertSerialNumber
        End Get
        Set(value As String)
            _CertSerialNumber = value
        End Set
    End Property

    Private _CertKryptografickyOtisk As String
    Public Property CertKryptografickyOtisk As String
        Get
            Return _CertKryptografickyOtisk
        End Get
        Set(value As String)
            _CertKryptografickyOtisk = value
        End Set
    End Property

    Private _CertAlgoritmusPodpisuCertifikatu As String
    Public Property CertAlgoritmusPodpisuCertifikatu As String
        Get
            Return _CertAlgoritmusPodpisuCertifikatu
        End Get
        Set(value As String)
            _CertAlgoritmusPodpisuCertifikatu = value
        End Set
    End Property
End Class
