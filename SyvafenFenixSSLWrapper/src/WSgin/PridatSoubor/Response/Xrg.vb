Option Strict On

Imports System.ComponentModel
Imports System.Xml.Serialization

' Written again in the form of the xsd.exe classes beside it (the generated file is lost).
Namespace WsGin.PridatSoubor.Response

''' <summary>
''' Root of the pridat-soubor response. The serializer accepts a document only if its root element
''' is Xrg in this versioned namespace. IsNullable False means a Nothing root is never written as
''' xsi:nil.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/pridat-soubor/response/v_1.0.0.0"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/pridat-soubor/response/v_1.0.0.0", IsNullable:=false)>  _
Public Class Xrg

    ''' <summary>
    ''' The element name is given explicitly because "Pridat-soubor" contains a hyphen, which a VB
    ''' property name cannot. If the element is missing, the property stays Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Pridat-soubor")>  _
    Public Property Pridatsoubor() As XrgPridatsoubor

    ''' <summary>
    ''' ixsExt is read from an attribute on the root element, not from a child element. It stays
    ''' Nothing when that attribute is missing.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property ixsExt() As String
End Class

End Namespace
