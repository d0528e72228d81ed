using System;
using System.IO;
using Syvafen.Fenix.UBL;

// Does the calling host's part for 008: builds a UBL 2.1 invoice, writes it with CUBL.CreateClassType,
// tells its kind, reads it back with CUBL.GetClassType and validates it against the UBL 2.1 Invoice
// schema given as the second argument (the UBL schemas are not in the tree).
static class Program
{
    static int Main(string[] args)
    {
        var soubor = Path.Combine(args.Length > 0 ? args[0] : Path.GetTempPath(), "ubl-faktura.xml");
        var faktura = new InvoiceType
        {
            ID = new IdentifierType { Value = "UBL-2025-9" },
            IssueDate = new DateType { Value = new DateTime(2025, 9, 1) },
            InvoiceTypeCode = new CodeType { Value = "380" },
            DocumentCurrencyCode = new CodeType { Value = "CZK" },
            LegalMonetaryTotal = new MonetaryTotalType { TaxInclusiveAmount = new AmountType { currencyID = "CZK", Value = 242m } },
            InvoiceLine = new[] { new InvoiceLineType {
                InvoicedQuantity = new QuantityType { unitCode = "H87", Value = 1 },
                LineExtensionAmount = new AmountType { currencyID = "CZK", Value = 200m },
                Item = new ItemType { Name = new TextType { Value = "Revize hydrantů" },
                    ClassifiedTaxCategory = new[] { new TaxCategoryType { Percent = new NumericType { Value = 21 } } } } } }
        };
        var r = CUBL.CreateClassType(soubor, EnUBLXsdType.InvoiceType, faktura);
        Console.WriteLine($"CreateClassType: {r.State} {r.Message}");
        Console.WriteLine(File.ReadAllText(soubor));
        Console.WriteLine($"GetXSDType: {CUBL.GetXSDType(soubor)}");

        r = CUBL.GetClassType(soubor, out var typ, out var obj);
        var nactena = (InvoiceType)obj;
        Console.WriteLine($"GetClassType: {r.State} {typ} ID {nactena.ID.Value}, {nactena.InvoiceLine[0].Item.Name.Value} {nactena.InvoiceLine[0].LineExtensionAmount.Value}");

        if (args.Length > 1)
        {
            r = CUBL.Validate(soubor, args[1]);
            Console.WriteLine($"Validate: {r.State} {r.Message}");
        }
        else
            Console.WriteLine("Validate: no UBL 2.1 Invoice schema given (second argument), skipped");
        return 0;
    }
}
