' Maps the root element of a DetailDokumentu request onto an object that XmlSerializer reads and
' writes. It carries one Detail-dokumentu child and an optional ixsExt attribute, and the child
' must be assigned before serializing or the element is left out.
Option Strict Off
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace WsGin.DetailDokumentu.Request
    
    ''' <summary>
    ''' AnonymousType combined with an XmlRoot in the same namespace makes Xrg itself the top-level
    ''' element, and IsNullable False keeps xsi:nil off that root.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/request/v_1.0.0.0"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/request/v_1.0.0.0", IsNullable:=false)>  _
    Public Class Xrg
        
        Private detaildokumentuField As XrgDetaildokumentu
        
        Private ixsExtField As String
        
        <System.Xml.Serialization.XmlElementAttribute("Detail-dokumentu")>  _
        Public Property Detaildokumentu() As XrgDetaildokumentu
            Get
                Return Me.detaildokumentuField
            End Get
            Set
                Me.detaildokumentuField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an attribute on the root element; a Nothing value leaves the attribute out.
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
    
End Namespace
