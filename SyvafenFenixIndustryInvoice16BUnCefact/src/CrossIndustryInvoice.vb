Option Strict Off
Option Explicit On

' The maker's own library code, written again with the members its callers use: the part of the
' UN/CEFACT Cross Industry Invoice D16B object model (rsm/ram/udt/qdt :100) that the ISDOC import
' reads. Element order follows the D16B schemas.

Friend Module Ns
    ''' <summary>
    ''' Each class's XmlType namespace is also the namespace its property elements are read in, so
    ''' an rsm type reads rsm children and a ram type reads ram children. An element in any other
    ''' namespace is skipped as unknown and its property stays Nothing, without an error.
    ''' </summary>
    Public Const Rsm As String = "urn:un:unece:uncefact:data:standard:CrossIndustryInvoice:100"
    Public Const Ram As String = "urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:100"
    Public Const Udt As String = "urn:un:unece:uncefact:data:standard:UnqualifiedDataType:100"
    Public Const Qdt As String = "urn:un:unece:uncefact:data:standard:QualifiedDataType:100"
End Module

''' <summary>
''' XmlRoot fixes the document element as CrossIndustryInvoice in the rsm namespace; a file with a
''' different root or namespace makes Deserialize throw instead of returning an empty object.
''' </summary>
<XmlType(Namespace:=Ns.Rsm), XmlRoot("CrossIndustryInvoice", Namespace:=Ns.Rsm, IsNullable:=False)>
Public Class CrossIndustryInvoiceType
    ''' <summary>
    ''' Read as rsm:ExchangedDocument and rsm:SupplyChainTradeTransaction, because the containing
    ''' type is in the rsm namespace while their own types are in ram.
    ''' </summary>
    Public Property ExchangedDocument As ExchangedDocumentType
    Public Property SupplyChainTradeTransaction As SupplyChainTradeTransactionType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class ExchangedDocumentType
    Public Property ID As IDType
    Public Property TypeCode As DocumentCodeType
    Public Property IssueDateTime As DateTimeType
    ''' <summary>
    ''' XmlElement on an array reads repeated sibling elements without a wrapper: two IncludedNote
    ''' elements give a two-item array. Without it the serializer would expect an IncludedNote
    ''' wrapper holding the items. The same holds for every array property below.
    ''' </summary>
    <XmlElement("IncludedNote")> Public Property IncludedNote As NoteType()
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class NoteType
    <XmlElement("Content")> Public Property Content As TextType()
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class SupplyChainTradeTransactionType
    <XmlElement("IncludedSupplyChainTradeLineItem")> Public Property IncludedSupplyChainTradeLineItem As SupplyChainTradeLineItemType()
    Public Property ApplicableHeaderTradeAgreement As HeaderTradeAgreementType
    Public Property ApplicableHeaderTradeSettlement As HeaderTradeSettlementType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class SupplyChainTradeLineItemType
    Public Property SpecifiedTradeProduct As TradeProductType
    Public Property SpecifiedLineTradeDelivery As LineTradeDeliveryType
    Public Property SpecifiedLineTradeSettlement As LineTradeSettlementType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class TradeProductType
    ''' <summary>
    ''' An array, unlike the single Name of TradePartyType, so each Name element of a product
    ''' becomes one item.
    ''' </summary>
    <XmlElement("Name")> Public Property Name As TextType()
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class LineTradeDeliveryType
    Public Property BilledQuantity As QuantityType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class LineTradeSettlementType
    ''' <summary>
    ''' Line-level taxes use the same TradeTaxType as the header taxes in HeaderTradeSettlementType
    ''' and the category taxes of allowances and charges.
    ''' </summary>
    <XmlElement("ApplicableTradeTax")> Public Property ApplicableTradeTax As TradeTaxType()
    Public Property SpecifiedTradeSettlementLineMonetarySummation As TradeSettlementLineMonetarySummationType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class TradeSettlementLineMonetarySummationType
    <XmlElement("LineTotalAmount")> Public Property LineTotalAmount As AmountType()
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class HeaderTradeAgreementType
    Public Property SellerTradeParty As TradePartyType
    Public Property BuyerTradeParty As TradePartyType
    Public Property BuyerOrderReferencedDocument As ReferencedDocumentType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class TradePartyType
    Public Property Name As TextType
    Public Property SpecifiedLegalOrganization As LegalOrganizationType
    <XmlElement("DefinedTradeContact")> Public Property DefinedTradeContact As TradeContactType()
    Public Property PostalTradeAddress As TradeAddressType
    ''' <summary>
    ''' One TaxRegistration per ID; the schemeID of each ID is kept so the caller can tell
    ''' registrations apart.
    ''' </summary>
    <XmlElement("SpecifiedTaxRegistration")> Public Property SpecifiedTaxRegistration As TaxRegistrationType()
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class LegalOrganizationType
    Public Property ID As IDType
    Public Property TradingBusinessName As TextType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class TradeContactType
    Public Property PersonName As TextType
    Public Property TelephoneUniversalCommunication As UniversalCommunicationType
    ''' <summary>
    ''' One communication type serves both contact properties; each reads URIID and CompleteNumber,
    ''' and either may be absent.
    ''' </summary>
    Public Property EmailURIUniversalCommunication As UniversalCommunicationType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class UniversalCommunicationType
    Public Property URIID As IDType
    Public Property CompleteNumber As TextType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class TradeAddressType
    Public Property PostcodeCode As CodeType
    Public Property LineOne As TextType
    Public Property StreetName As TextType
    Public Property BuildingNumber As TextType
    Public Property CityName As TextType
    ''' <summary>
    ''' The element is ram:CountryID, named by the containing type, while its content is a qdt type
    ''' carrying only text.
    ''' </summary>
    Public Property CountryID As CountryIDType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class TaxRegistrationType
    Public Property ID As IDType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class ReferencedDocumentType
    Public Property IssuerAssignedID As IDType
    ''' <summary>
    ''' FormattedIssueDateTime wraps a qdt DateTimeString directly, unlike IssueDateTime, which
    ''' holds it through DateTimeType's Object.
    ''' </summary>
    Public Property FormattedIssueDateTime As FormattedDateTimeType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class HeaderTradeSettlementType
    <XmlElement("PaymentReference")> Public Property PaymentReference As TextType()
    Public Property InvoiceCurrencyCode As CurrencyCodeType
    <XmlElement("SpecifiedTradeSettlementPaymentMeans")> Public Property SpecifiedTradeSettlementPaymentMeans As TradeSettlementPaymentMeansType()
    <XmlElement("ApplicableTradeTax")> Public Property ApplicableTradeTax As TradeTaxType()
    <XmlElement("SpecifiedTradeAllowanceCharge")> Public Property SpecifiedTradeAllowanceCharge As TradeAllowanceChargeType()
    <XmlElement("SpecifiedTradePaymentTerms")> Public Property SpecifiedTradePaymentTerms As TradePaymentTermsType()
    Public Property SpecifiedTradeSettlementHeaderMonetarySummation As TradeSettlementHeaderMonetarySummationType
    Public Property InvoiceReferencedDocument As ReferencedDocumentType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class TradeSettlementPaymentMeansType
    Public Property PayeePartyCreditorFinancialAccount As CreditorFinancialAccountType
    Public Property PayeeSpecifiedCreditorFinancialInstitution As CreditorFinancialInstitutionType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class CreditorFinancialAccountType
    Public Property IBANID As IDType
    Public Property ProprietaryID As IDType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class CreditorFinancialInstitutionType
    Public Property BICID As IDType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class TradeTaxType
    <XmlElement("CalculatedAmount")> Public Property CalculatedAmount As AmountType()
    <XmlElement("BasisAmount")> Public Property BasisAmount As AmountType()
    ''' <summary>
    ''' A DateType, so the tax point date is read from udt:DateString, not udt:DateTimeString.
    ''' </summary>
    Public Property TaxPointDate As DateType
    Public Property RateApplicablePercent As PercentType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class TradeAllowanceChargeType
    Public Property ChargeIndicator As IndicatorType
    Public Property CalculationPercent As PercentType
    <XmlElement("ActualAmount")> Public Property ActualAmount As AmountType()
    Public Property Reason As TextType
    <XmlElement("CategoryTradeTax")> Public Property CategoryTradeTax As TradeTaxType()
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class TradePaymentTermsType
    Public Property DueDateDateTime As DateTimeType
End Class

<XmlType(Namespace:=Ns.Ram)>
Public Class TradeSettlementHeaderMonetarySummationType
    <XmlElement("TaxBasisTotalAmount")> Public Property TaxBasisTotalAmount As AmountType()
    <XmlElement("RoundingAmount")> Public Property RoundingAmount As AmountType()
    <XmlElement("GrandTotalAmount")> Public Property GrandTotalAmount As AmountType()
    <XmlElement("DuePayableAmount")> Public Property DuePayableAmount As AmountType()
End Class

' ---- data types (udt / qdt) ----

<XmlType(Namespace:=Ns.Udt)>
Public Class IDType
    ''' <summary>
    ''' An attribute with no namespace: schemeID="X" on the element fills it, a prefixed attribute
    ''' would not.
    ''' </summary>
    <XmlAttribute()> Public Property schemeID As String
    ''' <summary>
    ''' XmlText takes the element's inner text, so &lt;ram:ID&gt;ABC&lt;/ram:ID&gt; gives Value
    ''' "ABC".
    ''' </summary>
    <XmlText()> Public Property Value As String
End Class

<XmlType(Namespace:=Ns.Udt)>
Public Class TextType
    <XmlText()> Public Property Value As String
End Class

<XmlType(Namespace:=Ns.Udt)>
Public Class CodeType
    <XmlText()> Public Property Value As String
End Class

<XmlType(Namespace:=Ns.Qdt)>
Public Class DocumentCodeType
    <XmlText()> Public Property Value As String
End Class

<XmlType(Namespace:=Ns.Qdt)>
Public Class CurrencyCodeType
    <XmlText()> Public Property Value As String
End Class

<XmlType(Namespace:=Ns.Qdt)>
Public Class CountryIDType
    <XmlText()> Public Property Value As String
End Class

<XmlType(Namespace:=Ns.Udt)>
Public Class AmountType
    <XmlAttribute()> Public Property currencyID As String
    ''' <summary>
    ''' The text is parsed with XML number rules, independent of the current culture: "1210.50"
    ''' gives 1210.50, while "1210,50" or an empty element makes Deserialize throw.
    ''' </summary>
    <XmlText()> Public Property Value As Decimal
End Class

<XmlType(Namespace:=Ns.Udt)>
Public Class QuantityType
    <XmlAttribute()> Public Property unitCode As String
    ''' <summary>
    ''' Parsed the same way as AmountType.Value; unitCode is kept as text.
    ''' </summary>
    <XmlText()> Public Property Value As Decimal
