/*
 * Tests the Pdf class against PDFs built on the fly with PdfSharp in a per-instance temporary
 * folder. The tests cover attaching files and reading them back, extracting attachments to a
 * folder, refusing old input versions, converting to PDF/A and the unimplemented export. Each test
 * builds its own input through MakePdf and MakeFile and judges the outcome by the returned Status,
 * sometimes Popis. xUnit creates a new instance for each test, so the constructor makes a fresh
 * folder and Dispose deletes it recursively with everything the test wrote.
 */
using System;
using System.IO;
using Syvafen.Fenix.Pdf.Classes;
using Syvafen.Fenix.Pdf.Enums;
using Xunit;

public class PdfTests : IDisposable
{
    /// <summary>
    /// The GUID in "N" format, 32 hex digits without dashes, keeps the folders of repeated or
    /// parallel runs apart.
    /// </summary>
    readonly string dir = Path.Combine(Path.GetTempPath(), "PdfTests" + Guid.NewGuid().ToString("N"));
    readonly Pdf pdf = new Pdf();

    public PdfTests() { Directory.CreateDirectory(dir); }
    public void Dispose() { Directory.Delete(dir, true); }

    /// <summary>
    /// Writes a one-page PDF; PdfSharp takes the version as an integer, so the default 14 gives PDF
    /// 1.4 and 13 gives the PDF 1.3 input that OldPdfVersionIsRefused needs.
    /// </summary>
    string MakePdf(string name, int version = 14)
    {
        string path = Path.Combine(dir, name);
        using (var doc = new PdfSharp.Pdf.PdfDocument()) { doc.AddPage(); doc.Version = version; doc.Save(path); }
        return path;
    }

    string MakeFile(string name, string text)
    {
        string path = Path.Combine(dir, name);
        File.WriteAllText(path, text);
        return path;
    }

    [Fact]
    public void AttachFilesThenListThem()
    {
        string outPdf = Path.Combine(dir, "new.pdf");
        Assert.Equal(EnStatus.OK, pdf.AttachFiles(MakePdf("a.pdf"), outPdf, new[] { MakeFile("n.txt", "obsah") }).Status);
        var v = pdf.GetFileAttachments(outPdf);
        Assert.Equal(EnStatus.OK, v.Status);
        Assert.Equal("n.txt", v.FileAttachments[0].FileName);
        Assert.Equal("obsah", System.Text.Encoding.UTF8.GetString(v.FileAttachments[0].Data));
    }

    [Fact]
    public void AttachFilesVersion2UsesTheVb6List()
    {
        string outPdf = Path.Combine(dir, "new.pdf");
        // Nothing has been added through PathNameFilesToAttachVB6_FieldAdd yet, and the call
        // fails; it takes no file list as a parameter.
        Assert.Equal(EnStatus.Error, pdf.AttachFilesVersion2(MakePdf("a.pdf"), outPdf).Status);
        pdf.PathNameFilesToAttachVB6_FieldAdd(MakeFile("n.txt", "x"));
        // Reuses the a.pdf written by MakePdf two lines above, now with one file queued in the
        // field.
        Assert.Equal(EnStatus.OK, pdf.AttachFilesVersion2(Path.Combine(dir, "a.pdf"), outPdf).Status);
        Assert.Single(pdf.GetFileAttachments(outPdf).FileAttachments);
    }

    [Fact]
    public void PutFileAttachmentsWritesThemToTheFolder()
    {
        string outPdf = Path.Combine(dir, "new.pdf");
        pdf.AttachFiles(MakePdf("a.pdf"), outPdf, new[] { MakeFile("n.txt", "obsah") });
        string folder = Path.Combine(dir, "out");
        Assert.Equal(EnStatus.OK, pdf.PutFileAttachmentsToFileDirection(outPdf, folder).Status);
        Assert.Equal("obsah", File.ReadAllText(Path.Combine(folder, "n.txt")));
    }

