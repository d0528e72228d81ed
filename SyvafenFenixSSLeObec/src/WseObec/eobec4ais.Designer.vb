Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WseObec
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="eobec4aisNewBinding", [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Class eobec4aisNewBinding
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Private SeznamDokumentuProPostoupeniOperationCompleted As System.Threading.SendOrPostCallback
        
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Friend Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.Syvafen_Fenix_SSLwrapper_WseObec_eobec4ais
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Friend Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Friend Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Friend Event SeznamDokumentuProPostoupeniCompleted As SeznamDokumentuProPostoupeniCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Friend Function SeznamDokumentuProPostoupeni(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")> ByVal SeznamDokumentuProPostoupeniRequest As SeznamDokumentuProPostoupeniRequest) As <System.Xml.Serialization.XmlElementAttribute("SeznamDokumentuProPostoupeniResponse", [Namespace]:="http://nsess.public.cz/erms/v_01_01")> SeznamDokumentuProPostoupeniResponse
            Dim results() As Object = Me.Invoke("SeznamDokumentuProPostoupeni", New Object() {SeznamDokumentuProPostoupeniRequest})
            Return CType(results(0),SeznamDokumentuProPostoupeniResponse)
        End Function
        
        '''<remarks/>
        Friend Overloads Sub SeznamDokumentuProPostoupeniAsync(ByVal SeznamDokumentuProPostoupeniRequest As SeznamDokumentuProPostoupeniRequest)
            Me.SeznamDokumentuProPostoupeniAsync(SeznamDokumentuProPostoupeniRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Friend Overloads Sub SeznamDokumentuProPostoupeniAsync(ByVal SeznamDokumentuProPostoupeniRequest As SeznamDokumentuProPostoupeniRequest, ByVal userState As Object)
            If (Me.SeznamDokumentuProPostoupeniOperationCompleted Is Nothing) Then
                Me.SeznamDokumentuProPostoupeniOperationCompleted = AddressOf Me.OnSeznamDokumentuProPostoupeniOperationCompleted
            End If
            Me.InvokeAsync("SeznamDokumentuProPostoupeni", New Object() {SeznamDokumentuProPostoupeniRequest}, Me.SeznamDokumentuProPostoupeniOperationCompleted, userState)
        End Sub
        
        Private Sub OnSeznamDokumentuProPostoupeniOperationCompleted(ByVal arg As Object)
            If (Not (Me.SeznamDokumentuProPostoupeniCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SeznamDokumentuProPostoupeniCompleted(Me, New SeznamDokumentuProPostoupeniCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Friend Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal address As String) As Boolean
            If ((address Is Nothing)  _
                        OrElse (address Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(address)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Class SpisZalozeniRequest
        
        Private udalostiPredchazejiciField As tUdalostiSyn
        
        Private profilSpisuField As tProfilSpisu
        
        Private autorizaceField As tAutorizace
        
        Private zdrojField As String
        
        Private cilField As String
        
        '''<remarks/>
        Friend Property UdalostiPredchazejici() As tUdalostiSyn
            Get
                Return Me.udalostiPredchazejiciField
            End Get
            Set
                Me.udalostiPredchazejiciField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property ProfilSpisu() As tProfilSpisu
            Get
                Return Me.profilSpisuField
            End Get
            Set
                Me.profilSpisuField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set
                Me.autorizaceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Friend Property Zdroj() As String
            Get
                Return Me.zdrojField
            End Get
            Set
                Me.zdrojField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Friend Property Cil() As String
            Get
                Return Me.cilField
            End Get
            Set
                Me.cilField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Class tUdalostiSyn
        
        Private itemsField() As Object
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("DokumentOtevreni", GetType(DokumentOtevreni)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentPostoupeni", GetType(DokumentPostoupeni)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentUprava", GetType(DokumentUprava)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentUzavreni", GetType(DokumentUzavreni)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentVlozeniDoSpisu", GetType(DokumentVlozeniDoSpisu)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentVraceni", GetType(DokumentVraceni)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentVyjmutiZeSpisu", GetType(DokumentVyjmutiZeSpisu)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentVyrizeni", GetType(DokumentVyrizeni)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentZmenaZpracovatele", GetType(DokumentZmenaZpracovatele)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentZruseni", GetType(DokumentZruseni)),  _
         System.Xml.Serialization.XmlElementAttribute("DoruceniUprava", GetType(DoruceniUprava)),  _
         System.Xml.Serialization.XmlElementAttribute("SouborNovaVerze", GetType(SouborNovaVerze)),  _
         System.Xml.Serialization.XmlElementAttribute("SouborVlozitKDokumentu", GetType(SouborVlozitKDokumentu)),  _
         System.Xml.Serialization.XmlElementAttribute("SouborVlozitKVypraveni", GetType(SouborVlozitKVypraveni)),  _
         System.Xml.Serialization.XmlElementAttribute("SouborVyjmoutZDokumentu", GetType(SouborVyjmoutZDokumentu)),  _
         System.Xml.Serialization.XmlElementAttribute("SouborVyjmoutZVypraveni", GetType(SouborVyjmoutZVypraveni)),  _
         System.Xml.Serialization.XmlElementAttribute("SouborZalozeni", GetType(SouborZalozeni)),  _
         System.Xml.Serialization.XmlElementAttribute("SouborZruseni", GetType(SouborZruseni)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisOtevreni", GetType(SpisOtevreni)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisPostoupeni", GetType(SpisPostoupeni)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisUprava", GetType(SpisUprava)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisUzavreni", GetType(SpisUzavreni)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisVraceni", GetType(SpisVraceni)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisVyrizeni", GetType(SpisVyrizeni)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisZalozeni", GetType(SpisZalozeni)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisZmenaZpracovatele", GetType(SpisZmenaZpracovatele)),  _
         System.Xml.Serialization.XmlElementAttribute("SpisZruseni", GetType(SpisZruseni)),  _
         System.Xml.Serialization.XmlElementAttribute("VypraveniDoruceno", GetType(VypraveniDoruceno)),  _
         System.Xml.Serialization.XmlElementAttribute("VypraveniPredatVypravne", GetType(VypraveniPredatVypravne)),  _
         System.Xml.Serialization.XmlElementAttribute("VypraveniUprava", GetType(VypraveniUprava)),  _
         System.Xml.Serialization.XmlElementAttribute("VypraveniVypraveno", GetType(VypraveniVypraveno)),  _
         System.Xml.Serialization.XmlElementAttribute("VypraveniZalozeni", GetType(VypraveniZalozeni)),  _
         System.Xml.Serialization.XmlElementAttribute("VypraveniZruseni", GetType(VypraveniZruseni))>  _
        Friend Property Items() As Object()
            Get
                Return Me.itemsField
            End Get
            Set
                Me.itemsField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Class DokumentOtevreni
        
        Private dokumentOtevreni1Field As tIdDokument
        
        Private autorizaceField As tAutorizace
        
        Private udalostIdField As Integer
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("DokumentOtevreni")>  _
        Friend Property DokumentOtevreni1() As tIdDokument
            Get
                Return Me.dokumentOtevreni1Field
            End Get
            Set
                Me.dokumentOtevreni1Field = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set
                Me.autorizaceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Friend Property UdalostId() As Integer
            Get
                Return Me.udalostIdField
            End Get
            Set
                Me.udalostIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Class tIdDokument
        
        Private identifikatorField As tIdentifikator
        
        Private doplnujiciDataField As tDoplnujiciData
        
        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set
                Me.identifikatorField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DoplnujiciData() As tDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set
                Me.doplnujiciDataField = value
            End Set
        End Property
        
        Public Sub New()
            MyBase.New
            Me.Identifikator = New tIdentifikator
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mvcr.cz/ess/v_1.0.0.0")>  _
    Friend Class tIdentifikator
        
        Private hodnotaIDField As String
        
        Private zdrojIDField As String
        
        '''<remarks/>
        Friend Property HodnotaID() As String
            Get
                Return Me.hodnotaIDField
            End Get
            Set
                Me.hodnotaIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property ZdrojID() As String
            Get
                Return Me.zdrojIDField
            End Get
            Set
                Me.zdrojIDField = value
            End Set
        End Property
        
        Public Sub New()
            MyBase.New
            Me.HodnotaID = ""
            Me.ZdrojID = ""
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Class tOperaceStatus
        
        Private kodField As String
        
        Private popisField As String
        
        '''<remarks/>
        Friend Property Kod() As String
            Get
                Return Me.kodField
            End Get
            Set
                Me.kodField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Friend Property Popis() As String
            Get
                Return Me.popisField
            End Get
            Set
                Me.popisField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Class tPrebirajici
        
        Private novyZpracovatelField As String
        
        Private predanoKdyField As Date
        
        Private predanoKdyFieldSpecified As Boolean
        
        '''<remarks/>
        Friend Property novyZpracovatel() As String
            Get
                Return Me.novyZpracovatelField
            End Get
            Set
                Me.novyZpracovatelField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property predanoKdy() As Date
            Get
                Return Me.predanoKdyField
            End Get
            Set
                Me.predanoKdyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property predanoKdySpecified() As Boolean
            Get
                Return Me.predanoKdyFieldSpecified
            End Get
            Set
                Me.predanoKdyFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Class tFileId
        
        Private identifikatorField As tIdentifikator
        
        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set
                Me.identifikatorField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Class tFile
        
        Private dmEncodedContentField() As Byte
        
        Private identifikatorField As tIdentifikator
        
        Private dmMimeTypeField As String
        
        Private dmFileDescrField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Friend Property dmEncodedContent() As Byte()
            Get
                Return Me.dmEncodedContentField
            End Get
            Set
                Me.dmEncodedContentField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set
                Me.identifikatorField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Friend Property dmMimeType() As String
            Get
                Return Me.dmMimeTypeField
            End Get
            Set
                Me.dmMimeTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Friend Property dmFileDescr() As String
            Get
                Return Me.dmFileDescrField
            End Get
            Set
                Me.dmFileDescrField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Class tObalka
        
        Private identifikatorField As tIdentifikator
        
        Private adresatField As tAdresat
        
        Private zasilkaInfoField As tZasilkaInfo
        
        Private obalkaObsahField() As tObalkaVypraveni
        
        Public Sub New()
            MyBase.New
        End Sub
        
        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set
                Me.identifikatorField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Adresat() As tAdresat
            Get
                Return Me.adresatField
            End Get
            Set
                Me.adresatField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property ZasilkaInfo() As tZasilkaInfo
            Get
                Return Me.zasilkaInfoField
            End Get
            Set
                Me.zasilkaInfoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("Vypraveni", IsNullable:=false)>  _
        Friend Property ObalkaObsah() As tObalkaVypraveni()
            Get
                Return Me.obalkaObsahField
            End Get
            Set
                Me.obalkaObsahField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mvcr.cz/ess/v_1.0.0.0")>  _
    Friend Class tAdresat
        
        Private subjektField As tSubjekt
        
        Private adresaField As tAdresa
        
        Public Sub New()
            MyBase.New
        End Sub
        
        '''<remarks/>
        Friend Property Subjekt() As tSubjekt
            Get
                Return Me.subjektField
            End Get
            Set
                Me.subjektField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Adresa() As tAdresa
            Get
                Return Me.adresaField
            End Get
            Set
                Me.adresaField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mvcr.cz/ess/v_1.0.0.0")>  _
    Friend Class tSubjekt
        
        Private identifikatorField() As tIdentifikator
        
        Private typSubjektuField As tSubjektTypSubjektu
        
        Private obchodniNazevField As String
        
        Private icField As String
        
        Private datumNarozeniField As Date
        
        Private datumNarozeniFieldSpecified As Boolean
        
        Private mistoNarozeniField As String
        
        Private jmenoField As String
        
        Private prijmeniField As String
        
        Private osloveniField As String
        
        Private titulPredField As String
        
        Private titulZaField As String
        
        Private funkceUtvarPopisField As String
        
        Private funkceUtvarIdentifikatorField As String
        
        Private poznamkaField As String
        
        Private adresyField As tAdresy
        
        Private doplnujiciDataField As tSubjektDoplnujiciData
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Identifikator")>  _
        Friend Property Identifikator() As tIdentifikator()
            Get
                Return Me.identifikatorField
            End Get
            Set
                Me.identifikatorField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property TypSubjektu() As tSubjektTypSubjektu
            Get
                Return Me.typSubjektuField
            End Get
            Set
                Me.typSubjektuField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property ObchodniNazev() As String
            Get
                Return Me.obchodniNazevField
            End Get
            Set
                Me.obchodniNazevField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property IC() As String
            Get
                Return Me.icField
            End Get
            Set
                Me.icField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Friend Property DatumNarozeni() As Date
            Get
                Return Me.datumNarozeniField
            End Get
            Set
                Me.datumNarozeniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property DatumNarozeniSpecified() As Boolean
            Get
                Return Me.datumNarozeniFieldSpecified
            End Get
            Set
                Me.datumNarozeniFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property MistoNarozeni() As String
            Get
                Return Me.mistoNarozeniField
            End Get
            Set
                Me.mistoNarozeniField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Jmeno() As String
            Get
                Return Me.jmenoField
            End Get
            Set
                Me.jmenoField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Prijmeni() As String
            Get
                Return Me.prijmeniField
            End Get
            Set
                Me.prijmeniField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Osloveni() As String
            Get
                Return Me.osloveniField
            End Get
            Set
                Me.osloveniField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property TitulPred() As String
            Get
                Return Me.titulPredField
            End Get
            Set
                Me.titulPredField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property TitulZa() As String
            Get
                Return Me.titulZaField
            End Get
            Set
                Me.titulZaField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property FunkceUtvarPopis() As String
            Get
                Return Me.funkceUtvarPopisField
            End Get
            Set
                Me.funkceUtvarPopisField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property FunkceUtvarIdentifikator() As String
            Get
                Return Me.funkceUtvarIdentifikatorField
            End Get
            Set
                Me.funkceUtvarIdentifikatorField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set
                Me.poznamkaField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Adresy() As tAdresy
            Get
                Return Me.adresyField
            End Get
            Set
                Me.adresyField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DoplnujiciData() As tSubjektDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set
                Me.doplnujiciDataField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mvcr.cz/ess/v_1.0.0.0")>  _
    Friend Class tAdresy
        
        Private adresaPostovniField() As tAdresaPostovni
        
        Private adresaDSField As tAdresaDS
        
        Private adresaElektronickaField() As tAdresaElektronicka
        
        Public Sub New()
            MyBase.New
        End Sub
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("AdresaPostovni")>  _
        Friend Property AdresaPostovni() As tAdresaPostovni()
            Get
                Return Me.adresaPostovniField
            End Get
            Set
                Me.adresaPostovniField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property AdresaDS() As tAdresaDS
            Get
                Return Me.adresaDSField
            End Get
            Set
                Me.adresaDSField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("AdresaElektronicka")>  _
        Friend Property AdresaElektronicka() As tAdresaElektronicka()
            Get
                Return Me.adresaElektronickaField
            End Get
            Set
                Me.adresaElektronickaField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mvcr.cz/ess/v_1.0.0.0")>  _
    Friend Class tAdresaPostovni
        
        Private identifikatorField As tIdentifikator
        
        Private obecField As String
        
        Private castObceField As String
        
        Private mestskaCastField As String
        
        Private uliceField As String
        
        Private evidencniCisloField As String
        
        Private orientacniCisloField As String
        
        Private popisneCisloField As String
        
        Private pscField As String
        
        Private zemeField As String
        
        Private ruianVazbaField As String
        
        Private poznamkaField As String
        
        Private pOBOXField As String
        
        Private typAdresyField As tAdresaPostovniTypAdresy
        
        Private typAdresyFieldSpecified As Boolean
        
        Private dodaciPostaField As String
        
        Private okresField As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set
                Me.identifikatorField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Obec() As String
            Get
                Return Me.obecField
            End Get
            Set
                Me.obecField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property CastObce() As String
            Get
                Return Me.castObceField
            End Get
            Set
                Me.castObceField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property MestskaCast() As String
            Get
                Return Me.mestskaCastField
            End Get
            Set
                Me.mestskaCastField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Ulice() As String
            Get
                Return Me.uliceField
            End Get
            Set
                Me.uliceField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property EvidencniCislo() As String
            Get
                Return Me.evidencniCisloField
            End Get
            Set
                Me.evidencniCisloField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property OrientacniCislo() As String
            Get
                Return Me.orientacniCisloField
            End Get
            Set
                Me.orientacniCisloField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property PopisneCislo() As String
            Get
                Return Me.popisneCisloField
            End Get
            Set
                Me.popisneCisloField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Psc() As String
            Get
                Return Me.pscField
            End Get
            Set
                Me.pscField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Zeme() As String
            Get
                Return Me.zemeField
            End Get
            Set
                Me.zemeField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property RuianVazba() As String
            Get
                Return Me.ruianVazbaField
            End Get
            Set
                Me.ruianVazbaField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set
                Me.poznamkaField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property POBOX() As String
            Get
                Return Me.pOBOXField
            End Get
            Set
                Me.pOBOXField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property TypAdresy() As tAdresaPostovniTypAdresy
            Get
                Return Me.typAdresyField
            End Get
            Set
                Me.typAdresyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property TypAdresySpecified() As Boolean
            Get
                Return Me.typAdresyFieldSpecified
            End Get
            Set
                Me.typAdresyFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DodaciPosta() As String
            Get
                Return Me.dodaciPostaField
            End Get
            Set
                Me.dodaciPostaField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Okres() As String
            Get
                Return Me.okresField
            End Get
            Set
                Me.okresField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mvcr.cz/ess/v_1.0.0.0")>  _
    Friend Class tAdresaDS
        
        Private idDbField As String
        
        Private orgUnitNumField As String
        
        Private orgUnitField As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        '''<remarks/>
        Friend Property IdDb() As String
            Get
                Return Me.idDbField
            End Get
            Set
                Me.idDbField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")>  _
        Friend Property OrgUnitNum() As String
            Get
                Return Me.orgUnitNumField
            End Get
            Set
                Me.orgUnitNumField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property OrgUnit() As String
            Get
                Return Me.orgUnitField
            End Get
            Set
                Me.orgUnitField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mvcr.cz/ess/v_1.0.0.0")>  _
    Friend Class tAdresaElektronicka
        
        Private identifikatorField As tIdentifikator
        
        Private typField As tAdresaElektronickaTyp
        
        Private kontaktField As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set
                Me.identifikatorField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Typ() As tAdresaElektronickaTyp
            Get
                Return Me.typField
            End Get
            Set
                Me.typField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Kontakt() As String
            Get
                Return Me.kontaktField
            End Get
            Set
                Me.kontaktField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://mvcr.cz/ess/v_1.0.0.0")>  _
    Friend Class tSubjektDoplnujiciData
        
        Private anyField() As System.Xml.XmlElement
        
        Public Sub New()
            MyBase.New
        End Sub
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAnyElementAttribute()>  _
        Friend Property Any() As System.Xml.XmlElement()
            Get
                Return Me.anyField
            End Get
            Set
                Me.anyField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mvcr.cz/ess/v_1.0.0.0")>  _
    Friend Class tAdresa
        
        Private itemField As Object
        
        Public Sub New()
            MyBase.New
        End Sub
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("AdresaDS", GetType(tAdresaDS)),  _
         System.Xml.Serialization.XmlElementAttribute("AdresaElektronicka", GetType(tAdresaElektronicka)),  _
         System.Xml.Serialization.XmlElementAttribute("AdresaPostovni", GetType(tAdresaPostovni))>  _
        Friend Property Item() As Object
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
    End Class
End Namespace
