' XmlSerializer maps this class to the root element of a detail reply. The Detail-esu child
' element maps to Detailesu and the ixsExt attribute maps to ixsExt, both in the reply namespace,
' and each property simply stores and returns its backing field.
Imports Syvafen.Fenix.SSL.Wrapper.WsGin.DetailEsu.Response

Namespace WsGin.DetailEsu.Response

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/gin/esu/detail-esu/response/v_1.0.0.0"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/gin/esu/detail-esu/response/v_1.0.0.0", IsNullable:=false)>  _
Public Class Xrg
    Private detailesuField As XrgDetailesu
    
    Private ixsExtField As String
    
    ''' <summary>
    ''' The element name contains a hyphen, so it is mapped explicitly. Without this attribute the
    ''' serializer would expect an element named Detailesu.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Detail-esu")>  _
    Public Property Detailesu() As XrgDetailesu
        Get
            Return Me.detailesuField
        End Get
        Set
            Me.detailesuField = Value
        End Set
    End Property
    
    ''' <summary>
    ''' Serialized as an attribute of the root element. When the value is Nothing, the attribute is
    ''' left out of the XML.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property ixsExt() As String
        Get
            Return Me.ixsExtField
        End Get
        Set
            Me.ixsExtField = Value
        End Set
    End Property
End Class

End Namespace
