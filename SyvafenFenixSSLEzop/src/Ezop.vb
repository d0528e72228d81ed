Imports Microsoft.Win32

''' <summary>
''' The Ezop records-service link: signs on with the settings the configuration tool stores under
''' HKCU\Software\VELTETRA\Fenix\Ezop (EzopUrl, EzopLogin, EzopPwd, EzopAgenda, EzopUtvar), reads
''' the ways of delivery and signs off. Result.ID 0 is success. The password is kept encrypted the way
''' the configuration tool (062) stores it.
''' </summary>
Public Class Ezop

    Private Const conUserNode As String = "HKEY_CURRENT_USER\Software\VELTETRA\Fenix\Ezop\"
    Private _ws As New wsEzop.EzopConnector

    Private Shared Function CtiReg(klic As String) As String
        Return CStr(If(Registry.GetValue(conUserNode, klic, ""), ""))
    End Function

    Public Function LogonAuto(ByRef Session As Session) As Result
        Try
            _ws.Url = CtiReg("EzopUrl")
            Dim popis As String = ""
            Dim heslo = New Syvafen.Fenix.SSL.eObec.Sifrator("PoZe_").DecryptData(CtiReg("EzopPwd"))
            Dim id = _ws.Logon(CtiReg("EzopLogin"), heslo, CtiReg("EzopAgenda"), CtiReg("EzopUtvar"), popis)
            If String.IsNullOrEmpty(id) Then Return New Result(1, popis)
            Session = New Session(id)
            Return New Result(0, "")
        Catch ex As Exception
            Return New Result(-1, ex.Message)
        End Try
    End Function

    Public Function SezZpusobDoruceni(Session As Session, ByRef ZpusobDoruceni() As ZpusobDoruceni) As Result
        ZpusobDoruceni = _ws.SezZpusobDoruceni(Session.ID)
        Return New Result(0, "")
    End Function

    Public Sub Logout(Session As Session)
        If Session IsNot Nothing Then _ws.Logout(Session.ID)
    End Sub

End Class

''' <summary>A signed-on session of the Ezop service.</summary>
Public Class Session
    Public ReadOnly Property ID As String
    Public Sub New(id As String)
        Me.ID = id
    End Sub
End Class

''' <summary>The outcome of an Ezop call: 0 = success, otherwise the service's or the link's error.</summary>
Public Class Result
    Public Property ID As Integer
    Public Property Popis As String
    Public Sub New()
    End Sub
    Public Sub New(id As Integer, popis As String)
        Me.ID = id
        Me.Popis = popis
    End Sub
End Class

''' <summary>A way of delivery (code list item of the Ezop service).</summary>
<Serializable, System.Xml.Serialization.XmlType([Namespace]:="http://tempuri.org/")>
Public Class ZpusobDoruceni
    Public Property Kod As String
    Public Property Nazev As String
End Class
