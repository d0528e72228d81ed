' Describes a request that identifies a file of a document by document id, optional file id, link
' type and optional version, wrapped as Nacist-soubor inside the root Xrg. Callers build an
' XrgNacistsoubor, set it on Xrg.Nacistsoubor and serialize the Xrg. Leaving the version out needs
' no action because its Specified flag starts False, while sending one needs both the value and
' the flag.
Option Strict On

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace WsSsl.NacistSoubor.Request

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/nacist-soubor/request/v_1.0.0.0"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/nacist-soubor/request/v_1.0.0.0", IsNullable:=false)>  _
Public Class Xrg
    
    ''' <summary>
    ''' Nothing here omits the Nacist-soubor element, leaving an empty root.
    ''' </summary>
    Private nacistsouborField As XrgNacistsoubor
    
    Private ixsExtField As String
    
    <System.Xml.Serialization.XmlElementAttribute("Nacist-soubor")>  _
    Public Property Nacistsoubor() As XrgNacistsoubor
        Get
            Return Me.nacistsouborField
        End Get
        Set
            Me.nacistsouborField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Written as an unqualified ixsExt attribute on the root; Nothing leaves it out.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property ixsExt() As String
        Get
            Return Me.ixsExtField
        End Get
        Set
            Me.ixsExtField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/nacist-soubor/request/v_1.0.0.0")>  _
Public Class XrgNacistsoubor
    
    Private iddokumentuField As Idsubjektuintext
    
    Private idsouboruField As Idsubjektuintext
    
    Private typvazbyField As XrgNacistsouborTypvazby
    
    ''' <summary>
    ''' Version uses both Nullable and a Specified flag: flag False omits Verze-souboru, True with
    ''' Nothing sends it as xsi:nil, True with 2 sends text 2.
    ''' </summary>
    Private verzesouboruField As System.Nullable(Of Integer)
    
    Private verzesouboruFieldSpecified As Boolean
    
    <System.Xml.Serialization.XmlElementAttribute("Id-dokumentu")>  _
    Public Property Iddokumentu() As Idsubjektuintext
        Get
            Return Me.iddokumentuField
        End Get
        Set
            Me.iddokumentuField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Because of IsNullable, a Nothing file id still writes Id-souboru marked xsi:nil rather than
    ''' dropping it.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Id-souboru", IsNullable:=true)>  _
    Public Property Idsouboru() As Idsubjektuintext
        Get
            Return Me.idsouboruField
        End Get
        Set
            Me.idsouboruField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Typ-vazby")>  _
    Public Property Typvazby() As XrgNacistsouborTypvazby
        Get
            Return Me.typvazbyField
        End Get
        Set
            Me.typvazbyField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Verze-souboru", IsNullable:=true)>  _
    Public Property Verzesouboru() As System.Nullable(Of Integer)
        Get
            Return Me.verzesouboruField
        End Get
        Set
            Me.verzesouboruField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlIgnore keeps this flag out of the XML; the serializer matches it to Verzesouboru by its
    ''' name, sets it on reading when Verze-souboru is present and checks it before writing.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property VerzesouboruSpecified() As Boolean
        Get
            Return Me.verzesouboruFieldSpecified
        End Get
        Set
            Me.verzesouboruFieldSpecified = value
        End Set
    End Property
End Class

''' <summary>
''' This namespace's own copy of Id-subjektu-int-ext, a distinct .NET type from the PridatSoubor
''' copies even though the XML shape is the same.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(TypeName:="Id-subjektu-int-ext", [Namespace]:="http://www.telvovio.cz/xrg/gin/datove-typy/v_1.0.0.0")>  _
Public Class Idsubjektuintext
    
    Private externiField As Boolean = False
    
    Private valueField As String
    
    ''' <summary>
    ''' The externi attribute is skipped while False and is written only as externi="true".
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(), _
        System.ComponentModel.DefaultValueAttribute(false)>
    Public Property externi() As Boolean
        Get
            Return Me.externiField
        End Get
        Set
            Me.externiField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The identifier itself is the element's text, with externi as its only attribute.
    ''' </summary>
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

End Namespace