    [Fact]
    public void PutFileAttachmentsRefusesANameLeavingTheFolder()
    {
        string outPdf = Path.Combine(dir, "new.pdf");
        // The input is built with the DevExpress processor so the stored attachment name is
        // exactly "../evil.txt", which points one level above the target folder.
        using (var p = new DevExpress.Pdf.PdfDocumentProcessor())
        {
            p.LoadDocument(MakePdf("a.pdf"));
            p.AttachFile(new DevExpress.Pdf.PdfFileAttachment { FileName = "../evil.txt", Data = new byte[] { 1 } });
            p.SaveDocument(outPdf);
        }
        var v = pdf.PutFileAttachmentsToFileDirection(outPdf, Path.Combine(dir, "out"));
        Assert.Equal(EnStatus.Error, v.Status);
        // The target is dir/out, so "../evil.txt" would land in dir itself; its absence shows
        // nothing was written outside the folder.
        Assert.False(File.Exists(Path.Combine(dir, "evil.txt")));
    }

    [Fact]
    public void OldPdfVersionIsRefused()
    {
        string outPdf = Path.Combine(dir, "new.pdf");
        var v = pdf.AttachFiles(MakePdf("old.pdf", 13), outPdf, new[] { MakeFile("n.txt", "x") });
        Assert.Equal(EnStatus.Error, v.Status);
        // Popis must name the input's version by its enum member, Pdf_1_3.
        Assert.Contains("Pdf_1_3", v.Popis);
        Assert.False(File.Exists(outPdf));
    }

    [Fact]
    public void MissingAttachmentLeavesNoOutput()
    {
        string outPdf = Path.Combine(dir, "new.pdf");
        Assert.Equal(EnStatus.Error, pdf.AttachFiles(MakePdf("a.pdf"), outPdf, new[] { Path.Combine(dir, "none.txt") }).Status);
        // A missing attachment fails the whole call before any output file exists.
        Assert.False(File.Exists(outPdf));
    }

    [Fact]
    public void ConvertPdfToPdfAKeepsThePagesAndReadsBackItsVersion()
    {
        string outPdf = Path.Combine(dir, "a2.pdf");
        Assert.Equal(EnStatus.OK, pdf.ConvertPdfToPdfA(MakePdf("a.pdf"), outPdf, Compatibility.PdfA2b).Status);
        // PDF/A-2b output reads back as PDF 1.7 through GetPdfVersion, and PdfSharp reopens it to
        // confirm the single page survived.
        Assert.Equal(EnPdfVersion.Pdf_1_7, pdf.GetPdfVersion(outPdf));
        using (var doc = PdfSharp.Pdf.IO.PdfReader.Open(outPdf)) Assert.Equal(1, doc.PageCount);
    }

    [Fact]
    public void ConvertPdfToPdfADeclaresTheLevelAskedFor()
    {
        string outPdf = Path.Combine(dir, "a3.pdf");
        Assert.Equal(EnStatus.OK, pdf.ConvertPdfToPdfA(MakePdf("a.pdf"), outPdf, Compatibility.PdfA3b).Status);
        // Code page 28591 (ISO-8859-1) maps every byte to one character, so the whole file decodes
        // without error and the XMP text can be searched.
        string text = System.Text.Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(outPdf));
        // PdfA3b must be declared in the XMP metadata as part 3 with conformance B.
        Assert.Contains("<pdfaid:part>3</pdfaid:part>", text);
        Assert.Contains("<pdfaid:conformance>B</pdfaid:conformance>", text);
    }

    [Fact]
    public void ConvertPdfToPdfARefusesPlainCompatibility()
    {
        // Compatibility.Pdf is not a PDF/A level, and the conversion refuses it.
        Assert.Equal(EnStatus.Error, pdf.ConvertPdfToPdfA(MakePdf("a.pdf"), Path.Combine(dir, "x.pdf"), Compatibility.Pdf).Status);
    }

    [Fact]
    public void ExportToPdfIsNotImplemented()
    {
        var v = pdf.ExportToPdf(MakeFile("dopis.doc", "x"), Path.Combine(dir, "dopis.pdf"));
        Assert.Equal(EnStatus.Error, v.Status);
        Assert.Equal("Funkce není implementována.", v.Popis);
    }
}
