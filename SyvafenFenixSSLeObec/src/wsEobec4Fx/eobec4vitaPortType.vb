Option Strict On
Option Explicit On

' The service contract and message wrappers of the records-service client (eobec4vitaPortTypeClient),
' written again from that client file in the form the WCF proxy generator gives them.
Namespace wsEobec4Fx

    ''' <summary>
    ''' The Namespace value here is the XML namespace in which this contract's operations and
    ''' messages are described, and each Action string below begins with it. ConfigurationName is
    ''' the key that an endpoint's contract setting in the application configuration has to match.
    ''' Renaming it without changing that setting leaves the channel factory unable to find the
    ''' endpoint when the client is built from configuration.
    ''' </summary>
    <System.ServiceModel.ServiceContractAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", ConfigurationName:="wsEobec4Fx.eobec4vitaPortType")>  _
    Public Interface eobec4vitaPortType

        ''' <summary>
        ''' Every operation has the same shape. It takes one request wrapper and returns one
        ''' response wrapper, both message contracts defined below. The Action is the contract
        ''' namespace, a slash and the operation name, and it is sent as the SOAP action so the
        ''' service can route the call. ReplyAction "*" lets the client accept the reply whatever
        ''' action it carries. XmlSerializerFormat makes the XmlSerializer, not the data contract
        ''' serializer, write and read the bodies, and SupportFaults extends that to fault details.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/DejDokumentyKPrevzetiDoExtApp", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DejDokumentyKPrevzetiDoExtApp(ByVal request As DejDokumentyKPrevzetiDoExtAppRequest) As DejDokumentyKPrevzetiDoExtAppResponse1

        ''' <summary>
        ''' The call is synchronous. The calling thread waits until the reply has been read into the
        ''' response wrapper or a fault has been raised as an exception. The request wrapper sends
        ''' only its single body element, with no extra element named after the operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/PrevezmiDokumentDoExtApp", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function PrevezmiDokumentDoExtApp(ByVal request As PrevezmiDokumentDoExtAppRequest) As PrevezmiDokumentDoExtAppResponse1

        ''' <summary>
        ''' The action text has to match what the service expects character for character, letter
        ''' case included. A misspelt action still compiles, but the service then cannot route the
        ''' message to this operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/VratDokumentZExtApp", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function VratDokumentZExtApp(ByVal request As VratDokumentZExtAppRequest) As VratDokumentZExtAppResponse1

        ''' <summary>
        ''' Request and response types pair by name. The request wrapper is the operation name plus
        ''' Request, and the response wrapper is the inner body type name plus the suffix 1. Here
        ''' ZmenDrziteleObjektuResponse1 carries a ZmenDrziteleObjektuResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/ZmenDrziteleObjektu", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ZmenDrziteleObjektu(ByVal request As ZmenDrziteleObjektuRequest) As ZmenDrziteleObjektuResponse1

        ''' <summary>
        ''' The service receives only what the wrapper's body field holds, because the wrapper adds
        ''' no element of its own. Whatever the caller puts into ZalozSpisNadDokumentem before
        ''' wrapping it is the whole request.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/ZalozSpisNadDokumentem", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ZalozSpisNadDokumentem(ByVal request As ZalozSpisNadDokumentemRequest) As ZalozSpisNadDokumentemResponse1

        ''' <summary>
        ''' The order of methods in this interface does not matter, since each operation is matched
        ''' by its Action. Adding an operation means adding a method with its own Action and a new
        ''' pair of wrappers below.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/VlozObjektDoSpisu", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function VlozObjektDoSpisu(ByVal request As VlozObjektDoSpisuRequest) As VlozObjektDoSpisuResponse1

        ''' <summary>
        ''' Renaming this method changes the operation name in the contract description, but not the
        ''' action sent on the wire. That action is fixed by the Action string written here.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/ZalozVlastniDokument", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ZalozVlastniDokument(ByVal request As ZalozVlastniDokumentRequest) As ZalozVlastniDokumentResponse1

        ''' <summary>
        ''' The contract keeps no state between operations. Each call, this one included, carries
        ''' everything the service receives inside its own request body.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/ZalozVypraveni", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ZalozVypraveni(ByVal request As ZalozVypraveniRequest) As ZalozVypraveniResponse1

        ''' <summary>
        ''' With SupportFaults on, a SOAP fault from the service reaches the caller as a
        ''' FaultException thrown from this call. It does not arrive as a returned wrapper, so an
        ''' error shows up as an exception and not as a field value.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/PredejVypraveniNaVypravnu", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function PredejVypraveniNaVypravnu(ByVal request As PredejVypraveniNaVypravnuRequest) As PredejVypraveniNaVypravnuResponse1

        ''' <summary>
        ''' Body types such as ZmenSpisZnak appear in this interface only through the wrappers.
        ''' Their XML shape comes from their own serialization attributes, not from anything
        ''' declared here.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/ZmenSpisZnak", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ZmenSpisZnak(ByVal request As ZmenSpisZnakRequest) As ZmenSpisZnakResponse1

        ''' <summary>
        ''' Because ReplyAction is "*", the client does not check the reply's action header against
        ''' a value specific to StornoDokumentu. It reads whatever reply body arrives into
        ''' StornoDokumentuResponse1.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/StornoDokumentu", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function StornoDokumentu(ByVal request As StornoDokumentuRequest) As StornoDokumentuResponse1

        ''' <summary>
        ''' Here is the path of a call. The caller builds a DejCiselnik body and passes New
        ''' DejCiselnikRequest(body). WCF then writes DejCiselnik as the only SOAP body element,
        ''' sent under the DejCiselnik action. The reply body is read into the DejCiselnikResponse
        ''' field of the returned DejCiselnikResponse1.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/DejCiselnik", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DejCiselnik(ByVal request As DejCiselnikRequest) As DejCiselnikResponse1

        ''' <summary>
        ''' The return type is the wrapper, not the inner body type. Callers reach the returned data
        ''' through the DejElektronickeObrazyResponse field of the object this call returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/DejElektronickeObrazy", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DejElektronickeObrazy(ByVal request As DejElektronickeObrazyRequest) As DejElektronickeObrazyResponse1

        ''' <summary>
        ''' DejSoubor and the next operation, UlozSoubor, share nothing in this contract beyond its
        ''' namespace. Each has its own action and its own pair of wrappers.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/DejSoubor", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DejSoubor(ByVal request As DejSouborRequest) As DejSouborResponse1

        ''' <summary>
        ''' The caller fills the request wrapper, while WCF creates the response wrapper from the
        ''' reply. The two therefore never share an instance, and changing one after the call does
        ''' not affect the other.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/UlozSoubor", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function UlozSoubor(ByVal request As UlozSouborRequest) As UlozSouborResponse1

        ''' <summary>
        ''' NactiDoruceniDS, NactiDoruceni and NactiDoruceniPosta are three separate operations with
        ''' separate actions and wrapper types. Their similar names do not let one operation's
        ''' wrapper be passed to another.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/NactiDoruceniDS", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function NactiDoruceniDS(ByVal request As NactiDoruceniDSRequest) As NactiDoruceniDSResponse1

        ''' <summary>
        ''' Option Strict On at the top of the file makes passing any wrapper other than
        ''' NactiDoruceniRequest a compile error, not a runtime conversion.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/NactiDoruceni", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function NactiDoruceni(ByVal request As NactiDoruceniRequest) As NactiDoruceniResponse1

        ''' <summary>
        ''' The namespace of each body element on the wire is set on the MessageBodyMember of its
        ''' wrapper field, not taken from the service contract attribute. For NactiDoruceniPosta,
        ''' therefore, the element namespace is the one stated on its wrapper fields below.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/NactiDoruceniPosta", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function NactiDoruceniPosta(ByVal request As NactiDoruceniPostaRequest) As NactiDoruceniPostaResponse1

        ''' <summary>
        ''' HistorickySpis follows the common naming. Its response wrapper carries the suffix 1
        ''' because the plain name HistorickySpisResponse is already used by the body type the
        ''' wrapper holds.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/HistorickySpis", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function HistorickySpis(ByVal request As HistorickySpisRequest) As HistorickySpisResponse1

        ''' <summary>
        ''' A message contract operation takes exactly one wrapper parameter, so this method cannot
        ''' simply gain a second argument. Sending more data means extending the body type inside
        ''' ZmenSpisNazevRequest.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/ZmenSpisNazev", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ZmenSpisNazev(ByVal request As ZmenSpisNazevRequest) As ZmenSpisNazevResponse1

        ''' <summary>
        ''' The body element namespace for VyridSpis is written on its wrapper fields, so changing
        ''' the contract namespace above alone does not move these elements. Both places have to be
        ''' kept in line with what the service expects.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/VyridSpis", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function VyridSpis(ByVal request As VyridSpisRequest) As VyridSpisResponse1

        ''' <summary>
        ''' The contract declares no asynchronous form of PrevzitSpis or of any other operation.
        ''' Each call here blocks its calling thread until the exchange ends.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/PrevzitSpis", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function PrevzitSpis(ByVal request As PrevzitSpisRequest) As PrevzitSpisResponse1

        ''' <summary>
        ''' Each wrapper pair belongs to one operation only. Changing the body types carried for
        ''' DejObsahSpisu affects this operation and no other method of the interface.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/DejObsahSpisu", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function DejObsahSpisu(ByVal request As DejObsahSpisuRequest) As DejObsahSpisuResponse1

        ''' <summary>
        ''' TestConnection uses the same wrapper and action scheme as the other operations. A
        ''' successful call therefore goes through the same binding, endpoint address, action
        ''' routing and XmlSerializer reading of the reply that they use.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/TestConnection", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TestConnection(ByVal request As TestConnectionRequest) As TestConnectionResponse1

        ''' <summary>
        ''' The usual naming is broken here. The response wrapper is ZmenDokumentNazevResponse with
        ''' no suffix, and its body field has the type ZmenDokumentResponse. Neither name can be
        ''' derived from the operation name the way it can for the other operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/ZmenDokumentNazev", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ZmenDokumentNazev(ByVal request As ZmenDokumentNazevRequest) As ZmenDokumentNazevResponse

        ''' <summary>
        ''' The wrappers are named after VratSpisZExterniApp, as is the Action. The body types they
        ''' carry, however, are VratSpisZExtApp and VratSpisZExtAppResponse, so the element sent is
        ''' named after the shorter form.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/VratSpisZExterniApp", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function VratSpisZExterniApp(ByVal request As VratSpisZExterniAppRequest) As VratSpisZExterniAppResponse

        ''' <summary>
        ''' VyridDokument returns to the usual pattern, with VyridDokumentResponse1 carrying a
        ''' VyridDokumentResponse. Its wrappers are the last pair in the file.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.vitasw.cz/NS/WS/SSL/VyridDokument", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function VyridDokument(ByVal request As VyridDokumentRequest) As VyridDokumentResponse1
    End Interface

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class DejDokumentyKPrevzetiDoExtAppRequest

        ''' <summary>
        ''' IsWrapped false on the class means no element named after the class is written. This
        ''' field's element therefore sits directly in the SOAP body, named after the field and
        ''' placed in the given namespace. Order 0 puts it first, and since it is the wrapper's only
        ''' body member, it forms the whole body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public DejDokumentyKPrevzetiDoExtApp As DejDokumentyKPrevzetiDoExtApp

        ''' <summary>
        ''' This parameterless constructor leaves the body field as Nothing. A caller using it has
        ''' to assign the field before sending if the service is to receive any data.
        ''' </summary>
        Public Sub New()
            ' Only the Object base constructor runs here, so nothing else is initialised.
            MyBase.New
        End Sub

        ''' <summary>
        ''' This convenience form wraps a ready body in one step. It is the usual way to build the
        ''' argument for the matching interface method.
        ''' </summary>
        Public Sub New(ByVal DejDokumentyKPrevzetiDoExtApp As DejDokumentyKPrevzetiDoExtApp)
            MyBase.New
            ' Me. is needed because the parameter has the same name as the field and hides it.
            ' Without Me., the line would assign the parameter to itself and leave the field
            ' Nothing. The reference is stored as given, with no copy and no check for Nothing.
            Me.DejDokumentyKPrevzetiDoExtApp = DejDokumentyKPrevzetiDoExtApp
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class DejDokumentyKPrevzetiDoExtAppResponse1

        ''' <summary>
        ''' WCF sets this field when it reads the reply. The suffix 1 on the class name keeps the
        ''' wrapper apart from the body type DejDokumentyKPrevzetiDoExtAppResponse that it holds.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public DejDokumentyKPrevzetiDoExtAppResponse As DejDokumentyKPrevzetiDoExtAppResponse

        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' The WCF proxy fills responses through the field, but another implementation of the
        ''' interface can use this overload to build a reply directly.
        ''' </summary>
        Public Sub New(ByVal DejDokumentyKPrevzetiDoExtAppResponse As DejDokumentyKPrevzetiDoExtAppResponse)
            MyBase.New
            Me.DejDokumentyKPrevzetiDoExtAppResponse = DejDokumentyKPrevzetiDoExtAppResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class PrevezmiDokumentDoExtAppRequest

        ''' <summary>
        ''' MessageBodyMember sets no Name, so the element name on the wire is the field name.
        ''' Renaming this field renames the element the service receives.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public PrevezmiDokumentDoExtApp As PrevezmiDokumentDoExtApp

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal PrevezmiDokumentDoExtApp As PrevezmiDokumentDoExtApp)
            MyBase.New
            Me.PrevezmiDokumentDoExtApp = PrevezmiDokumentDoExtApp
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class PrevezmiDokumentDoExtAppResponse1

        ''' <summary>
        ''' The field's type tells the XmlSerializer which class the reply element is read into, and
        ''' the namespace tells it which element to look for in the reply body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public PrevezmiDokumentDoExtAppResponse As PrevezmiDokumentDoExtAppResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal PrevezmiDokumentDoExtAppResponse As PrevezmiDokumentDoExtAppResponse)
            MyBase.New
            Me.PrevezmiDokumentDoExtAppResponse = PrevezmiDokumentDoExtAppResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class VratDokumentZExtAppRequest

        ''' <summary>
        ''' Order matters only relative to other body members of the same wrapper. With one member
        ''' per wrapper it has no effect, but a second member would need its own Order value to fix
        ''' its position.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public VratDokumentZExtApp As VratDokumentZExtApp

        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Callers write New VratDokumentZExtAppRequest(body) to get the single argument that
        ''' VratDokumentZExtApp expects.
        ''' </summary>
        Public Sub New(ByVal VratDokumentZExtApp As VratDokumentZExtApp)
            MyBase.New
            Me.VratDokumentZExtApp = VratDokumentZExtApp
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class VratDokumentZExtAppResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public VratDokumentZExtAppResponse As VratDokumentZExtAppResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal VratDokumentZExtAppResponse As VratDokumentZExtAppResponse)
            MyBase.New
            Me.VratDokumentZExtAppResponse = VratDokumentZExtAppResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ZmenDrziteleObjektuRequest

        ''' <summary>
        ''' DebuggerStepThrough on the class makes the debugger step over these constructors instead
        ''' of into them when stepping through a call.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public ZmenDrziteleObjektu As ZmenDrziteleObjektu

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal ZmenDrziteleObjektu As ZmenDrziteleObjektu)
            MyBase.New
            Me.ZmenDrziteleObjektu = ZmenDrziteleObjektu
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ZmenDrziteleObjektuResponse1

        ''' <summary>
        ''' The class is Partial, so another file can add members to this wrapper without editing
        ''' this file.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public ZmenDrziteleObjektuResponse As ZmenDrziteleObjektuResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal ZmenDrziteleObjektuResponse As ZmenDrziteleObjektuResponse)
            MyBase.New
            Me.ZmenDrziteleObjektuResponse = ZmenDrziteleObjektuResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ZalozSpisNadDokumentemRequest

        ''' <summary>
        ''' The element sent for this operation is ZalozSpisNadDokumentem, taken from this field's
        ''' name, in the namespace given here.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public ZalozSpisNadDokumentem As ZalozSpisNadDokumentem

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal ZalozSpisNadDokumentem As ZalozSpisNadDokumentem)
            MyBase.New
            Me.ZalozSpisNadDokumentem = ZalozSpisNadDokumentem
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ZalozSpisNadDokumentemResponse1

        ''' <summary>
        ''' After a successful call this field holds what the reply body contained for
        ''' ZalozSpisNadDokumentemResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public ZalozSpisNadDokumentemResponse As ZalozSpisNadDokumentemResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal ZalozSpisNadDokumentemResponse As ZalozSpisNadDokumentemResponse)
            MyBase.New
            Me.ZalozSpisNadDokumentemResponse = ZalozSpisNadDokumentemResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class VlozObjektDoSpisuRequest

        ''' <summary>
        ''' Replacing the field with a property would still need the same MessageBodyMember
        ''' attribute to keep VlozObjektDoSpisu in the body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public VlozObjektDoSpisu As VlozObjektDoSpisu

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal VlozObjektDoSpisu As VlozObjektDoSpisu)
            MyBase.New
            Me.VlozObjektDoSpisu = VlozObjektDoSpisu
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class VlozObjektDoSpisuResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public VlozObjektDoSpisuResponse As VlozObjektDoSpisuResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal VlozObjektDoSpisuResponse As VlozObjektDoSpisuResponse)
            MyBase.New
            Me.VlozObjektDoSpisuResponse = VlozObjektDoSpisuResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ZalozVlastniDokumentRequest

        ''' <summary>
        ''' The request body here has the type ZalozVlastniDokument. The wrapper adds only the
        ''' message contract attributes around it.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public ZalozVlastniDokument As ZalozVlastniDokument

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal ZalozVlastniDokument As ZalozVlastniDokument)
            MyBase.New
            Me.ZalozVlastniDokument = ZalozVlastniDokument
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ZalozVlastniDokumentResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public ZalozVlastniDokumentResponse As ZalozVlastniDokumentResponse

        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Like every wrapper constructor in this file, it stores the reference it is given, so
        ''' later changes to that object are visible through this wrapper.
        ''' </summary>
        Public Sub New(ByVal ZalozVlastniDokumentResponse As ZalozVlastniDokumentResponse)
            MyBase.New
            Me.ZalozVlastniDokumentResponse = ZalozVlastniDokumentResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ZalozVypraveniRequest

        ''' <summary>
        ''' Each request wrapper holds exactly one body field. ZalozVypraveni is that field for its
        ''' operation.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public ZalozVypraveni As ZalozVypraveni

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal ZalozVypraveni As ZalozVypraveni)
            MyBase.New
            Me.ZalozVypraveni = ZalozVypraveni
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ZalozVypraveniResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public ZalozVypraveniResponse As ZalozVypraveniResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal ZalozVypraveniResponse As ZalozVypraveniResponse)
            MyBase.New
            Me.ZalozVypraveniResponse = ZalozVypraveniResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class PredejVypraveniNaVypravnuRequest

        ''' <summary>
        ''' The field name PredejVypraveniNaVypravnu matches both the operation and the element the
        ''' service receives under that operation's action.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public PredejVypraveniNaVypravnu As PredejVypraveniNaVypravnu

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal PredejVypraveniNaVypravnu As PredejVypraveniNaVypravnu)
            MyBase.New
            Me.PredejVypraveniNaVypravnu = PredejVypraveniNaVypravnu
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class PredejVypraveniNaVypravnuResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public PredejVypraveniNaVypravnuResponse As PredejVypraveniNaVypravnuResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal PredejVypraveniNaVypravnuResponse As PredejVypraveniNaVypravnuResponse)
            MyBase.New
            Me.PredejVypraveniNaVypravnuResponse = PredejVypraveniNaVypravnuResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ZmenSpisZnakRequest

        ''' <summary>
        ''' Nothing in this wrapper checks the body before it is sent. Any validation of
        ''' ZmenSpisZnak's contents happens on the service side, if at all.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public ZmenSpisZnak As ZmenSpisZnak

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal ZmenSpisZnak As ZmenSpisZnak)
            MyBase.New
            Me.ZmenSpisZnak = ZmenSpisZnak
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ZmenSpisZnakResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public ZmenSpisZnakResponse As ZmenSpisZnakResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal ZmenSpisZnakResponse As ZmenSpisZnakResponse)
            MyBase.New
            Me.ZmenSpisZnakResponse = ZmenSpisZnakResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class StornoDokumentuRequest

        ''' <summary>
        ''' StornoDokumentu is the only body member of this request, so the SOAP body consists of
        ''' this one element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public StornoDokumentu As StornoDokumentu

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal StornoDokumentu As StornoDokumentu)
            MyBase.New
            Me.StornoDokumentu = StornoDokumentu
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class StornoDokumentuResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public StornoDokumentuResponse As StornoDokumentuResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal StornoDokumentuResponse As StornoDokumentuResponse)
            MyBase.New
            Me.StornoDokumentuResponse = StornoDokumentuResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class DejCiselnikRequest

        ''' <summary>
        ''' The body sent for DejCiselnik is the element written from this field, as traced at the
        ''' DejCiselnik operation above.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public DejCiselnik As DejCiselnik

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal DejCiselnik As DejCiselnik)
            MyBase.New
            Me.DejCiselnik = DejCiselnik
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class DejCiselnikResponse1

        ''' <summary>
        ''' Callers read DejCiselnik results from this field of the returned wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public DejCiselnikResponse As DejCiselnikResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal DejCiselnikResponse As DejCiselnikResponse)
            MyBase.New
            Me.DejCiselnikResponse = DejCiselnikResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class DejElektronickeObrazyRequest

        ''' <summary>
        ''' This field is of type DejElektronickeObrazy. The wrapper class
        ''' DejElektronickeObrazyRequest carries no XML of its own.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public DejElektronickeObrazy As DejElektronickeObrazy

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal DejElektronickeObrazy As DejElektronickeObrazy)
            MyBase.New
            Me.DejElektronickeObrazy = DejElektronickeObrazy
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class DejElektronickeObrazyResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public DejElektronickeObrazyResponse As DejElektronickeObrazyResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal DejElektronickeObrazyResponse As DejElektronickeObrazyResponse)
            MyBase.New
            Me.DejElektronickeObrazyResponse = DejElektronickeObrazyResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class DejSouborRequest

        ''' <summary>
        ''' Like the other request fields, this one starts as Nothing unless the second constructor
        ''' is used or the caller assigns it.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public DejSoubor As DejSoubor

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal DejSoubor As DejSoubor)
            MyBase.New
            Me.DejSoubor = DejSoubor
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class DejSouborResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public DejSouborResponse As DejSouborResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal DejSouborResponse As DejSouborResponse)
            MyBase.New
            Me.DejSouborResponse = DejSouborResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UlozSouborRequest

        ''' <summary>
        ''' UlozSoubor is read from here when the request is serialised, so it has to be set before
        ''' UlozSoubor is called.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public UlozSoubor As UlozSoubor

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal UlozSoubor As UlozSoubor)
            MyBase.New
            Me.UlozSoubor = UlozSoubor
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UlozSouborResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public UlozSouborResponse As UlozSouborResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal UlozSouborResponse As UlozSouborResponse)
            MyBase.New
            Me.UlozSouborResponse = UlozSouborResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class NactiDoruceniDSRequest

        ''' <summary>
        ''' The element name NactiDoruceniDS comes from this field, not from the class name
        ''' NactiDoruceniDSRequest.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public NactiDoruceniDS As NactiDoruceniDS

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal NactiDoruceniDS As NactiDoruceniDS)
            MyBase.New
            Me.NactiDoruceniDS = NactiDoruceniDS
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class NactiDoruceniDSResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public NactiDoruceniDSResponse As NactiDoruceniDSResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal NactiDoruceniDSResponse As NactiDoruceniDSResponse)
            MyBase.New
            Me.NactiDoruceniDSResponse = NactiDoruceniDSResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class NactiDoruceniRequest

        ''' <summary>
        ''' NactiDoruceni is a distinct body type from NactiDoruceniDS and NactiDoruceniPosta. This
        ''' wrapper accepts only the first.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public NactiDoruceni As NactiDoruceni

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal NactiDoruceni As NactiDoruceni)
            MyBase.New
            Me.NactiDoruceni = NactiDoruceni
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class NactiDoruceniResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public NactiDoruceniResponse As NactiDoruceniResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal NactiDoruceniResponse As NactiDoruceniResponse)
            MyBase.New
            Me.NactiDoruceniResponse = NactiDoruceniResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class NactiDoruceniPostaRequest

        ''' <summary>
        ''' The element namespace here is set on this field alone. Changing it changes the XML the
        ''' service receives for NactiDoruceniPosta.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vendor.example/NS/WS/SSL", Order:=0)>  _
        Public NactiDoruceniPosta As NactiDoruceniPosta

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal NactiDoruceniPosta As NactiDoruceniPosta)
            MyBase.New
            Me.NactiDoruceniPosta = NactiDoruceniPosta
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class NactiDoruceniPostaResponse1

        ''' <summary>
        ''' The reply element is looked for under the namespace stated here. This is the value to
        ''' look at first when NactiDoruceniPostaResponse1's field stays empty after a call.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vendor.example/NS/WS/SSL", Order:=0)>  _
        Public NactiDoruceniPostaResponse As NactiDoruceniPostaResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal NactiDoruceniPostaResponse As NactiDoruceniPostaResponse)
            MyBase.New
            Me.NactiDoruceniPostaResponse = NactiDoruceniPostaResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class HistorickySpisRequest

        ''' <summary>
        ''' HistorickySpis is written from this field, under the namespace given on this attribute.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vendor.example/NS/WS/SSL", Order:=0)>  _
        Public HistorickySpis As HistorickySpis

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal HistorickySpis As HistorickySpis)
            MyBase.New
            Me.HistorickySpis = HistorickySpis
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class HistorickySpisResponse1

        ''' <summary>
        ''' After a call, this field holds the body read from the HistorickySpis reply.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vendor.example/NS/WS/SSL", Order:=0)>  _
        Public HistorickySpisResponse As HistorickySpisResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal HistorickySpisResponse As HistorickySpisResponse)
            MyBase.New
            Me.HistorickySpisResponse = HistorickySpisResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ZmenSpisNazevRequest

        ''' <summary>
        ''' The element sent is ZmenSpisNazev, named after this field, so renaming the field changes
        ''' the message.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vendor.example/NS/WS/SSL", Order:=0)>  _
        Public ZmenSpisNazev As ZmenSpisNazev

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal ZmenSpisNazev As ZmenSpisNazev)
            MyBase.New
            Me.ZmenSpisNazev = ZmenSpisNazev
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ZmenSpisNazevResponse1

        ''' <summary>
        ''' The suffix 1 separates this wrapper from the body type ZmenSpisNazevResponse that this
        ''' field carries.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vendor.example/NS/WS/SSL", Order:=0)>  _
        Public ZmenSpisNazevResponse As ZmenSpisNazevResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal ZmenSpisNazevResponse As ZmenSpisNazevResponse)
            MyBase.New
            Me.ZmenSpisNazevResponse = ZmenSpisNazevResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class VyridSpisRequest

        ''' <summary>
        ''' The VyridSpis element is written from this field, in the namespace given on this
        ''' attribute.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public VyridSpis As VyridSpis

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal VyridSpis As VyridSpis)
            MyBase.New
            Me.VyridSpis = VyridSpis
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class VyridSpisResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public VyridSpisResponse As VyridSpisResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal VyridSpisResponse As VyridSpisResponse)
            MyBase.New
            Me.VyridSpisResponse = VyridSpisResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class PrevzitSpisRequest

        ''' <summary>
        ''' PrevzitSpis is serialised from this field when the request is sent.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public PrevzitSpis As PrevzitSpis

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal PrevzitSpis As PrevzitSpis)
            MyBase.New
            Me.PrevzitSpis = PrevzitSpis
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class PrevzitSpisResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public PrevzitSpisResponse As PrevzitSpisResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal PrevzitSpisResponse As PrevzitSpisResponse)
            MyBase.New
            Me.PrevzitSpisResponse = PrevzitSpisResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class DejObsahSpisuRequest

        ''' <summary>
        ''' DejObsahSpisu is the only body member, so the SOAP body for this call is this single
        ''' element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public DejObsahSpisu As DejObsahSpisu

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal DejObsahSpisu As DejObsahSpisu)
            MyBase.New
            Me.DejObsahSpisu = DejObsahSpisu
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class DejObsahSpisuResponse1

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public DejObsahSpisuResponse As DejObsahSpisuResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal DejObsahSpisuResponse As DejObsahSpisuResponse)
            MyBase.New
            Me.DejObsahSpisuResponse = DejObsahSpisuResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TestConnectionRequest

        ''' <summary>
        ''' TestConnection uses a body type just as the other operations do, so even this call needs
        ''' a TestConnection object set in the wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public TestConnection As TestConnection

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal TestConnection As TestConnection)
            MyBase.New
            Me.TestConnection = TestConnection
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TestConnectionResponse1

        ''' <summary>
        ''' A non-Nothing value here after the call shows that the reply body held the
        ''' TestConnectionResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public TestConnectionResponse As TestConnectionResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal TestConnectionResponse As TestConnectionResponse)
            MyBase.New
            Me.TestConnectionResponse = TestConnectionResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ZmenDokumentNazevRequest

        ''' <summary>
        ''' The request side keeps the usual pattern: the field and the element it produces are both
        ''' named ZmenDokumentNazev.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public ZmenDokumentNazev As ZmenDokumentNazev

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal ZmenDokumentNazev As ZmenDokumentNazev)
            MyBase.New
            Me.ZmenDokumentNazev = ZmenDokumentNazev
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ZmenDokumentNazevResponse

        ''' <summary>
        ''' The field is named ZmenDokumentResponse, so the reply element read into it is
        ''' ZmenDokumentResponse, not ZmenDokumentNazevResponse. Renaming it to match the wrapper
        ''' class would make the reader look for a different element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public ZmenDokumentResponse As ZmenDokumentResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal ZmenDokumentResponse As ZmenDokumentResponse)
            MyBase.New
            Me.ZmenDokumentResponse = ZmenDokumentResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class VratSpisZExterniAppRequest

        ''' <summary>
        ''' The element sent is VratSpisZExtApp, the field's name, even though the wrapper class and
        ''' the Action use VratSpisZExterniApp.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public VratSpisZExtApp As VratSpisZExtApp

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal VratSpisZExtApp As VratSpisZExtApp)
            MyBase.New
            Me.VratSpisZExtApp = VratSpisZExtApp
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class VratSpisZExterniAppResponse

        ''' <summary>
        ''' The reply is read from an element named VratSpisZExtAppResponse, after this field, so
        ''' callers reach the result through VratSpisZExtAppResponse on the returned wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public VratSpisZExtAppResponse As VratSpisZExtAppResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal VratSpisZExtAppResponse As VratSpisZExtAppResponse)
            MyBase.New
            Me.VratSpisZExtAppResponse = VratSpisZExtAppResponse
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class VyridDokumentRequest

        ''' <summary>
        ''' VyridDokument is the body element of the last request wrapper, written from this field
        ''' in the given namespace.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public VyridDokument As VyridDokument

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal VyridDokument As VyridDokument)
            MyBase.New
            Me.VyridDokument = VyridDokument
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class VyridDokumentResponse1

        ''' <summary>
        ''' This field receives the VyridDokumentResponse element of the reply, the last of the
        ''' response bodies declared in this contract.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.vitasw.cz/NS/WS/SSL", Order:=0)>  _
        Public VyridDokumentResponse As VyridDokumentResponse

        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal VyridDokumentResponse As VyridDokumentResponse)
            MyBase.New
            Me.VyridDokumentResponse = VyridDokumentResponse
        End Sub
    End Class
End Namespace
