Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsEzop

    ''' <summary>
    ''' Client of the Ezop connector web service (ASMX, SOAP 1.1): sign-on with login, password,
    ''' agenda and unit, the list of ways of delivery, sign-off.
    ''' </summary>
    <WebServiceBinding(Name:="EzopConnectorSoap", [Namespace]:="http://tempuri.org/")>
    Public Class EzopConnector
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' The SOAP action and the Wrapped, Literal style must match the service binding. The
        ''' parameter names become the request's element names, so renaming them changes the
        ''' message.
        ''' </summary>
        <SoapDocumentMethod("http://tempuri.org/Logon", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Logon(login As String, heslo As String, agenda As String, utvar As String, ByRef popis As String) As String
            ' Invoke returns the return value at index 0, followed by the ByRef parameters in
            ' declaration order, so index 1 is popis.
            Dim r = Invoke("Logon", New Object() {login, heslo, agenda, utvar})
            popis = CStr(r(1))
            Return CStr(r(0))
        End Function

        <SoapDocumentMethod("http://tempuri.org/SezZpusobDoruceni", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function SezZpusobDoruceni(session As String) As ZpusobDoruceni()
            ' Element 0 of Invoke's result is the deserialized array itself.
            Return CType(Invoke("SezZpusobDoruceni", New Object() {session})(0), ZpusobDoruceni())
        End Function

        <SoapDocumentMethod("http://tempuri.org/Logout", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub Logout(session As String)
            ' The returned array is discarded, but a SOAP fault still surfaces as an exception
            ' from Invoke.
            Invoke("Logout", New Object() {session})
        End Sub

    End Class

End Namespace
