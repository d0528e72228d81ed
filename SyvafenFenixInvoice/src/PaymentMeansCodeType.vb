Imports System
Imports System.Xml.Serialization

''' <summary>
''' XmlEnum maps each member to its code text. The underlying integers follow declaration order, so
''' Item42 is 2, not 42. Convert through the XML text rather than by casting, and append new codes
''' at the end to keep existing integers. Unlisted code text fails deserialization.
''' </summary>
<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42")> _
Public Enum PaymentMeansCodeType
    
    '''<comment>
    'Platba převodním příkazem, typicky však nikoliv výlučně ve formě SEPA (Single euro payments area)
    '<value>10</value>
    '<id>SO</id>
    '</comment>
    <System.Xml.Serialization.XmlEnumAttribute("10")> _
    Item10
    
    '''<comment>
    'Platba šekem, čekem, poukázáním nebo úpisem
    '<value>20</value>
    '<id>SO</id>
    '</comment>
    <System.Xml.Serialization.XmlEnumAttribute("20")> _
    Item20
    
    '''<comment>
    'Platba na účet (bankovní účet).
    '<value>42</value>
    '<id>SO</id>
    '</comment>
    <System.Xml.Serialization.XmlEnumAttribute("42")> _
    Item42
    
    '''<comment>
    'Platba platební (kreditní, debetní) kartou.
    '<value>48</value>
    '<id>SO</id>
    '</comment>
    <System.Xml.Serialization.XmlEnumAttribute("48")> _
    Item48
    
    '''<comment>
    'Platba inkasem.
    '<value>50</value>
    '<id>SO</id>
    '</comment>
    <System.Xml.Serialization.XmlEnumAttribute("50")> _
    Item50
    
    '''<comment>
    'Platba jiným způsobem.
    '<value>97</value>
    '<id>SO</id>
    '</comment>
    <System.Xml.Serialization.XmlEnumAttribute("97")> _
    Item97
End Enum