End Class

<XmlType(Namespace:=Ns.Udt)>
Public Class PercentType
    <XmlText()> Public Property Value As Decimal
End Class

<XmlType(Namespace:=Ns.Udt)>
Public Class IndicatorType
    ''' <summary>
    ''' Typed as Object but bound to udt:Indicator as Boolean, so
    ''' &lt;udt:Indicator&gt;true&lt;/udt:Indicator&gt; leaves a boxed True in Item and callers must
    ''' cast it. A missing Indicator leaves Item Nothing.
    ''' </summary>
    <XmlElement("Indicator", GetType(Boolean), Namespace:=Ns.Udt)> Public Property Item As Object
End Class

<XmlType(Namespace:=Ns.Udt)>
Public Class DateTimeType
    ''' <summary>
    ''' Item is an Object holding a DateTimeTypeDateTimeString when udt:DateTimeString is present,
    ''' so callers cast it before reading format and Value.
    ''' </summary>
    <XmlElement("DateTimeString", GetType(DateTimeTypeDateTimeString), Namespace:=Ns.Udt)> Public Property Item As Object
End Class

' udt:DateType's DateString (format + text) is read into the same holder as DateTimeString.
<XmlType(Namespace:=Ns.Udt)>
Public Class DateType
    ''' <summary>
    ''' Only the element name differs from DateTimeType; the caller still casts Item to
    ''' DateTimeTypeDateTimeString.
    ''' </summary>
    <XmlElement("DateString", GetType(DateTimeTypeDateTimeString), Namespace:=Ns.Udt)> Public Property Item As Object
End Class

<XmlType(Namespace:=Ns.Qdt)>
Public Class FormattedDateTimeType
    ''' <summary>
    ''' Typed directly, so no cast is needed here, and the child is read in qdt, matching this
    ''' type's namespace.
    ''' </summary>
    <XmlElement(Namespace:=Ns.Qdt)> Public Property DateTimeString As DateTimeTypeDateTimeString
End Class

''' <summary>
''' AnonymousType keeps this holder from being a named schema type; it is only reached through the
''' Item and DateTimeString properties above.
''' </summary>
<XmlType(AnonymousType:=True, Namespace:=Ns.Udt)>
Public Class DateTimeTypeDateTimeString
    <XmlAttribute()> Public Property format As String
    ''' <summary>
    ''' The date text is kept as a String, not parsed, so turning it into a Date is left to the
    ''' caller using format.
    ''' </summary>
    <XmlText()> Public Property Value As String
End Class
