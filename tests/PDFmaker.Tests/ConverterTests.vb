Imports System.IO
Imports System.Security.Cryptography.Pkcs
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports Syvafen.Fenix.PDFmaker
Imports Xunit

' Converter settings live in the registry, so the tests run one after another.
<Collection("registry")>
Public Class ConverterTests
    Implements IDisposable

    ''' <summary>
    ''' The constructor writes these keys before every test. Single tests then overwrite one value
    ''' to pick the conversion route, break the printer or move the output folder.
    ''' </summary>
    Const Fx As String = "HKEY_CURRENT_USER\Software\VELTETRA\Fenix\!Spol\PDFmaker\"
    Const Creator As String = "HKEY_CURRENT_USER\Software\VELTETRA\Fenix\!Spol\PDFmaker\Creator"
    Const Sdk As String = "HKEY_CURRENT_USER\Software\Software602\Print2PDF\PDF\SDK\"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own empty folder under the
    ''' temp path, and the GUID keeps it apart from leftovers of earlier runs.
    ''' </summary>
    ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "PDFmakerTests" & Guid.NewGuid().ToString("N"))
    ReadOnly conv As New Converter

    ''' <summary>
    ''' UseCreator "1" makes the first route the default, and UseCreator "0" in other tests switches
    ''' to the Sdk route. Both SavePath values point at dir, so tests can compare output paths and
    ''' restored settings with it. The short timeout applies unless a test sets a longer one.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(dir)
        Registry.SetValue(Fx, "UseCreator", "1")
        Registry.SetValue(Fx, "TypPodpisu", "0")
        Registry.SetValue(Creator, "SavePath", dir)
        Registry.SetValue(Sdk, "SavePath", dir)
        Registry.SetValue(Sdk, "PDFprinter", "Print2PDF")
        conv.NastavTimeoutProKonverzi(1)
    End Sub

    ''' <summary>
    ''' Read-only attributes are cleared first because a recursive Directory.Delete fails on a
    ''' read-only file, and one test leaves such a file behind.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Directory.GetFiles(dir)
            File.SetAttributes(f, FileAttributes.Normal)
        Next
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>
    ''' The file extension chosen by the caller decides how the converter treats the file.
    ''' </summary>
    Private Function Soubor(name As String, text As String) As String
        Dim p = Path.Combine(dir, name)
        File.WriteAllText(p, text)
        Return p
    End Function

    ''' <summary>
    ''' Import mode only reads the document. The Using block closes the file so that Dispose can
    ''' delete the folder later.
    ''' </summary>
    Private Shared Function Stran(pdf As String) As Integer
        Using doc = PdfSharp.Pdf.IO.PdfReader.Open(pdf, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            Return doc.PageCount
        End Using
    End Function

    ' Through the PDFCreator route only with BezMsgboxu, so that a failure throws instead of waiting on a message box.
    <Fact>
    Public Sub KonvertujSouborDleParametruByPdfCreator()
        ' Two short lines of text must give a PDF of exactly one page.
        Dim pdf = conv.KonvertujSouborDleParametruByPdfCreator(Soubor("dopis.txt", "Vážený pane," & vbCrLf & "zasíláme fakturu."))
        Assert.True(File.Exists(pdf))
        Assert.Equal(1, Stran(pdf))
    End Sub

    <Fact>
    Public Sub KonvertujSouborByPrint2PdfNumbersTheNextOutput()
        ' With the Sdk route, converting the same source twice must not overwrite the first
        ' output. The second result gets the suffix 001, so smlouva.rtf gives smlouva.pdf and then
        ' smlouva001.pdf.
        Registry.SetValue(Fx, "UseCreator", "0")
        Dim rtf = Soubor("smlouva.rtf", "{\rtf1\ansi Smlouva o dilo\par}")
        Dim prvni = conv.KonvertujSoubor(rtf)
        Dim druhy = conv.KonvertujSoubor(rtf)
        Assert.EndsWith("smlouva.pdf", prvni)
        Assert.EndsWith("smlouva001.pdf", druhy)
        Assert.True(File.Exists(druhy))
    End Sub

    <Fact>
    Public Sub KonvertujSouborDleParametruPrintsASheetAndRestoresTheSettings()
        Registry.SetValue(Fx, "UseCreator", "0")
        Dim jinam = Path.Combine(dir, "jinam")
        Directory.CreateDirectory(jinam)
        ' The spreadsheet goes to the subfolder jinam. Afterwards CurrentOutputFolder must be dir
        ' again, so the temporary output folder is undone.
        Dim pdf = conv.KonvertujSouborDleParametru(Soubor("tabulka.xls", "A" & vbTab & "B" & vbCrLf & "1" & vbTab & "2"), jinam)
        Assert.True(File.Exists(pdf))
        Assert.StartsWith(jinam, pdf)
        Assert.Equal(dir, conv.CurrentOutputFolder)
    End Sub

    <Fact>
    Public Sub KonvertujSouborDleParametruRestoresTheSettingsWhenTheConversionFails()
        Registry.SetValue(Fx, "UseCreator", "0")
        ' An empty printer name makes the conversion throw. The output folder must still be
        ' restored on that failure path too.
        Registry.SetValue(Sdk, "PDFprinter", "")
        Dim jinam = Path.Combine(dir, "jinam")
        Directory.CreateDirectory(jinam)
        Assert.ThrowsAny(Of Exception)(Function() conv.KonvertujSouborDleParametru(Soubor("smlouva.rtf", "{\rtf1\ansi Smlouva\par}"), jinam))
        Assert.Equal(dir, conv.CurrentOutputFolder)
        ' The PdfCreator route fails on a .bin file. Its SavePath must still read dir afterwards.
        Assert.ThrowsAny(Of Exception)(Function() conv.KonvertujSouborDleParametruByPdfCreator(Soubor("data.bin", "x"), jinam))
        Assert.Equal(dir, Registry.GetValue(Creator, "SavePath", Nothing))
    End Sub

    <Fact>
    Public Sub KonvertujSouborByPrint2PdfReturnsNoOldPdfForAnUnsupportedFile()
        Registry.SetValue(Fx, "UseCreator", "0")
        ' An older PDF with the same base name already exists, and the result must not be that
        ' stale file.
        Soubor("poznamka.pdf", "%PDF-1.4")
        ' closes the message about the unsupported format
        Dim timer As New Windows.Forms.Timer With {.Interval = 300}
        AddHandler timer.Tick,
            Sub()
                Dim f = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().FirstOrDefault()
                If f Is Nothing Then Return
                timer.Stop()
                f.Close()
            End Sub
        timer.Start()
        ' After the message closes, the expected result is an empty string, not the path of
        ' poznamka.pdf.
        Assert.Equal("", conv.KonvertujSoubor(Soubor("poznamka.txt", "text")))
    End Sub

    <Fact>
    Public Sub KonvertujByPdfCreatorRefusesAFileItCannotPrint()
        ' ex.ToString() includes inner exceptions, so the expected text may come from any level.
        Dim ex = Assert.ThrowsAny(Of Exception)(Function() conv.KonvertujByPdfCreator(Soubor("data.bin", "x"), True))
        Assert.Contains("není tisknutelný", ex.ToString())
    End Sub

    <Fact>
    Public Sub KonvertujByPdfCreatorReturnsOnceThePdfIsSavedWithoutWaitingForTheTimeout()
        ' With a timeout of 5, a result within 4 seconds shows the call returns once the PDF is
        ' saved, not when the timeout runs out.
        conv.NastavTimeoutProKonverzi(5)
        Dim hodiny = Stopwatch.StartNew()
        Dim pdf = conv.KonvertujByPdfCreator(Soubor("dopis.txt", "text"), True)
        Assert.True(File.Exists(pdf))
        Assert.InRange(hodiny.Elapsed.TotalSeconds, 0, 4)
    End Sub

    <Fact>
    Public Sub PodepsatPdfStopsAtTheSigningLibraryLicence()
        Dim pdf = conv.KonvertujByPdfCreator(Soubor("dopis.txt", "text"), True)
        Dim ex = Assert.ThrowsAny(Of Exception)(Function() New Signer().PodepsatPDF(pdf, True))
        Assert.Contains("licence", ex.InnerException.Message)
    End Sub

    <Fact>
    Public Sub PodepsatPdfRefusesAReadOnlyFile()
        ' The file is only a PDF header. Once it is read-only, signing must throw, and
        ' SmazatSoubor must report SouborReadOnly instead of deleting it.
        Dim pdf = Soubor("a.pdf", "%PDF-1.4")
        File.SetAttributes(pdf, FileAttributes.ReadOnly)
        Assert.ThrowsAny(Of Exception)(Function() New Signer().PodepsatPDF(pdf, True))
        Assert.Equal(Converter.EDeleteResult.SouborReadOnly, conv.SmazatSoubor(pdf))
    End Sub

    <Fact>
    Public Sub PodepsatCertifikatemWritesAValidSignature()
        ' Starts behind the licence check of the signing library.
        Dim pdf = conv.KonvertujByPdfCreator(Soubor("dopis.txt", "text"), True)
        Dim cert As New SBX509.TElX509Certificate
        ' LoadFromBufferPFX returns 0 on success. podpis.pfx is read from the test working
        ' directory.
        Assert.Equal(0, cert.LoadFromBufferPFX(File.ReadAllBytes("podpis.pfx"), "test"))
        Assert.True(New BlackBoxEnvelope().PodepsatCertifikatem(pdf, cert, "Praha", "Jan Novák", "Schváleno", True))

        Dim data = File.ReadAllBytes(pdf)
        ' Code page 28591 (ISO-8859-1) maps each byte to one char, so string offsets equal byte
        ' offsets in data.
        Dim obsah = System.Text.Encoding.GetEncoding(28591).GetString(data)
        ' ByteRange lists two spans, [a, a+b) and [c, c+d). They cover the whole file except the
        ' hex Contents value.
        Dim r = Regex.Match(obsah, "/ByteRange\s*\[\s*(\d+)\s+(\d+)\s+(\d+)\s+(\d+)\s*\]")
        Dim a = CInt(r.Groups(1).Value), b = CInt(r.Groups(2).Value), c = CInt(r.Groups(3).Value), d = CInt(r.Groups(4).Value)
        ' For ByteRange [0 100 300 50], signed holds bytes 0–99 followed by 300–349, which is 150
        ' bytes.
        Dim signed(b + d - 1) As Byte
        Array.Copy(data, a, signed, 0, b)
        Array.Copy(data, c, signed, b, d)
        ' The hex lies between the brackets: it starts at a+b+1 and runs for c-a-b-2 chars. In the
        ' example that is 198 chars starting at 101. Trailing zero padding is trimmed off.
        Dim hex = obsah.Substring(a + b + 1, c - a - b - 2).TrimEnd("0"c)
        ' Trimming can also cut a zero that belongs to the last byte, leaving an odd length. One
        ' zero is added back, so "…A0" trimmed to "…A" becomes "…A0" again.
        If hex.Length Mod 2 = 1 Then hex &= "0"
        ' The detached flag makes the CMS verify against the signed byte ranges instead of
        ' embedded content.
        Dim cms As New SignedCms(New ContentInfo(signed), True)
        cms.Decode(Enumerable.Range(0, hex.Length \ 2).Select(Function(i) Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray())
        ' True checks only the signature value, not the certificate chain.
        cms.CheckSignature(True)
        Assert.Contains("Zkusebni Podpis", cms.SignerInfos(0).Certificate.Subject)
    End Sub

    <Fact>
    Public Sub NastavKonfiguraciSavesTheTimeoutSetInTheDialog()
        ' The tick handler waits for the form named frmKonfigurace, sets the timeout field to 45
        ' and clicks OK. That ends the modal dialog, and NastavKonfiguraci returns.
        Dim timer As New Windows.Forms.Timer With {.Interval = 300}
        AddHandler timer.Tick,
            Sub()
                Dim f = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().FirstOrDefault(Function(x) x.Name = "frmKonfigurace")
                If f Is Nothing Then Return
                timer.Stop()
                CType(f.Controls.Find("nudTimeout", True)(0), Windows.Forms.NumericUpDown).Value = 45
                CType(f.Controls.Find("btnOK", True)(0), Windows.Forms.Button).PerformClick()
            End Sub
        timer.Start()
        conv.NastavKonfiguraci()
        ' The value is stored as the string "45", not as a number.
        Assert.Equal("45", Registry.GetValue(Creator, "Timeout", Nothing))
    End Sub
End Class
