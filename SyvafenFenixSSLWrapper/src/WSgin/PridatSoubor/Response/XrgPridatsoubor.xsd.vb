' Maps the Pridat-soubor element of the reply to the file request: the change timestamp, the file
' id and the file version, read back through XmlSerializer. It keeps its own Idsubjektuintext copy
' in the response namespace, so ids must be copied field by field, not assigned, into request
' objects.
Option Strict On

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace WsGin.PridatSoubor.Response

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/pridat-soubor/response/v_1.0.0.0")>  _
Public Class XrgPridatsoubor
    
    ''' <summary>
    ''' Plain Date with no DataType, so it is read and written as a full xsd dateTime; if the reply
    ''' lacks the element the field keeps Date's default value.
    ''' </summary>
    Private datumzmenyField As Date
    
    Private idsouboruField As Idsubjektuintext
    
    ''' <summary>
    ''' Integer without a Specified flag: it is always written, and an absent element reads as 0.
    ''' </summary>
    Private verzesouboruField As Integer
    
    <System.Xml.Serialization.XmlElementAttribute("Datum-zmeny")>  _
    Public Property Datumzmeny() As Date
        Get
            Return Me.datumzmenyField
        End Get
        Set
            Me.datumzmenyField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Id-souboru")>  _
    Public Property Idsouboru() As Idsubjektuintext
        Get
            Return Me.idsouboruField
        End Get
        Set
            Me.idsouboruField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute("Verze-souboru")>  _
    Public Property Verzesouboru() As Integer
        Get
            Return Me.verzesouboruField
        End Get
        Set
            Me.verzesouboruField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(TypeName:="Id-subjektu-int-ext", [Namespace]:="http://www.telvovio.cz/xrg/gin/datove-typy/v_1.0.0.0")>  _
Public Class Idsubjektuintext
    
    Private externiField As Boolean = False
    
    Private valueField As String
    
    ''' <summary>
    ''' As in the request copy, the externi attribute is written only when True and reads as False
    ''' when missing.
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
