Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

' Types of the pain.001.001.03 schema that the classes beside this file use (ISO 20022 code lists
' and the small address/reporting records), in the form xsd.exe writes them.

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03")>
Public Class PostalAddress6
    ''' <summary>
    ''' AdrTp is an enum, so it always holds a value. XmlSerializer writes the AdrTp element only
    ''' while AdrTpSpecified is True, so set both to emit an address type.
    ''' </summary>
    Public Property AdrTp As AddressType2Code
    <XmlIgnore()> Public Property AdrTpSpecified As Boolean
    Public Property Dept As String
    Public Property SubDept As String
    Public Property StrtNm As String
    Public Property BldgNb As String
    Public Property PstCd As String
    Public Property TwnNm As String
    Public Property CtrySubDvsn As String
    Public Property Ctry As String
    ''' <summary>
    ''' Each array item becomes its own AdrLine element directly inside the address, with no
    ''' wrapping element. A Nothing array writes no AdrLine at all.
    ''' </summary>
    <XmlElement("AdrLine")> Public Property AdrLine As String()
End Class

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03")>
Public Class NameAndAddress10
    Public Property Nm As String
    Public Property Adr As PostalAddress6
End Class

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03")>
Public Class StructuredRegulatoryReporting3
    Public Property Tp As String
    ''' <summary>
    ''' DataType date writes only the date part as yyyy-MM-dd, so any time of day on Dt is dropped.
    ''' Like AdrTp, Dt is written only while DtSpecified is True.
    ''' </summary>
    <XmlElement(DataType:="date")> Public Property Dt As Date
    <XmlIgnore()> Public Property DtSpecified As Boolean
    Public Property Ctry As String
    Public Property Cd As String
    Public Property Amt As ActiveOrHistoricCurrencyAndAmount_CNB_XXX
    ''' <summary>
    ''' Inf follows the same repeated-element rule as AdrLine: one Inf element per array item.
    ''' </summary>
    <XmlElement("Inf")> Public Property Inf As String()
End Class

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03")>
Public Enum AddressType2Code
    ''' <summary>
    ''' XmlSerializer writes and reads enum members by their names. Renaming a member in any of
    ''' these code lists therefore changes the XML text and breaks reading of files that use the old
    ''' code.
    ''' </summary>
    ADDR
    PBOX
    HOME
    BIZZ
    MLTO
    DLVY
End Enum

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03")>
Public Enum RegulatoryReportingType1Code
    CRED
    DEBT
    BOTH
End Enum

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03")>
Public Enum Priority2Code
    HIGH
    NORM
End Enum

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03")>
Public Enum NamePrefix1Code
    DOCT
    MIST
    MISS
    MADM
End Enum

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03")>
Public Enum Instruction3Code
    CHQB
    HOLD
    PHOB
    TELB
End Enum

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03")>
Public Enum ExchangeRateType1Code
    SPOT
    SALE
    AGRD
End Enum

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03")>
Public Enum ChequeType2Code
    CCHQ
    CCCH
    BCHQ
    DRFT
    ELDR
End Enum

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03")>
Public Enum ChequeDelivery1Code
    MLDB
    MLCD
    MLFA
    CRDB
    CRCD
    CRFA
    PUDB
    PUCD
    PUFA
    RGDB
    RGCD
    RGFA
End Enum

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03")>
Public Enum CashAccountType4Code
    CASH
    ''' <summary>
    ''' CHAR is bracketed because Char is a Visual Basic keyword and the language ignores case. The
    ''' brackets do not enter the XML, which still carries CHAR.
    ''' </summary>
    [CHAR]
    COMM
    TAXE
    CISH
    TRAS
    SACC
    CACC
    SVGS
    ONDP
    MGLD
    NREX
    MOMA
    LOAN
    SLRY
    ODFT
End Enum

' Choice identifiers: which of Cd / Prtry an Item is written as.
<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03", IncludeInSchema:=False)>
Public Enum ItemChoiceType
    ''' <summary>
    ''' Member names must equal the element names Cd and Prtry exactly, since the choice is resolved
    ''' by name. IncludeInSchema False keeps these helper enums out of any schema exported from the
    ''' types.
    ''' </summary>
    Cd
    Prtry
End Enum

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03", IncludeInSchema:=False)>
Public Enum ItemChoiceType1
    Cd
    Prtry
End Enum

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03", IncludeInSchema:=False)>
Public Enum ItemChoiceType2
    Cd
    Prtry
End Enum

<XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03", IncludeInSchema:=False)>
Public Enum ItemChoiceType3
    Cd
    Prtry
End Enum
