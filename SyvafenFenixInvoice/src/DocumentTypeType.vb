' Enumerates seven document types whose XML text is the digits 1 to 7, set through XmlEnum. The
' enum's own integer values start at 0, so Item3 is written as "3" but converts to the number 2.
Imports System
Imports System.Xml.Serialization

<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42")> _
Public Enum DocumentTypeType

    '<hodnota>1</hodnota>
    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    Item1

    '<hodnota>2</hodnota>
    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    Item2

    '<hodnota>3</hodnota>
    <System.Xml.Serialization.XmlEnumAttribute("3")> _
    Item3

    '<hodnota>4</hodnota>
    <System.Xml.Serialization.XmlEnumAttribute("4")> _
    Item4

    '<hodnota>5</hodnota>
    <System.Xml.Serialization.XmlEnumAttribute("5")> _
    Item5

    '<hodnota>6</hodnota>
    <System.Xml.Serialization.XmlEnumAttribute("6")> _
    Item6

    '<hodnota>7</hodnota>
    <System.Xml.Serialization.XmlEnumAttribute("7")> _
    Item7
End Enum
