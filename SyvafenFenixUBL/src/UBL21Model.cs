/*
 * Gives XmlSerializer a typed view of UBL 2.1 Invoice, CreditNote and DebitNote XML, along with
 * the result and document-kind types that go with it. Each root class binds its element to its
 * document namespace. Every member then names the cac or cbc namespace of its own element. The
 * leaf classes at the end hold the element text and its unqualified attributes. Deserializing
 * walks from a root class down through the aggregate classes to those leaves, and any element
 * missing from the XML leaves its property null, so readers must check each level. XmlSerializer
 * skips elements the classes do not declare rather than failing the read.
 */
namespace Syvafen.Fenix.UBL
{
    using System;
    using System.Xml.Serialization;

    // The maker's own library code, written again with the members its callers use: results of
    // CUBL, the detected document kind, and the part of the UBL 2.1 object model (Invoice,
    // CreditNote, DebitNote) that the ISDOC import reads. Element order follows the UBL 2.1 schemas.

    public enum CEnResultState
    {
        /// <summary>
        /// Undefined is the zero value, so a new CResult reports Undefined until a State is
        /// assigned.
        /// </summary>
        Undefined,
        Ok,
        Warning,
        ValidationError,
        UnspeciffiedError
    }

    public class CResult
    {
        public CEnResultState State { get; set; }
        /// <summary>
        /// Message starts as an empty string rather than null, and becomes null only if null is
        /// assigned.
        /// </summary>
        public string Message { get; set; } = string.Empty;
    }

    public enum EnUBLXsdType
    {
        /// <summary>
        /// NonType is zero, the default value for an unset field of this enum.
        /// </summary>
        NonType,
        InvoiceType,
        CreditNoteType,
        DebitNoteType,
        // The names the ISDOC 6 import uses for the same kinds.
        Invoice = InvoiceType,
        /// <summary>
        /// Each alias has the same underlying value as its matching ...Type member, so they compare
        /// equal. ToString on such a value may return either name, so code should not rely on which
        /// one it gets.
        /// </summary>
        CreditNote = CreditNoteType,
        DebitNote = DebitNoteType
    }

    internal static class Ns
    {
        /// <summary>
        /// These are const so that the XmlElement, XmlType and XmlRoot attributes can use them. Cac
        /// marks aggregate elements and cbc marks basic value elements.
        /// </summary>
        public const string Cac = "urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2";
        public const string Cbc = "urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2";
        public const string Invoice = "urn:oasis:names:specification:ubl:schema:xsd:Invoice-2";
        public const string CreditNote = "urn:oasis:names:specification:ubl:schema:xsd:CreditNote-2";
        public const string DebitNote = "urn:oasis:names:specification:ubl:schema:xsd:DebitNote-2";
    }

