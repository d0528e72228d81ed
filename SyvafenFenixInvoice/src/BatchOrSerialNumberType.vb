' Two-value enum whose member names, B and S, are used unchanged as the XML text.
Imports System
Imports System.Xml.Serialization

<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42")> _
Public Enum BatchOrSerialNumberType
    B
    S
End Enum
