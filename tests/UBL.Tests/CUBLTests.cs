/*
 * Tests CUBL's handling of UBL files: CreateClassType writes a typed object to a file,
 * GetClassType reads a file back into the matching object and reports its kind, GetXSDType
 * classifies a file by its root namespace, and Validate checks a file against an XSD. xUnit
 * creates a new class instance for each test, so every test gets its own temporary directory from
 * the constructor, and Dispose deletes it with its contents. Failures are expected as result
 * objects with a CEnResultState and a message, not as exceptions.
 */
using System;
using System.IO;
using Syvafen.Fenix.UBL;
using Xunit;

public class CUBLTests : IDisposable
{
    /// <summary>
    /// A fresh GUID in "N" format, 32 hex digits with no dashes, keeps each instance's directory
    /// name unique.
    /// </summary>
    private readonly string _dir = Path.Combine(Path.GetTempPath(), "ubl-" + Guid.NewGuid().ToString("N"));

    public CUBLTests() => Directory.CreateDirectory(_dir);

    public void Dispose() => Directory.Delete(_dir, true);

    private string Soubor(string name) => Path.Combine(_dir, name);

    /// <summary>
    /// One credit note with a single line (3 units, 30.5 EUR, an item name), whose date, amount and
    /// name the round-trip test checks after reading it back.
    /// </summary>
    private static CreditNoteType Dobropis() => new CreditNoteType
    {
        ID = new IdentifierType { Value = "DB-1" },
        IssueDate = new DateType { Value = new DateTime(2025, 4, 2) },
        DocumentCurrencyCode = new CodeType { Value = "EUR" },
        CreditNoteLine = new[] { new CreditNoteLineType {
            CreditedQuantity = new QuantityType { unitCode = "H87", Value = 3 },
            LineExtensionAmount = new AmountType { currencyID = "EUR", Value = 30.5m },
            Item = new ItemType { Name = new TextType { Value = "Kabel" } } } }
    };

    [Fact]
    public void CreateClassType_writes_UBL_that_GetClassType_reads_back()
    {
        var r = CUBL.CreateClassType(Soubor("dobropis.xml"), EnUBLXsdType.CreditNoteType, Dobropis());
        Assert.Equal(CEnResultState.Ok, r.State);
        var xml = File.ReadAllText(Soubor("dobropis.xml"));
        // These asserts fix the prefixes the writer must emit: cbc on the ID element and cac on
        // the line aggregate.
        Assert.Contains("<cbc:ID>DB-1</cbc:ID>", xml);
        Assert.Contains("<cac:CreditNoteLine>", xml);

        // The caller passes no kind here; GetClassType detects it and hands back both the enum
        // value and the deserialized object.
        r = CUBL.GetClassType(Soubor("dobropis.xml"), out var typ, out var obj);

        Assert.Equal(CEnResultState.Ok, r.State);
        Assert.Equal(EnUBLXsdType.CreditNoteType, typ);
        // Assert.IsType checks that the runtime type is exactly CreditNoteType and returns the
        // object already cast.
        var dobropis = Assert.IsType<CreditNoteType>(obj);
        Assert.Equal(new DateTime(2025, 4, 2), dobropis.IssueDate.Value);
        Assert.Equal(30.5m, dobropis.CreditNoteLine[0].LineExtensionAmount.Value);
        Assert.Equal("Kabel", dobropis.CreditNoteLine[0].Item.Name.Value);
    }

    [Fact]
    public void GetXSDType_tells_the_UBL_document_kind()
    {
        // The three files differ in their root namespace: UBL Invoice-2, UBL DebitNote-2, and an
        // Invoice root in another namespace, which must give NonType, so the element name alone
        // does not decide the kind.
        File.WriteAllText(Soubor("i.xml"), "<Invoice xmlns='urn:oasis:names:specification:ubl:schema:xsd:Invoice-2'/>");
        File.WriteAllText(Soubor("d.xml"), "<DebitNote xmlns='urn:oasis:names:specification:ubl:schema:xsd:DebitNote-2'/>");
        File.WriteAllText(Soubor("x.xml"), "<Invoice xmlns='http://isdoc.cz/namespace/2013'/>");

        Assert.Equal(EnUBLXsdType.InvoiceType, CUBL.GetXSDType(Soubor("i.xml")));
        Assert.Equal(EnUBLXsdType.DebitNoteType, CUBL.GetXSDType(Soubor("d.xml")));
        Assert.Equal(EnUBLXsdType.NonType, CUBL.GetXSDType(Soubor("x.xml")));
    }

