// Does the legacy host's part for Velmetia.ELROLIA.AIDCCodes: creates the COM class CodeManager by its
// name and asks it, through its COM interface, for code images written to files.
using System;
using System.IO;
using Velmetia.ELROLIA.AIDCCodes;

class Program
{
    static void Main(string[] args)
    {
        string dir = Path.Combine(Path.GetTempPath(), "AIDCCodesExample");
        var manager = (ICodeManager)ComActivator.CreateObject("Velmetia.ELROLIA.AIDCCodes.CodeManager");
        Show("QrCode", manager.EncodeToFile("https://example.com/faktura/2024-001", "QrCode", 300, 300, Path.Combine(dir, "qr.png")));
        Show("Code128", manager.EncodeToFile("FENIX-2024-001", "Code128", 400, 120, Path.Combine(dir, "code128.png")));
        Show("EAN13", manager.EncodeToFile("859123456789", "EAN13", 3, Path.Combine(dir, "ean13.gif")));
        Show("Pdf417", manager.EncodeToFile("Faktura 2024-001, castka 1234.50 CZK", "Pdf417", 2, Path.Combine(dir, "pdf417.png")));
        Show("QrCode svg", manager.EncodeToFile("SPD*1.0*ACC:CZ5855000000001265098001*AM:480.50*CC:CZK", "QrCode", 4, Path.Combine(dir, "spd.svg")));
        Console.WriteLine("Formats: " + string.Join(", ", CodeManager.AvailableImageFormats));
    }

    static void Show(string job, string result) =>
        Console.WriteLine(job + ": " + (string.IsNullOrEmpty(result) ? "OK" : result));
}
