' Describes a request message that carries file content and its metadata for a document. Xrg is
' the only class here with XmlRoot, so callers fill an XrgPridatsoubor, assign it to
' Xrg.Pridatsoubor and hand the Xrg to XmlSerializer, which turns the properties into the
' Pridat-soubor child elements in the order they are declared. Identifiers are Idsubjektuintext
' values, whose Value becomes element text and whose externi flag becomes an attribute written
' only when True.
Option Strict On

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace WsGin.PridatSoubor.Request

''' <summary>
''' The root element takes the class name Xrg in the pridat-soubor request namespace, and IsNullable
''' false means the root is never written as an xsi:nil element.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/pridat-soubor/request/v_1.0.0.0"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/pridat-soubor/request/v_1.0.0.0", IsNullable:=false)>  _
Public Class Xrg
    
    Private pridatsouborField As XrgPridatsoubor
    
    ''' <summary>
    ''' Becomes an unqualified attribute named ixsExt on the root element; Nothing leaves the
    ''' attribute out.
    ''' </summary>
    Private ixsExtField As String
    
    <System.Xml.Serialization.XmlElementAttribute("Pridat-soubor")>  _
    Public Property Pridatsoubor() As XrgPridatsoubor
        Get
            Return Me.pridatsouborField
        End Get
        Set
            Me.pridatsouborField = value
        End Set
    End Property
    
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
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/pridat-soubor/request/v_1.0.0.0")>  _
Public Class XrgPridatsoubor
    
    ''' <summary>
    ''' No IsNullable here, so a Nothing document id is omitted from the output instead of being
    ''' sent as xsi:nil, unlike Id-souboru below.
    ''' </summary>
    Private iddokumentuField As Idsubjektuintext
    
    Private idsouboruField As Idsubjektuintext
    
    Private jmenosouboruField As String
    
    Private typvazbyField As XrgPridatsouborTypvazby
    
    Private popissouboruField As String
    
    Private podrobnypopissouboruField As String
    
    Private dataField As Byte()
    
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
    ''' IsNullable True: a Nothing file id still produces an Id-souboru element marked xsi:nil, so
    ''' the element is present either way.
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
    
    <System.Xml.Serialization.XmlElementAttribute("Jmeno-souboru")>  _
    Public Property Jmenosouboru() As String
        Get
            Return Me.jmenosouboruField
        End Get
        Set
            Me.jmenosouboruField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Typ-vazby has no Specified companion, so whether it appears depends only on its own value.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Typ-vazby")>  _
    Public Property Typvazby() As XrgPridatsouborTypvazby
        Get
            Return Me.typvazbyField
        End Get
        Set
            Me.typvazbyField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Popis-souboru", IsNullable:=true)>  _
    Public Property Popissouboru() As String
        Get
            Return Me.popissouboruField
        End Get
        Set
            Me.popissouboruField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Podrobny-popis-souboru", IsNullable:=true)>  _
    Public Property Podrobnypopissouboru() As String
        Get
            Return Me.podrobnypopissouboruField
        End Get
        Set
            Me.podrobnypopissouboruField = value
        End Set
    End Property

    ''' <summary>
    ''' Bytes travel as base64 text, e.g. the three bytes 1, 2, 3 become AQID; the whole array is
    ''' held in memory, and Nothing omits the element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>
    Public Property Data() As Byte()
        Get
            Return Me.dataField
        End Get
        Set
            Me.dataField = value
        End Set
    End Property
End Class

''' <summary>
''' Declared again in each message namespace under the same schema name Id-subjektu-int-ext; these
''' are separate .NET types, so an id taken from a response object has to be copied field by field
''' into this one.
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
    ''' While externi equals this default XmlSerializer skips the attribute, so it only ever appears
    ''' as externi="true"; a missing attribute on reading leaves the field at its initializer False.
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
    ''' The id string is the element's text content, e.g. Value 42 with externi True gives an
    ''' Id-dokumentu element with text 42 carrying externi="true".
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