    [Fact]
    public void Validate_collects_schema_errors()
    {
        // A stand-in schema for the Invoice-2 root (the UBL 2.1 schemas are not in the tree).
        File.WriteAllText(Soubor("inv.xsd"),
            "<xs:schema xmlns:xs='http://www.w3.org/2001/XMLSchema' targetNamespace='urn:oasis:names:specification:ubl:schema:xsd:Invoice-2' elementFormDefault='qualified'>" +
            "<xs:element name='Invoice'><xs:complexType><xs:sequence><xs:any namespace='##other' processContents='skip' minOccurs='2' maxOccurs='unbounded'/>" +
            "</xs:sequence></xs:complexType></xs:element></xs:schema>");
        // The schema demands at least two child elements from a namespace other than Invoice-2,
        // with their content skipped; the test relies on ID and IssueDate being written as two
        // such children, so ok.xml passes.
        var inv = new InvoiceType { ID = new IdentifierType { Value = "F-1" }, IssueDate = new DateType { Value = DateTime.Today } };
        CUBL.CreateClassType(Soubor("ok.xml"), EnUBLXsdType.InvoiceType, inv);
        // The same object with IssueDate cleared is written with one fewer child, falling below
        // minOccurs of two, so bad.xml must fail.
        inv.IssueDate = null;
        CUBL.CreateClassType(Soubor("bad.xml"), EnUBLXsdType.InvoiceType, inv);

        Assert.Equal(CEnResultState.Ok, CUBL.Validate(Soubor("ok.xml"), Soubor("inv.xsd")).State);
        var r = CUBL.Validate(Soubor("bad.xml"), Soubor("inv.xsd"));
        Assert.Equal(CEnResultState.ValidationError, r.State);
        // Validate reports the collected schema errors in Message behind a "Chyba: " prefix.
        Assert.StartsWith("Chyba: ", r.Message);
    }

    [Fact]
    public void Malformed_file_gives_an_error_result_not_an_exception()
    {
        // The unclosed trailing "<" makes the XML malformed; reading it must give
        // UnspeciffiedError with a message instead of throwing.
        File.WriteAllText(Soubor("vadny.xml"), "<Invoice xmlns='urn:oasis:names:specification:ubl:schema:xsd:Invoice-2'><");

        var r = CUBL.GetClassType(Soubor("vadny.xml"), out var typ, out var obj);

        Assert.Equal(CEnResultState.UnspeciffiedError, r.State);
        Assert.Contains("se nezdařila", r.Message);
    }

    [Fact]
    public void Validate_of_a_non_UBL_file_says_the_type_is_unknown()
    {
        File.WriteAllText(Soubor("jiny.xml"), "<Invoice xmlns='http://isdoc.cz/namespace/2013'/>");

        // any.xsd is never written, so the expected message shows that Validate rejects the
        // unrecognised document kind before the schema file matters.
        var r = CUBL.Validate(Soubor("jiny.xml"), Soubor("any.xsd"));

        Assert.Equal(CEnResultState.UnspeciffiedError, r.State);
        Assert.Contains("nepodařilo rozpoznat typ xsd", r.Message);
    }

    [Fact]
    public void Object_of_the_wrong_kind_is_not_written()
    {
        // A credit note handed over as InvoiceType: the mismatch between object and declared kind
        // must come back as an error state.
        var r = CUBL.CreateClassType(Soubor("zle.xml"), EnUBLXsdType.InvoiceType, Dobropis());

        Assert.Equal(CEnResultState.UnspeciffiedError, r.State);
    }
}
