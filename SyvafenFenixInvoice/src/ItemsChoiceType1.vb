' Lists eleven element names, BIC through VariableSymbol, with no XML namespace given;
' IncludeInSchema false keeps the enum out of exported schemas.
Imports System
Imports System.Xml.Serialization

<Serializable, _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 Xml.Serialization.XmlTypeAttribute(IncludeInSchema:=False)> _
Public Enum ItemsChoiceType1

    BIC

    BankCode

    ConstantSymbol

    DocumentID

    IBAN

    ID

    IssueDate

    Name

    PaymentDueDate

    SpecificSymbol

    VariableSymbol
End Enum
