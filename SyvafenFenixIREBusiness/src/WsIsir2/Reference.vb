' Calls a SOAP search operation over HTTP and maps its XML reply onto isirWsCuzkData records and
' an isirWsCuzkStatus. IsirWsCuzkService takes its endpoint from application settings. It offers a
' blocking call and an event-based asynchronous call that send the same operation name with the
' same argument order. It switches default Windows credentials on for a localhost endpoint and off
' again when the endpoint moves elsewhere, unless the caller set them explicitly. Results come
' back as an array of records plus a status, either through a ByRef parameter or through the
' completed event. Optional values travel with Boolean ...Specified companions that decide whether
' they are sent or tell whether they were received.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WsIsir2
    
    ''' <summary>
    ''' The binding name and namespace tie the SOAP methods below to one service binding, and the
    ''' base class handles HTTP transport and XML serialization.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="IsirWsCuzkPortTypeBinding", [Namespace]:="http://isirws.cca.cz/")>  _
    Public Class IsirWsCuzkService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The completion delegate is created on the first asynchronous call and then reused for
        ''' every later call on this instance.
        ''' </summary>
        Private getIsirWsCuzkDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once anything other than the constructor's localhost branch has chosen the
        ''' credential mode. The Url setter reads this flag to decide whether it may switch default
        ''' credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The settings value is read only here, so a changed setting affects instances created
            ' afterwards and not this one.
            Me.Url = My.MySettings.Default.Syvafen_Fenix_IRE_Business_WsIsir2_IsirWsCuzkService
            ' Assigning through the shadowed property also sets the explicit flag to True, so the
            ' next line must run after it. Resetting the flag marks the choice as automatic, which
            ' lets a later move to a non-local Url undo it.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint, the current credential mode counts as deliberate, so
                ' the Url setter never changes it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' This property shadows the base Url. Code holding this object through a
        ''' SoapHttpClientProtocol reference reaches the base property and skips the credential
        ''' adjustment.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when all three conditions hold. For
                ' example, the current Url is localhost on port 8080, the flag is still False from
                ' the constructor, and the new value names another host. If the caller set
                ' UseDefaultCredentials at any point, the choice is left alone.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes MyBase directly, so the explicit flag stays False and a later
                    ' move back and forth keeps being handled automatically.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' This also shadows the base property, so setting it through a base-typed reference does
        ''' not mark the choice as explicit.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment, even one that repeats the current value, pins the credential
                ' mode against the Url setter's automatic change.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised once per finished asynchronous call, whether it succeeded, failed or was
        ''' cancelled. The results are read through the event arguments.
        ''' </summary>
        Public Event getIsirWsCuzkDataCompleted As getIsirWsCuzkDataCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal, wrapped: the parameters become unqualified child elements of a
        ''' "getIsirWsCuzkDataRequest" element, and the reply is unwrapped into the return value and
        ''' the ByRef stav. The SOAPAction header is left empty.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestElementName:="getIsirWsCuzkDataRequest", RequestNamespace:="http://isirws.cca.cz/types/", ResponseNamespace:="http://isirws.cca.cz/types/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getIsirWsCuzkData(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal ic As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal rc As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal druhVec As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal bcVec As Integer, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal bcVecSpecified As Boolean, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal rocnik As Integer, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal rocnikSpecified As Boolean, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal nazevOsoby As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal jmeno As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> ByVal datumNarozeni As Date, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")> <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal datumNarozeniSpecified As Boolean, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal maxPocetVysledku As Integer, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal maxPocetVysledkuSpecified As Boolean, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal filtrAktualniRizeni As priznakType, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal filtrAktualniRizeniSpecified As Boolean, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal vyhledatPresnouShoduJmen As priznakType, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal vyhledatPresnouShoduJmenSpecified As Boolean, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal vyhledatBezDiakritiky As priznakType, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal vyhledatBezDiakritikySpecified As Boolean, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal maxRelevanceVysledku As Integer, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal maxRelevanceVysledkuSpecified As Boolean, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByRef stav As isirWsCuzkStatus) As <System.Xml.Serialization.XmlElementAttribute("data", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)> isirWsCuzkData()
            ' The object array must list the arguments in exactly the declared parameter order,
            ' because Invoke maps them by position. Each ...Specified Boolean is not sent as an
            ' element itself. It decides whether the value before it is written: with
            ' bcVecSpecified False, bcVec is left out whatever number it holds.
            Dim results() As Object = Me.Invoke("getIsirWsCuzkData", New Object() {ic, rc, druhVec, bcVec, bcVecSpecified, rocnik, rocnikSpecified, nazevOsoby, jmeno, datumNarozeni, datumNarozeniSpecified, maxPocetVysledku, maxPocetVysledkuSpecified, filtrAktualniRizeni, filtrAktualniRizeniSpecified, vyhledatPresnouShoduJmen, vyhledatPresnouShoduJmenSpecified, vyhledatBezDiakritiky, vyhledatBezDiakritikySpecified, maxRelevanceVysledku, maxRelevanceVysledkuSpecified})
            ' Slot 1 of the reply is the ByRef status. It is assigned before the return, so the
            ' caller sees it whenever the call completes without an exception.
            stav = CType(results(1),isirWsCuzkStatus)
            ' Slot 0 is the array of "data" elements. A SOAP fault or HTTP failure throws from
            ' Invoke, so neither assignment runs.
            Return CType(results(0),isirWsCuzkData())
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState. Only one such call can then be
        ''' told apart in the completed event or cancelled by state.
        ''' </summary>
        Public Overloads Sub getIsirWsCuzkDataAsync(ByVal ic As String, ByVal rc As String, ByVal druhVec As String, ByVal bcVec As Integer, ByVal bcVecSpecified As Boolean, ByVal rocnik As Integer, ByVal rocnikSpecified As Boolean, ByVal nazevOsoby As String, ByVal jmeno As String, ByVal datumNarozeni As Date, ByVal datumNarozeniSpecified As Boolean, ByVal maxPocetVysledku As Integer, ByVal maxPocetVysledkuSpecified As Boolean, ByVal filtrAktualniRizeni As priznakType, ByVal filtrAktualniRizeniSpecified As Boolean, ByVal vyhledatPresnouShoduJmen As priznakType, ByVal vyhledatPresnouShoduJmenSpecified As Boolean, ByVal vyhledatBezDiakritiky As priznakType, ByVal vyhledatBezDiakritikySpecified As Boolean, ByVal maxRelevanceVysledku As Integer, ByVal maxRelevanceVysledkuSpecified As Boolean)
            Me.getIsirWsCuzkDataAsync(ic, rc, druhVec, bcVec, bcVecSpecified, rocnik, rocnikSpecified, nazevOsoby, jmeno, datumNarozeni, datumNarozeniSpecified, maxPocetVysledku, maxPocetVysledkuSpecified, filtrAktualniRizeni, filtrAktualniRizeniSpecified, vyhledatPresnouShoduJmen, vyhledatPresnouShoduJmenSpecified, vyhledatBezDiakritiky, vyhledatBezDiakritikySpecified, maxRelevanceVysledku, maxRelevanceVysledkuSpecified, Nothing)
        End Sub
        
        Public Overloads Sub getIsirWsCuzkDataAsync(ByVal ic As String, ByVal rc As String, ByVal druhVec As String, ByVal bcVec As Integer, ByVal bcVecSpecified As Boolean, ByVal rocnik As Integer, ByVal rocnikSpecified As Boolean, ByVal nazevOsoby As String, ByVal jmeno As String, ByVal datumNarozeni As Date, ByVal datumNarozeniSpecified As Boolean, ByVal maxPocetVysledku As Integer, ByVal maxPocetVysledkuSpecified As Boolean, ByVal filtrAktualniRizeni As priznakType, ByVal filtrAktualniRizeniSpecified As Boolean, ByVal vyhledatPresnouShoduJmen As priznakType, ByVal vyhledatPresnouShoduJmenSpecified As Boolean, ByVal vyhledatBezDiakritiky As priznakType, ByVal vyhledatBezDiakritikySpecified As Boolean, ByVal maxRelevanceVysledku As Integer, ByVal maxRelevanceVysledkuSpecified As Boolean, ByVal userState As Object)
            ' The delegate is created lazily and cached, so repeated calls do not allocate a new
            ' callback.
            If (Me.getIsirWsCuzkDataOperationCompleted Is Nothing) Then
                Me.getIsirWsCuzkDataOperationCompleted = AddressOf Me.OngetIsirWsCuzkDataOperationCompleted
            End If
            ' Returns immediately. When the reply arrives, the callback is posted through the
            ' synchronization context that was current at this call, for example the UI thread of
            ' a forms application. userState is handed back unchanged to identify the call.
            Me.InvokeAsync("getIsirWsCuzkData", New Object() {ic, rc, druhVec, bcVec, bcVecSpecified, rocnik, rocnikSpecified, nazevOsoby, jmeno, datumNarozeni, datumNarozeniSpecified, maxPocetVysledku, maxPocetVysledkuSpecified, filtrAktualniRizeni, filtrAktualniRizeniSpecified, vyhledatPresnouShoduJmen, vyhledatPresnouShoduJmenSpecified, vyhledatBezDiakritiky, vyhledatBezDiakritikySpecified, maxRelevanceVysledku, maxRelevanceVysledkuSpecified}, Me.getIsirWsCuzkDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once for each finished asynchronous call and turns the base class's generic
        ''' completion data into typed event arguments.
        ''' </summary>
        Private Sub OngetIsirWsCuzkDataOperationCompleted(ByVal arg As Object)
            ' getIsirWsCuzkDataCompletedEvent is the hidden delegate field Visual Basic creates
            ' for the event. When no handler is attached, the result is silently discarded.
            If (Not (Me.getIsirWsCuzkDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw result array is passed through unchanged, so the event arguments'
                ' readers must use the same slot order as the synchronous method: data first,
                ' status second.
                RaiseEvent getIsirWsCuzkDataCompleted(Me, New getIsirWsCuzkDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class. The userState must be the same object given to the
        ''' asynchronous call, otherwise nothing is cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Reports True only for a localhost address on a port of 1024 or above. For example,
        ''' localhost on port 8080 gives True, while localhost on the default port 80, or any other
        ''' host, gives False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing Url counts as non-local, so the constructor and setter never switch on
            ' default credentials for it.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws on a relative or malformed address, so a bad setting
            ' fails already in the constructor or in the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' One record of the search reply. Every property maps to an unqualified child element, and
    ''' string fields read back as Nothing when their element is absent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://isirws.cca.cz/types/")>  _
    Public Class isirWsCuzkData
        
        Private icField As String
        
        Private rcField As String
        
        ''' <summary>
        ''' cisloSenatu, bcVec and rocnik have no Specified partners, so they are always written,
        ''' and they read back as 0 when absent. A 0 therefore cannot be told apart from a missing
        ''' value.
        ''' </summary>
        Private cisloSenatuField As Integer
        
        Private druhVecField As String
        
        Private bcVecField As Integer
        
        Private rocnikField As Integer
        
        Private nazevOrganizaceField As String
        
        ''' <summary>
        ''' This birth date is date-only. It counts only when datumNarozeniSpecified is True,
        ''' otherwise it holds Date's default value.
        ''' </summary>
        Private datumNarozeniField As Date
        
        Private datumNarozeniFieldSpecified As Boolean
        
        Private titulPredField As String
        
        Private titulZaField As String
        
        Private jmenoField As String
        
        Private nazevOsobyField As String
        
        Private druhAdresyField As String
        
        Private mestoField As String
        
        Private uliceField As String
        
        Private cisloPopisneField As String
        
        Private okresField As String
        
        Private zemeField As String
        
        Private pscField As String
        
        Private druhStavKonkursuField As String
        
        Private urlDetailRizeniField As String
        
        ''' <summary>
        ''' Optional enum value. Check dalsiDluznikVRizeniSpecified first, because without the
        ''' element this field is just the enum's default.
        ''' </summary>
        Private dalsiDluznikVRizeniField As priznakType
        
        Private dalsiDluznikVRizeniFieldSpecified As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property ic() As String
            Get
                Return Me.icField
            End Get
            Set
                Me.icField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property rc() As String
            Get
                Return Me.rcField
            End Get
            Set
                Me.rcField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property cisloSenatu() As Integer
            Get
                Return Me.cisloSenatuField
            End Get
            Set
                Me.cisloSenatuField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property druhVec() As String
            Get
                Return Me.druhVecField
            End Get
            Set
                Me.druhVecField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property bcVec() As Integer
            Get
                Return Me.bcVecField
            End Get
            Set
                Me.bcVecField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property rocnik() As Integer
            Get
                Return Me.rocnikField
            End Get
            Set
                Me.rocnikField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nazevOrganizace() As String
            Get
                Return Me.nazevOrganizaceField
            End Get
            Set
                Me.nazevOrganizaceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property datumNarozeni() As Date
            Get
                Return Me.datumNarozeniField
            End Get
            Set
                Me.datumNarozeniField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property datumNarozeniSpecified() As Boolean
            Get
                Return Me.datumNarozeniFieldSpecified
            End Get
            Set
                Me.datumNarozeniFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property titulPred() As String
            Get
                Return Me.titulPredField
            End Get
            Set
                Me.titulPredField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property titulZa() As String
            Get
                Return Me.titulZaField
            End Get
            Set
                Me.titulZaField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property jmeno() As String
            Get
                Return Me.jmenoField
            End Get
            Set
                Me.jmenoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nazevOsoby() As String
            Get
                Return Me.nazevOsobyField
            End Get
            Set
                Me.nazevOsobyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property druhAdresy() As String
            Get
                Return Me.druhAdresyField
            End Get
            Set
                Me.druhAdresyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property mesto() As String
            Get
                Return Me.mestoField
            End Get
            Set
                Me.mestoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property ulice() As String
            Get
                Return Me.uliceField
            End Get
            Set
                Me.uliceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property cisloPopisne() As String
            Get
                Return Me.cisloPopisneField
            End Get
            Set
                Me.cisloPopisneField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property okres() As String
            Get
                Return Me.okresField
            End Get
            Set
                Me.okresField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property zeme() As String
            Get
                Return Me.zemeField
            End Get
            Set
                Me.zemeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property psc() As String
            Get
                Return Me.pscField
            End Get
            Set
                Me.pscField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property druhStavKonkursu() As String
            Get
                Return Me.druhStavKonkursuField
            End Get
            Set
                Me.druhStavKonkursuField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property urlDetailRizeni() As String
            Get
                Return Me.urlDetailRizeniField
            End Get
            Set
                Me.urlDetailRizeniField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property dalsiDluznikVRizeni() As priznakType
            Get
                Return Me.dalsiDluznikVRizeniField
            End Get
            Set
                Me.dalsiDluznikVRizeniField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dalsiDluznikVRizeniSpecified() As Boolean
            Get
                Return Me.dalsiDluznikVRizeniFieldSpecified
            End Get
            Set
                Me.dalsiDluznikVRizeniFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Status of one search call, returned beside the data array. Every numeric, date and enum
    ''' value has its own presence flag, so a caller can tell a missing value from a zero.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://isirws.cca.cz/types/")>  _
    Public Class isirWsCuzkStatus
        
        ''' <summary>
        ''' pocetVysledku is meaningful only while pocetVysledkuSpecified is True. The serializer
        ''' sets the flag to True when the element is read.
        ''' </summary>
        Private pocetVysledkuField As Integer
        
        Private pocetVysledkuFieldSpecified As Boolean
        
        ''' <summary>
        ''' relevanceVysledku follows the same rule, with relevanceVysledkuSpecified as its presence
        ''' switch.
        ''' </summary>
        Private relevanceVysledkuField As Integer
        
        Private relevanceVysledkuFieldSpecified As Boolean
        
        ''' <summary>
        ''' This date has no "date" data type, unlike datumNarozeni, so it is serialized as a full
        ''' date and time including the time of day.
        ''' </summary>
        Private casSynchronizaceField As Date
        
        Private casSynchronizaceFieldSpecified As Boolean
        
        ''' <summary>
        ''' The error code is an enum. A reply without kodChyby leaves kodChybySpecified False and
        ''' the value at the enum's default, so test the flag before treating the code as an error.
        ''' </summary>
        Private kodChybyField As kodChybyType
        
        Private kodChybyFieldSpecified As Boolean
        
        ''' <summary>
        ''' Both error texts are plain strings with no presence flag. They are Nothing when the
        ''' reply omits them.
        ''' </summary>
        Private textChybyField As String
        
        Private popisChybyField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property pocetVysledku() As Integer
            Get
                Return Me.pocetVysledkuField
            End Get
            Set
                Me.pocetVysledkuField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pocetVysledkuSpecified() As Boolean
            Get
                Return Me.pocetVysledkuFieldSpecified
            End Get
            Set
                Me.pocetVysledkuFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property relevanceVysledku() As Integer
            Get
                Return Me.relevanceVysledkuField
            End Get
            Set
                Me.relevanceVysledkuField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property relevanceVysledkuSpecified() As Boolean
            Get
                Return Me.relevanceVysledkuFieldSpecified
            End Get
            Set
                Me.relevanceVysledkuFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property casSynchronizace() As Date
            Get
                Return Me.casSynchronizaceField
            End Get
            Set
                Me.casSynchronizaceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property casSynchronizaceSpecified() As Boolean
            Get
                Return Me.casSynchronizaceFieldSpecified
            End Get
            Set
                Me.casSynchronizaceFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property kodChyby() As kodChybyType
            Get
                Return Me.kodChybyField
            End Get
            Set
                Me.kodChybyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property kodChybySpecified() As Boolean
            Get
                Return Me.kodChybyFieldSpecified
            End Get
            Set
                Me.kodChybyFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property textChyby() As String
            Get
                Return Me.textChybyField
            End Get
            Set
                Me.textChybyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property popisChyby() As String
            Get
                Return Me.popisChybyField
            End Get
            Set
                Me.popisChybyField = value
            End Set
        End Property
    End Class
    
End Namespace
