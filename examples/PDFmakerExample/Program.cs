// Does the legacy host's part for Syvafen.Fenix.PDFmaker: creates the COM classes Converter and Signer
// by their ProgIds and calls their jobs. The converter settings that the settings dialog keeps in the
// registry are set first for this run: output folder, Print2PDF printer, no signing on printing.
using System;
using System.IO;
using Microsoft.Win32;
using Syvafen.Fenix.PDFmaker;

class Program
{
    /// <summary>
    /// Each path is a full registry key under the current user's hive. Registry.SetValue creates a
    /// missing key on write, so the example runs on a machine where these settings were never made.
    /// </summary>
    const string Fx = @"HKEY_CURRENT_USER\Software\VELTETRA\Fenix\!Spol\PDFmaker\";
    const string Creator = @"HKEY_CURRENT_USER\Software\VELTETRA\Fenix\!Spol\PDFmaker\Creator";
    const string Sdk = @"HKEY_CURRENT_USER\Software\Software602\Print2PDF\PDF\SDK\";

    /// <summary>
    /// The main thread runs in a single-threaded COM apartment, which is the apartment the COM
    /// classes below are created in.
    /// </summary>
    [STAThread]
    static void Main(string[] args)
    {
        string dir = Path.Combine(Path.GetTempPath(), "PDFmakerExample");
        string output = Path.Combine(dir, "vystup");
        // CreateDirectory makes both the example folder and its output subfolder in one call, and
        // does nothing if they already exist.
        Directory.CreateDirectory(output);
        Registry.SetValue(Fx, "TypPodpisu", "0");
        // Both conversion routes get the same SavePath, so the PDF lands in the output folder
        // whichever route the converter takes.
        Registry.SetValue(Creator, "SavePath", output);
        Registry.SetValue(Sdk, "SavePath", output);
        Registry.SetValue(Sdk, "PDFprinter", "Print2PDF");

        string text = Path.Combine(dir, "dopis.txt");
        File.WriteAllText(text, "Vážený pane,\r\nzasíláme fakturu č. 2024-001.\r\nS pozdravem\r\nFenix");
        string rtf = Path.Combine(dir, "smlouva.rtf");
        // The RTF text carries code-page escapes, so it must stay a verbatim string with its
        // backslashes as written.
        File.WriteAllText(rtf, @"{\rtf1\ansi\ansicpg1250{\fonttbl{\f0 Arial;}}\f0 Smlouva o d\'edlo\par Cena: 12 500 K\'e8\par}");

        var converter = (Converter)ComActivator.CreateObject("Syvafen.Fenix.PDFmaker.Converter");
        // The timeout is set before the first conversion so that every job below runs under it.
        converter.NastavTimeoutProKonverzi(2);
        Console.WriteLine("CurrentOutputFolder: " + converter.CurrentOutputFolder);
        Console.WriteLine("JeTisknutelnyPdfCreatorem: " + converter.JeTisknutelnyPdfCreatorem(text));
        // These two jobs run with whatever UseCreator already holds in the registry, because it is
        // first written at the next step.
        Console.WriteLine("KonvertujSoubor (PDFCreator): " + converter.KonvertujSoubor(text));
        Console.WriteLine("KonvertujSouborDleParametruByPdfCreator: " + converter.KonvertujSouborDleParametruByPdfCreator(text, OutputName: "dopis-kopie"));
        // With UseCreator at "0", the RTF jobs go the other route, and their result in pdf is
        // reused by every later step.
        Registry.SetValue(Fx, "UseCreator", "0");
        string pdf = converter.KonvertujSoubor(rtf);
        Console.WriteLine("KonvertujSoubor (Print2PDF, Word): " + pdf);
        Console.WriteLine("KonvertujSouborDleParametru: " + converter.KonvertujSouborDleParametru(rtf, output));
        // UseCreator is written back as "1" once the RTF jobs are done.
        Registry.SetValue(Fx, "UseCreator", "1");
        // Substring(0, 20) throws if the Base64 text is shorter than 20 characters.
        Console.WriteLine("DejSouborBase64String: " + converter.DejSouborBase64String(pdf).Substring(0, 20) + "...");
        Console.WriteLine("ExistujeSoubor: " + converter.ExistujeSoubor(pdf) + ", ExistujeSlozka: " + converter.ExistujeSlozka(output));
        Console.WriteLine("DejTempPath: " + converter.DejTempPath());

        var signer = (Signer)ComActivator.CreateObject("Syvafen.Fenix.PDFmaker.Signer");
        // Signing runs inside a try because it may throw. The inner exception's message is printed
        // through ?., so a missing inner exception prints empty.
        try { Console.WriteLine("PodepsatPDF: " + signer.PodepsatPDF(pdf, true)); }
        catch (Exception ex) { Console.WriteLine("PodepsatPDF: " + ex.Message + " - " + ex.InnerException?.Message); }

        // The PDF is deleted last, after the Base64, existence and signing steps have read it.
        Console.WriteLine("SmazatSoubor: " + converter.SmazatSoubor(pdf));
    }
}