    /// <summary>
    /// A child element without its own namespace takes the namespace of the containing type, so
    /// every property states cac or cbc. Without that, the children would be looked for in the
    /// Invoice namespace and never match.
    /// </summary>
    [XmlType(Namespace = Ns.Invoice)]
    [XmlRoot("Invoice", Namespace = Ns.Invoice, IsNullable = false)]
    public class InvoiceType
    {
        /// <summary>
        /// With no explicit name, the element name is the property name, so renaming a property
        /// changes which XML element it binds to.
        /// </summary>
        [XmlElement(Namespace = Ns.Cbc)] public IdentifierType ID { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public DateType IssueDate { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public DateType DueDate { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public CodeType InvoiceTypeCode { get; set; }
        /// <summary>
        /// XmlElement on an array flattens it: each repeated cbc:Note sibling becomes one entry,
        /// with no wrapping element.
        /// </summary>
        [XmlElement("Note", Namespace = Ns.Cbc)] public TextType[] Note { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public DateType TaxPointDate { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public CodeType DocumentCurrencyCode { get; set; }
        [XmlElement(Namespace = Ns.Cac)] public OrderReferenceType OrderReference { get; set; }
        [XmlElement("BillingReference", Namespace = Ns.Cac)] public BillingReferenceType[] BillingReference { get; set; }
        /// <summary>
        /// Only the supplier side is modelled, so an AccountingCustomerParty element in the XML is
        /// skipped on read.
        /// </summary>
        [XmlElement(Namespace = Ns.Cac)] public SupplierPartyType AccountingSupplierParty { get; set; }
        [XmlElement("PaymentMeans", Namespace = Ns.Cac)] public PaymentMeansType[] PaymentMeans { get; set; }
        [XmlElement("AllowanceCharge", Namespace = Ns.Cac)] public AllowanceChargeType[] AllowanceCharge { get; set; }
        /// <summary>
        /// LegalMonetaryTotal reuses MonetaryTotalType, so its child element names come from that
        /// class's properties.
        /// </summary>
        [XmlElement(Namespace = Ns.Cac)] public MonetaryTotalType LegalMonetaryTotal { get; set; }
        [XmlElement("InvoiceLine", Namespace = Ns.Cac)] public InvoiceLineType[] InvoiceLine { get; set; }
    }

    [XmlType(Namespace = Ns.CreditNote)]
    [XmlRoot("CreditNote", Namespace = Ns.CreditNote, IsNullable = false)]
    public class CreditNoteType
    {
        [XmlElement(Namespace = Ns.Cbc)] public IdentifierType ID { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public DateType IssueDate { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public DateType TaxPointDate { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public CodeType CreditNoteTypeCode { get; set; }
        [XmlElement("Note", Namespace = Ns.Cbc)] public TextType[] Note { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public CodeType DocumentCurrencyCode { get; set; }
        [XmlElement(Namespace = Ns.Cac)] public OrderReferenceType OrderReference { get; set; }
        [XmlElement("BillingReference", Namespace = Ns.Cac)] public BillingReferenceType[] BillingReference { get; set; }
        [XmlElement(Namespace = Ns.Cac)] public SupplierPartyType AccountingSupplierParty { get; set; }
        [XmlElement("PaymentMeans", Namespace = Ns.Cac)] public PaymentMeansType[] PaymentMeans { get; set; }
        [XmlElement("AllowanceCharge", Namespace = Ns.Cac)] public AllowanceChargeType[] AllowanceCharge { get; set; }
        [XmlElement(Namespace = Ns.Cac)] public MonetaryTotalType LegalMonetaryTotal { get; set; }
        /// <summary>
        /// Credit note lines mirror invoice lines, except that their quantity element is
        /// CreditedQuantity.
        /// </summary>
        [XmlElement("CreditNoteLine", Namespace = Ns.Cac)] public CreditNoteLineType[] CreditNoteLine { get; set; }
    }

    [XmlType(Namespace = Ns.DebitNote)]
    [XmlRoot("DebitNote", Namespace = Ns.DebitNote, IsNullable = false)]
    public class DebitNoteType
    {
        /// <summary>
        /// Only ID and IssueDate are bound here, so a debit note read through this class carries no
        /// parties, totals or lines.
        /// </summary>
        [XmlElement(Namespace = Ns.Cbc)] public IdentifierType ID { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public DateType IssueDate { get; set; }
    }

    // ---- aggregate components (cac) ----

    [XmlType(Namespace = Ns.Cac)]
    public class InvoiceLineType
    {
        [XmlElement("Note", Namespace = Ns.Cbc)] public TextType[] Note { get; set; }
        /// <summary>
        /// Example: &lt;cbc:InvoicedQuantity unitCode="C62"&gt;2.5&lt;/cbc:InvoicedQuantity&gt;
        /// gives unitCode "C62" and Value 2.5m.
        /// </summary>
        [XmlElement(Namespace = Ns.Cbc)] public QuantityType InvoicedQuantity { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public AmountType LineExtensionAmount { get; set; }
        /// <summary>
        /// TaxTotal is an array, so a line may carry several tax totals or none.
        /// </summary>
        [XmlElement("TaxTotal", Namespace = Ns.Cac)] public TaxTotalType[] TaxTotal { get; set; }
        [XmlElement(Namespace = Ns.Cac)] public ItemType Item { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class CreditNoteLineType
    {
        [XmlElement("Note", Namespace = Ns.Cbc)] public TextType[] Note { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public QuantityType CreditedQuantity { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public AmountType LineExtensionAmount { get; set; }
        [XmlElement("TaxTotal", Namespace = Ns.Cac)] public TaxTotalType[] TaxTotal { get; set; }
        [XmlElement(Namespace = Ns.Cac)] public ItemType Item { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class ItemType
    {
        [XmlElement("Description", Namespace = Ns.Cbc)] public TextType[] Description { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public TextType Name { get; set; }
        /// <summary>
        /// One item may fall under several tax categories, and each one carries only its percent
        /// here.
        /// </summary>
        [XmlElement("ClassifiedTaxCategory", Namespace = Ns.Cac)] public TaxCategoryType[] ClassifiedTaxCategory { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class TaxCategoryType
    {
        /// <summary>
        /// Example: &lt;cbc:Percent&gt;21&lt;/cbc:Percent&gt; reads as Value 21m. A missing Percent
        /// element leaves the property null, not zero.
        /// </summary>
        [XmlElement(Namespace = Ns.Cbc)] public NumericType Percent { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class TaxTotalType
    {
        [XmlElement(Namespace = Ns.Cbc)] public AmountType TaxAmount { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class AllowanceChargeType
    {
        /// <summary>
        /// In UBL, a true indicator marks a charge that raises the total and false marks an
        /// allowance that lowers it.
        /// </summary>
        [XmlElement(Namespace = Ns.Cbc)] public IndicatorType ChargeIndicator { get; set; }
        [XmlElement("AllowanceChargeReason", Namespace = Ns.Cbc)] public TextType[] AllowanceChargeReason { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public AmountType Amount { get; set; }
        [XmlElement("TaxCategory", Namespace = Ns.Cac)] public TaxCategoryType[] TaxCategory { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class MonetaryTotalType
    {
        /// <summary>
        /// The amounts are read as given. Nothing here checks that TaxInclusiveAmount equals
        /// TaxExclusiveAmount plus tax.
        /// </summary>
        [XmlElement(Namespace = Ns.Cbc)] public AmountType TaxExclusiveAmount { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public AmountType TaxInclusiveAmount { get; set; }
        /// <summary>
        /// PayableRoundingAmount is optional in UBL, so this property is often null.
        /// </summary>
        [XmlElement(Namespace = Ns.Cbc)] public AmountType PayableRoundingAmount { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class PaymentMeansType
    {
        [XmlElement(Namespace = Ns.Cbc)] public DateType PaymentDueDate { get; set; }
        /// <summary>
        /// PaymentID repeats as flat cbc:PaymentID siblings, and each one has its own optional
        /// schemeID.
        /// </summary>
        [XmlElement("PaymentID", Namespace = Ns.Cbc)] public IdentifierType[] PaymentID { get; set; }
        /// <summary>
        /// The bank details sit three levels deep (account, branch, institution), and any level may
        /// be null.
        /// </summary>
        [XmlElement(Namespace = Ns.Cac)] public FinancialAccountType PayeeFinancialAccount { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class FinancialAccountType
    {
        [XmlElement(Namespace = Ns.Cbc)] public IdentifierType ID { get; set; }
        [XmlElement(Namespace = Ns.Cac)] public BranchType FinancialInstitutionBranch { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class BranchType
    {
        [XmlElement(Namespace = Ns.Cbc)] public IdentifierType ID { get; set; }
        [XmlElement(Namespace = Ns.Cac)] public FinancialInstitutionType FinancialInstitution { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class FinancialInstitutionType
    {
        [XmlElement(Namespace = Ns.Cbc)] public TextType Name { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class OrderReferenceType
    {
        [XmlElement(Namespace = Ns.Cbc)] public IdentifierType ID { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public DateType IssueDate { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class BillingReferenceType
    {
        /// <summary>
        /// A billing reference points to an earlier invoice, such as the one a credit note
        /// corrects.
        /// </summary>
        [XmlElement(Namespace = Ns.Cac)] public DocumentReferenceType InvoiceDocumentReference { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class DocumentReferenceType
    {
        [XmlElement(Namespace = Ns.Cbc)] public IdentifierType ID { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public DateType IssueDate { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class SupplierPartyType
    {
        [XmlElement(Namespace = Ns.Cac)] public PartyType Party { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class PartyType
    {
        /// <summary>
        /// Several party identifications may appear, and each ID's schemeID tells what kind of
        /// identifier it is.
        /// </summary>
        [XmlElement("PartyIdentification", Namespace = Ns.Cac)] public PartyIdentificationType[] PartyIdentification { get; set; }
        [XmlElement(Namespace = Ns.Cac)] public AddressType PostalAddress { get; set; }
        /// <summary>
        /// Example: a CompanyID with a TaxScheme ID of "VAT" marks a VAT registration. Entries for
        /// other schemes may follow in the same array.
        /// </summary>
        [XmlElement("PartyTaxScheme", Namespace = Ns.Cac)] public PartyTaxSchemeType[] PartyTaxScheme { get; set; }
        [XmlElement("PartyLegalEntity", Namespace = Ns.Cac)] public PartyLegalEntityType[] PartyLegalEntity { get; set; }
        [XmlElement(Namespace = Ns.Cac)] public ContactType Contact { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class PartyIdentificationType
    {
        [XmlElement(Namespace = Ns.Cbc)] public IdentifierType ID { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class AddressType
    {
        [XmlElement(Namespace = Ns.Cbc)] public TextType StreetName { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public TextType AdditionalStreetName { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public TextType BuildingNumber { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public TextType CityName { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public TextType PostalZone { get; set; }
        /// <summary>
        /// Each AddressLine is an aggregate wrapper, so the line's text is in its Line property.
        /// </summary>
        [XmlElement("AddressLine", Namespace = Ns.Cac)] public AddressLineType[] AddressLine { get; set; }
        [XmlElement(Namespace = Ns.Cac)] public CountryType Country { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class AddressLineType
    {
        [XmlElement(Namespace = Ns.Cbc)] public TextType Line { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class CountryType
    {
        /// <summary>
        /// IdentificationCode holds the country code text, for example "CZ". Name is an optional
        /// display name.
        /// </summary>
        [XmlElement(Namespace = Ns.Cbc)] public CodeType IdentificationCode { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public TextType Name { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class PartyTaxSchemeType
    {
        [XmlElement(Namespace = Ns.Cbc)] public IdentifierType CompanyID { get; set; }
        [XmlElement(Namespace = Ns.Cac)] public TaxSchemeType TaxScheme { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class TaxSchemeType
    {
        [XmlElement(Namespace = Ns.Cbc)] public IdentifierType ID { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class PartyLegalEntityType
    {
        [XmlElement(Namespace = Ns.Cbc)] public TextType RegistrationName { get; set; }
    }

    [XmlType(Namespace = Ns.Cac)]
    public class ContactType
    {
        [XmlElement(Namespace = Ns.Cbc)] public TextType Name { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public TextType Telephone { get; set; }
        [XmlElement(Namespace = Ns.Cbc)] public TextType ElectronicMail { get; set; }
    }

    // ---- basic components (cbc values) ----

    public class IdentifierType
    {
        /// <summary>
        /// The leaf classes need no XmlType namespace because the properties that reach them
        /// already fix the element's namespace. Their attributes are unqualified, as in UBL. The
        /// property name is the XML attribute name, so schemeID must keep its exact casing.
        /// </summary>
        [XmlAttribute] public string schemeID { get; set; }
        /// <summary>
        /// XmlText binds the element's character content, so &lt;cbc:ID
        /// schemeID="X"&gt;42&lt;/cbc:ID&gt; gives schemeID "X" and Value "42".
        /// </summary>
        [XmlText] public string Value { get; set; }
    }

    public class CodeType
    {
        [XmlAttribute] public string listID { get; set; }
        [XmlText] public string Value { get; set; }
    }

    public class TextType
    {
        [XmlAttribute] public string languageID { get; set; }
        [XmlText] public string Value { get; set; }
    }

    public class DateType
    {
        /// <summary>
        /// DataType "date" reads xs:date text in year-month-day form, and the time part is
        /// midnight.
        /// </summary>
        [XmlText(DataType = "date")] public DateTime Value { get; set; }
    }

    public class AmountType
    {
        [XmlAttribute] public string currencyID { get; set; }
        /// <summary>
        /// XmlSerializer parses the text with XmlConvert, so a decimal point is required whatever
        /// the current culture. For example, "1234.50" gives 1234.50m, while "1234,50" makes the
        /// read fail.
        /// </summary>
        [XmlText] public decimal Value { get; set; }
    }

    public class QuantityType
    {
        [XmlAttribute] public string unitCode { get; set; }
        /// <summary>
        /// The text follows the same rules as AmountType, and unitCode names the unit of Value.
        /// </summary>
        [XmlText] public decimal Value { get; set; }
    }

    public class NumericType
    {
        /// <summary>
        /// Percentages are read as written, so "21" gives 21m, not 0.21m.
        /// </summary>
        [XmlText] public decimal Value { get; set; }
    }

    public class IndicatorType
    {
        /// <summary>
        /// The text is read as xs:boolean: "true" and "1" give true, "false" and "0" give false,
        /// and any other text fails the read.
        /// </summary>
        [XmlText] public bool Value { get; set; }
    }
}
