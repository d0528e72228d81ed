Imports System
Imports System.Xml.Serialization

''' <summary>
''' Serialize as "0" and "1". Here the underlying integers happen to match the codes, unlike the
''' other code lists.
''' </summary>
<Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42")> _
Public Enum VATCalculationMethodType
    
    '''<comment>
    'Tento způsob se používá tehdy, je-li použita kalkulace na úrovni řádků (příznak u celé faktury = 0)
    '<value>0</value>
    '<id>SO</id>
    '</comment>
    <System.Xml.Serialization.XmlEnumAttribute("0")> _
    Item0
    
    '''<comment>
    'Tento způsob se používá tehdy, je-li použita kalkulace na úrovni celkové daňové povinnosti (příznak u celé faktury= 1)
    '<value>1</value>
    '<id>SO</id>
    '</comment>
    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    Item1
End Enum
