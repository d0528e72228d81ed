' XmlSerializer turns these classes into a detail request document. The root holds one Detail-esu
' element, which carries an identifier element and a reason string. The identifier is text content
' with an optional externi flag attribute. Data nests from Xrg through XrgDetailesu to
' Idsubjektuintext, and every property only stores and returns its backing field, so no value is
' checked here.
Namespace WSgin.DetailEsuRequest
''' <summary>
''' Root element in the request namespace. IsNullable false means a Nothing root is not written as
''' an xsi:nil element.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/gin/esu/detail-esu/request/v_1.0.0.0"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/gin/esu/detail-esu/request/v_1.0.0.0", IsNullable:=false)>  _
Public Class Xrg
    
    Private detailesuField As XrgDetailesu
    
    Private ixsExtField As String
    
    <System.Xml.Serialization.XmlElementAttribute("Detail-esu")>  _
    Public Property Detailesu() As XrgDetailesu
        Get
            Return Me.detailesuField
        End Get
        Set
            Me.detailesuField = Value
        End Set
    End Property
    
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

''' <summary>
''' Anonymous type, so it has no schema type name of its own. It appears only as the content of the
''' root's Detail-esu element.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/gin/esu/detail-esu/request/v_1.0.0.0")>  _
Public Class XrgDetailesu
    
    Private idesuField As Idsubjektuintext
    
    Private duvoducelField As String
    
    ''' <summary>
    ''' With IsNullable true, a Nothing identifier is written as an Id-esu element marked xsi:nil
    ''' instead of being omitted.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Id-esu", IsNullable:=true)>  _
    Public Property Idesu() As Idsubjektuintext
        Get
            Return Me.idesuField
        End Get
        Set
            Me.idesuField = Value
        End Set
    End Property
    
    ''' <summary>
    ''' A plain string element. Unlike Id-esu, a Nothing value here is simply left out.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Duvod-ucel")>  _
    Public Property Duvoducel() As String
        Get
            Return Me.duvoducelField
        End Get
        Set
            Me.duvoducelField = Value
        End Set
    End Property
End Class

''' <summary>
''' Mapped to the schema type Id-subjektu-int-ext in a separate data-types namespace, so its XML
''' type name lives outside the request namespace.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(TypeName:="Id-subjektu-int-ext", [Namespace]:="http://www.telvovio.cz/xrg/gin/datove-typy/v_1.0.0.0")>  _
Public Class Idsubjektuintext
    
    ''' <summary>
    ''' Starts false to match the DefaultValue below. XmlSerializer skips an attribute equal to its
    ''' DefaultValue, so externi is written only when True, and a missing attribute reads back as
    ''' false.
    ''' </summary>
    Private externiField As Boolean = false
    
    Private valueField As String
    
    <System.Xml.Serialization.XmlAttributeAttribute(),  _
     System.ComponentModel.DefaultValueAttribute(false)>  _
    Public Property externi() As Boolean
        Get
            Return Me.externiField
        End Get
        Set
            Me.externiField = Value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlText puts the identifier directly into the element's text. For example, externi True with
    ''' Value 123 gives an Id-esu element with externi="true" and the text 123.
    ''' </summary>
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = Value
        End Set
    End Property
End Class
End Namespace
