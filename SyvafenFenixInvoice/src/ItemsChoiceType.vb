' Names four XML elements, Preformatted through RegisterKeptAt, in the type's namespace;
' IncludeInSchema false keeps the enum out of exported schemas.
Imports System
Imports System.Xml.Serialization

<Serializable, _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 Xml.Serialization.XmlTypeAttribute([Namespace]:="http://isdoc.cz/namespace/invoice", IncludeInSchema:=False)> _
Public Enum ItemsChoiceType

    Preformatted

    RegisterDate

    RegisterFileRef

    RegisterKeptAt
End Enum
