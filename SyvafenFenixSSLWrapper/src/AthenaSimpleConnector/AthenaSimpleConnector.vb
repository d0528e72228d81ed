' Client-side SOAP plumbing for a remote connector service: message contracts that pair a shared
' header object with one operation's input, and a client class that sends them. Each operation on
' the client appears twice. One form takes the whole request message and satisfies the contract
' interface by passing that message straight to the channel. The other takes the header and the
' input separately, builds the request message, calls the first form through the interface and
' unwraps the result field from the reply. Channel creation, opening and endpoint selection are
' left to the ClientBase base class, set up by whichever constructor is used.
Imports System.ServiceModel
Imports Syvafen.Fenix.SSL.Wrapper.AthenaSimpleConnector

Namespace AthenaSimpleConnector
''' <summary>
''' This is a wrapped message contract. The body member is serialized inside one element named by
''' WrapperName, in the wrapper namespace. The header field goes into the SOAP header instead.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Pisemnost_New_Interni", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=True)> _
Public Class Pisemnost_New_InterniRequest
    
    ''' <summary>
    ''' Sent as a SOAP header rather than in the body. Every operation on the client below takes the
    ''' same header type next to its own input.
    ''' </summary>
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")> _
    Public SoapHeaderBase As SoapHeaderBase
    
    ''' <summary>
    ''' This is the only body member. Order 0 places it first inside the wrapper element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)> _
    Public Input As Pisemnost_New_Interni_Input

    ''' <summary>
    '''Creates a message contract for interní přijetí a zpracování pisemnosti
    ''' </summary>
    ''' <param name="SoapHeaderBase">Globální parametry služby</param>
    ''' <param name="Input">Vstupní parametry metody Pisemnost_New_Interni</param>
    Public Sub New(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As Pisemnost_New_Interni_Input)
        ' Both arguments are stored exactly as given and nothing is validated here. A Nothing
        ' header or input is not rejected at this point.
        MyBase.New()
        Me.SoapHeaderBase = SoapHeaderBase
        Me.Input = Input
    End Sub
    ''' <summary>
    ''' The parameterless form leaves both fields Nothing. The client's convenience overload for
    ''' this operation uses it and then assigns the fields itself.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
End Class

''' <summary>
''' Same layout as the request above: a header field plus one wrapped body member. Only the wrapper
''' element name and the input type differ.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="PostaOdes_New_Pisemnost", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=True)> _
Public Class PostaOdes_New_PisemnostRequest

    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")> _
    Public SoapHeaderBase As SoapHeaderBase

    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)> _
    Public Input As PostaOdes_New_Pisemnost_Input

    ''' <summary>
    ''' Creates a message contract for odesílání pisemností
    ''' </summary>
    ''' <param name="SoapHeaderBase">Globální parametry služby</param>
    ''' <param name="Input">Vstupní parametry metody PostaOdes_New_Pisemnost</param>
    Public Sub New(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As PostaOdes_New_Pisemnost_Input)
        MyBase.New()
        Me.SoapHeaderBase = SoapHeaderBase
        Me.Input = Input
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
End Class

''' <summary>
''' Same header-plus-input layout again. The wrapper element name is what separates this message
''' from the others in the same wrapper namespace.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced), _
 System.ServiceModel.MessageContractAttribute(WrapperName:="PostaOdes_Filter", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=True)> _
