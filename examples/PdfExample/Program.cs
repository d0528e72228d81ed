// Does the legacy host's part for Syvafen.Fenix.Pdf: creates the COM class by its ProgId and calls its jobs.
using System;
using System.IO;
using Syvafen.Fenix.Pdf.Classes;
using Syvafen.Fenix.Pdf.Enums;
using Syvafen.Fenix.Pdf.Interfaces;

class Program
{
    static void Main(string[] args)
    {
        string dir = Path.Combine(Path.GetTempPath(), "PdfExample");
        Directory.CreateDirectory(dir);
        string pdf = Path.Combine(dir, "doklad.pdf");
        // PdfSharp builds a one-page blank PDF as the input. The using block disposes the document
        // after Save has written it.
        using (var doc = new PdfSharp.Pdf.PdfDocument()) { doc.AddPage(); doc.Save(pdf); }
        string note = Path.Combine(dir, "poznamka.txt");
        File.WriteAllText(note, "Příloha k dokladu");

        var pdfCom = (IPdf)ComActivator.CreateObject("Syvafen.Fenix.Pdf.Classes.Pdf");
        // AttachFiles writes dokladNew.pdf, which the next two steps and the PDF/A conversion
        // read, so it has to run first.
        Show("AttachFiles", pdfCom.AttachFiles(pdf, Path.Combine(dir, "dokladNew.pdf"), new[] { note }));
        Show("GetFileAttachments", pdfCom.GetFileAttachments(Path.Combine(dir, "dokladNew.pdf")));
        Show("PutFileAttachmentsToFileDirection", pdfCom.PutFileAttachmentsToFileDirection(Path.Combine(dir, "dokladNew.pdf"), Path.Combine(dir, "PrilohyPDF")));
        // The VB6-style list is filled one path at a time. AttachFilesVersion2 takes no list
        // argument and attaches what this list holds.
        pdfCom.PathNameFilesToAttachVB6_FieldAdd(note);
        Console.WriteLine("GetPathNameFilesToAttachVB6_Length: " + pdfCom.GetPathNameFilesToAttachVB6_Length());
        Show("AttachFilesVersion2", pdfCom.AttachFilesVersion2(pdf, Path.Combine(dir, "doklad2.pdf")));
        // The PDF/A-3b output dokladA.pdf is the file that GetPdfVersion then inspects.
        Show("ConvertPdfToPdfA", pdfCom.ConvertPdfToPdfA(Path.Combine(dir, "dokladNew.pdf"), Path.Combine(dir, "dokladA.pdf"), Compatibility.PdfA3b));
        Console.WriteLine("GetPdfVersion: " + pdfCom.GetPdfVersion(Path.Combine(dir, "dokladA.pdf")));
        Show("ExportToPdf", pdfCom.ExportToPdf(note, Path.Combine(dir, "x.pdf")));
    }

    /// <summary>
    /// GetStatusString turns the result's status into text, and Popis adds its description.
    /// </summary>
    static void Show(string job, VysledekStatus v) =>
        Console.WriteLine(job + ": " + v.GetStatusString(v.Status) + " - " + v.Popis);
}
