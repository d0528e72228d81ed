' Declares a serializable type with no fields or properties, bound by XmlType to a fixed XML
' namespace and exposed to COM. Serializing it therefore writes an element with no content.
Option Explicit On

Imports System.Xml.Serialization

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://isdoc.cz/namespace/2013"), Microsoft.VisualBasic.ComClass(LastValidDateUnboundedType.ClassId, LastValidDateUnboundedType.InterfaceId, LastValidDateUnboundedType.EventsId)> Partial Public Class LastValidDateUnboundedType
    ''' <summary>
    ''' These are the only members of the type. ComClass needs the identifiers even though the class
    ''' exposes nothing else.
    ''' </summary>
    Public Const ClassId As String = "3EF210EF-B7AC-4646-B1E7-503283A67503"
    Public Const InterfaceId As String = "695D091A-EE7F-4E7C-A72D-F0800B0E042A"
    Public Const EventsId As String = "CF1A0364-178E-4325-8DBD-CAB8F8117C12"

End Class
