' Maps six version members to XML text through XmlEnum; for example, Item521 is written and read
' as "5.2.1". The enum's integer values run from 0 to 5.
Imports System
Imports System.Xml.Serialization

<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42")> _
Public Enum VersionType

    <System.Xml.Serialization.XmlEnumAttribute("5.2")> _
    Item52

    <System.Xml.Serialization.XmlEnumAttribute("5.2.1")> _
    Item521

    <System.Xml.Serialization.XmlEnumAttribute("5.2.2")> _
    Item522

    <System.Xml.Serialization.XmlEnumAttribute("5.2.3")> _
    Item523

    <System.Xml.Serialization.XmlEnumAttribute("5.3")> _
    Item53

    <System.Xml.Serialization.XmlEnumAttribute("5.3.1")> _
    Item531
End Enum