Public Class PostaOdes_FilterRequest

    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")> _
    Public SoapHeaderBase As SoapHeaderBase

    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)> _
    Public Input As PostaOdes_Filter_Input

    ''' <summary>
    ''' Creates a message contract for nastavení filtru pošty dle parametrů Input
    ''' </summary>
    ''' <param name="SoapHeaderBase">Globální parametry služby</param>
    ''' <param name="Input">Vstupní parametry metody PostaOdes_Filter</param>
    Public Sub New(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As PostaOdes_Filter_Input)
        MyBase.New()
        Me.SoapHeaderBase = SoapHeaderBase
        Me.Input = Input
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
End Class

''' <summary>
''' Služby obsahují souhrn operací z AthenaConnectoru.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
  System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class AthenaSimpleConnectorSoapClient
    Inherits System.ServiceModel.ClientBase(Of AthenaSimpleConnectorSoap)
    Implements AthenaSimpleConnectorSoap

    ''' <summary>
    ''' The base class reads the endpoint for this contract from application configuration. Exactly
    ''' one matching endpoint must be configured, or the base constructor fails.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Selects a named endpoint element from configuration, which is needed when several endpoints
    ''' exist for the same contract.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub

    ''' <summary>
    ''' Uses the named configuration endpoint but replaces its address with the given string.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    ''' <summary>
    ''' Bypasses configuration entirely. Binding settings, including any transport security, come
    ''' only from the Binding passed in.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub

    ''' <summary>
    ''' Contract-interface form. It hands the prepared message to the channel proxy unchanged, so
    ''' faults and communication exceptions reach the caller directly, with no handling here.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function AppInfo(ByVal request As AppInfoRequest) As AppInfoResponse Implements AthenaSimpleConnectorSoap.AppInfo
        Return MyBase.Channel.AppInfo(request)
    End Function

    ''' <summary>
    ''' Convenience form. It fills a fresh request message with the header and input, sends it
    ''' through the interface form above and returns only the result member of the reply.
    ''' </summary>
    Public Function AppInfo(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As AppInfo_Input) As AppInfo_Output
        Dim inValue As New AppInfoRequest
        inValue.SoapHeaderBase = SoapHeaderBase
        inValue.Input = Input
        ' Casting to the interface routes the call to the member that implements it, which is the
        ' request-message overload just above. It is not a recursive call to this method.
        Dim retVal As AppInfoResponse = CType(Me, AthenaSimpleConnectorSoap).AppInfo(inValue)
        Return retVal.AppInfoResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function Contact_Find_DataBox(ByVal request As Contact_Find_DataBoxRequest) As Contact_Find_DataBoxResponse Implements AthenaSimpleConnectorSoap.Contact_Find_DataBox
        Return MyBase.Channel.Contact_Find_DataBox(request)
    End Function

    ''' <summary>
    ''' The same build, send and unwrap sequence as AppInfo, here for Contact_Find_DataBox.
    ''' </summary>
    Public Function Contact_Find_DataBox(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As Contact_Find_DataBox_Input) As Contact_Find_DataBox_Output
        Dim inValue As New Contact_Find_DataBoxRequest
        inValue.SoapHeaderBase = SoapHeaderBase
        inValue.Input = Input
        Dim retVal As Contact_Find_DataBoxResponse = CType(Me, AthenaSimpleConnectorSoap).Contact_Find_DataBox(inValue)
        Return retVal.Contact_Find_DataBoxResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function Dokument_New_Pisemnost(ByVal request As Dokument_New_PisemnostRequest) As Dokument_New_PisemnostResponse Implements AthenaSimpleConnectorSoap.Dokument_New_Pisemnost
        Return MyBase.Channel.Dokument_New_Pisemnost(request)
    End Function

    ''' <summary>
    ''' The same sequence again. The header and input objects are placed into the request without
    ''' being copied, so the caller's instances are what get serialized.
    ''' </summary>
    Public Function Dokument_New_Pisemnost(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As Dokument_New_Pisemnost_Input) As Dokument_New_Pisemnost_Output
        Dim inValue As New Dokument_New_PisemnostRequest
        inValue.SoapHeaderBase = SoapHeaderBase
        inValue.Input = Input
        Dim retVal As Dokument_New_PisemnostResponse = CType(Me, AthenaSimpleConnectorSoap).Dokument_New_Pisemnost(inValue)
        Return retVal.Dokument_New_PisemnostResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function Pisemnost_View(ByVal request As Pisemnost_ViewRequest) As Pisemnost_ViewResponse Implements AthenaSimpleConnectorSoap.Pisemnost_View
        Return MyBase.Channel.Pisemnost_View(request)
    End Function

    ''' <summary>
    ''' For Pisemnost_View, the convenience form differs from the others only in its message and
    ''' result types.
    ''' </summary>
    Public Function Pisemnost_View(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As Pisemnost_View_Input) As Pisemnost_View_Output
        Dim inValue As New Pisemnost_ViewRequest
        inValue.SoapHeaderBase = SoapHeaderBase
        inValue.Input = Input
        Dim retVal As Pisemnost_ViewResponse = CType(Me, AthenaSimpleConnectorSoap).Pisemnost_View(inValue)
        Return retVal.Pisemnost_ViewResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function Pisemnost_Edit_Zpracovat(ByVal request As Pisemnost_Edit_ZpracovatRequest) As Pisemnost_Edit_ZpracovatResponse Implements AthenaSimpleConnectorSoap.Pisemnost_Edit_Zpracovat
        Return MyBase.Channel.Pisemnost_Edit_Zpracovat(request)
    End Function

    ''' <summary>
    ''' The header is passed along as-is. If the service expects header values such as credentials,
    ''' they must already be set by the caller.
    ''' </summary>
    Public Function Pisemnost_Edit_Zpracovat(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As Pisemnost_Edit_Zpracovat_Input) As Pisemnost_Edit_Zpracovat_Output
        Dim inValue As New Pisemnost_Edit_ZpracovatRequest
        inValue.SoapHeaderBase = SoapHeaderBase
        inValue.Input = Input
        Dim retVal As Pisemnost_Edit_ZpracovatResponse = CType(Me, AthenaSimpleConnectorSoap).Pisemnost_Edit_Zpracovat(inValue)
        Return retVal.Pisemnost_Edit_ZpracovatResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function Pisemnost_Filter_KeZpracovani(ByVal request As Pisemnost_Filter_KeZpracovaniRequest) As Pisemnost_Filter_KeZpracovaniResponse Implements AthenaSimpleConnectorSoap.Pisemnost_Filter_KeZpracovani
        Return MyBase.Channel.Pisemnost_Filter_KeZpracovani(request)
    End Function

    ''' <summary>
    ''' Pisemnost_Filter_KeZpracovani follows the same two-step path: the message form reaches the
    ''' channel, and this form wraps and unwraps around it.
    ''' </summary>
    Public Function Pisemnost_Filter_KeZpracovani(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As Pisemnost_Filter_KeZpracovani_Input) As Pisemnost_Filter_KeZpracovani_Output
        Dim inValue As New Pisemnost_Filter_KeZpracovaniRequest
        inValue.SoapHeaderBase = SoapHeaderBase
        inValue.Input = Input
        Dim retVal As Pisemnost_Filter_KeZpracovaniResponse = CType(Me, AthenaSimpleConnectorSoap).Pisemnost_Filter_KeZpracovani(inValue)
        Return retVal.Pisemnost_Filter_KeZpracovaniResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function Pisemnost_Edit_Odmitnout(ByVal request As Pisemnost_Edit_OdmitnoutRequest) As Pisemnost_Edit_OdmitnoutResponse Implements AthenaSimpleConnectorSoap.Pisemnost_Edit_Odmitnout
        Return MyBase.Channel.Pisemnost_Edit_Odmitnout(request)
    End Function

    ''' <summary>
    ''' Same wrapping for Pisemnost_Edit_Odmitnout. Any exception from the channel call passes
    ''' through unchanged.
    ''' </summary>
    Public Function Pisemnost_Edit_Odmitnout(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As Pisemnost_Edit_Odmitnout_Input) As Pisemnost_Edit_Odmitnout_Output
        Dim inValue As New Pisemnost_Edit_OdmitnoutRequest
        inValue.SoapHeaderBase = SoapHeaderBase
        inValue.Input = Input
        Dim retVal As Pisemnost_Edit_OdmitnoutResponse = CType(Me, AthenaSimpleConnectorSoap).Pisemnost_Edit_Odmitnout(inValue)
        Return retVal.Pisemnost_Edit_OdmitnoutResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function Pisemnost_New_Interni(ByVal request As Pisemnost_New_InterniRequest) As Pisemnost_New_InterniResponse Implements AthenaSimpleConnectorSoap.Pisemnost_New_Interni
        Return MyBase.Channel.Pisemnost_New_Interni(request)
    End Function

    Public Function Pisemnost_New_Interni(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As Pisemnost_New_Interni_Input) As Pisemnost_New_Interni_Output
        ' This uses the parameterless constructor of the contract class declared at the top of
        ' this file, then sets the two fields that class declares.
        Dim inValue As New Pisemnost_New_InterniRequest
        inValue.SoapHeaderBase = SoapHeaderBase
        inValue.Input = Input
        ' Dispatches through the interface to the request-message form, which forwards to the
        ' channel.
        Dim retVal As Pisemnost_New_InterniResponse = CType(Me, AthenaSimpleConnectorSoap).Pisemnost_New_Interni(inValue)
        Return retVal.Pisemnost_New_InterniResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function PostaOdes_New_Pisemnost(ByVal request As PostaOdes_New_PisemnostRequest) As PostaOdes_New_PisemnostResponse Implements AthenaSimpleConnectorSoap.PostaOdes_New_Pisemnost
        Return MyBase.Channel.PostaOdes_New_Pisemnost(request)
    End Function

    Public Function PostaOdes_New_Pisemnost(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As PostaOdes_New_Pisemnost_Input) As PostaOdes_New_Pisemnost_Output
        ' Builds the PostaOdes_New_PisemnostRequest declared above. For example, passing header h
        ' and input i gives a message whose SOAP header carries h and whose wrapped body carries
        ' i.
        Dim inValue As New PostaOdes_New_PisemnostRequest
        inValue.SoapHeaderBase = SoapHeaderBase
        inValue.Input = Input
        ' The reply comes back as the response message. Only its result member is handed back to
        ' the caller.
        Dim retVal As PostaOdes_New_PisemnostResponse = CType(Me, AthenaSimpleConnectorSoap).PostaOdes_New_Pisemnost(inValue)
        Return retVal.PostaOdes_New_PisemnostResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function PostaOdes_Filter(ByVal request As PostaOdes_FilterRequest) As PostaOdes_FilterResponse Implements AthenaSimpleConnectorSoap.PostaOdes_Filter
        Return MyBase.Channel.PostaOdes_Filter(request)
    End Function

    ''' <summary>
    ''' The filter call wraps its input the same way. The PostaOdes_FilterRequest from the top of
    ''' this file carries the filter input in its body.
    ''' </summary>
    Public Function PostaOdes_Filter(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As PostaOdes_Filter_Input) As PostaOdes_Filter_Output
        Dim inValue As New PostaOdes_FilterRequest
        inValue.SoapHeaderBase = SoapHeaderBase
        inValue.Input = Input
        ' The call goes to the interface member, which forwards the message unchanged to the
        ' channel.
        Dim retVal As PostaOdes_FilterResponse = CType(Me, AthenaSimpleConnectorSoap).PostaOdes_Filter(inValue)
        ' The caller receives only the filter result member. The reply message object itself is
        ' not exposed.
        Return retVal.PostaOdes_FilterResult
    End Function
End Class
End Namespace
