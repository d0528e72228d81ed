Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports System.Drawing.Printing

''' <summary>
''' Trida, ktera zajistuje konverzi dokumentu do PDF
''' </summary>
<ComClass(Converter.ClassId, Converter.InterfaceId, Converter.EventsId)>
Public Class Converter

    '''<summary>GUID programové (COM) třídy - v případě používání verzování je nutné změnit a přerušit používání incremental linking u projektu (v properties), jinak nebude kompilace fungovat tak, jak by mela</summary>
    Public Const ClassId As String = "8DDD86F3-FD8D-49BC-BE12-8AC7A2E971CB"

    '''<summary>GUID rozhraní programové (COM) třídy </summary>
    Public Const InterfaceId As String = "eb573706-3d80-40dd-a6d8-aec1e17c8846"

    '''<summary>GUID rozhraní události programové (COM) třídy </summary>
    Public Const EventsId As String = "5566f721-f59d-4e89-8f4a-b99387567a86"

    ''' <summary>
    ''' Veřejný konstruktor bez parametrů, nutný pro vytvoření instance přes COM
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Vrací aktuální cestu pro výstupní soubory, ukládanou komponentou SecureActiveX 
    ''' </summary>
    Public ReadOnly Property CurrentOutputFolder() As String
        Get
            ' Without a SavePath value, the user's Documents folder is used.
            Return Registr.CtiReg602SDK("SavePath", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        End Get
    End Property

    ''' <summary>
    ''' Vrací True, pokud má být po konverzi spuštěn defaultní prohlížeč PDF k prohlédnutí vytvořeného dokumentu
    ''' </summary>
    Public ReadOnly Property OtevritPoKonverzi() As Boolean
        Get
            ' Only "0" means False. Any other stored text means True, and a missing value means
            ' False.
            Return IIf(Registr.CtiReg602SDK("OpenAcrobat", "0") = "0", False, True)
        End Get
    End Property

    '*** Metody ****
    Private Function DejPrtPrint2PDF() As String
        Dim res As String = ""
        For Each nazev As String In PrinterSettings.InstalledPrinters
            ' Exact, case-sensitive match on the printer name. The result is "" when no such
            ' printer is installed.
            If nazev = "Print2PDF" Then
                res = nazev
            End If
        Next
        Return res
    End Function

    ''' <summary>
    ''' This returns the existing file with the highest number in the unbroken run starting at 001,
    ''' or name.pdf if only that exists, or "" if none exists. With report.pdf, report001.pdf and
    ''' report002.pdf present, it returns report002.pdf. It throws if the run reaches 100.
    ''' </summary>
    Private Function DejJmenoPdfSouboru(ByVal FullFileName As String, ByVal OutputPath As String) As String
        Dim res As String = ""
        Dim pdfname As String = OutputPath & "\" & IO.Path.GetFileNameWithoutExtension(FullFileName)
        If IO.File.Exists(pdfname & ".pdf") Then
            res = pdfname & ".pdf"
        End If
        Dim idx As Integer = 1
        While IO.File.Exists(pdfname & Format(idx, "000") & ".pdf")
            res = pdfname & Format(idx, "000") & ".pdf"
            idx += 1
            If idx > 100 Then
                Throw New Exception("Nepodařilo se zjistit jméno výstupního souboru")
            End If
        End While
        Return res
    End Function

    ''' <summary>
    ''' This predicts the name a new PDF will get: name.pdf if it is free, otherwise the first free
    ''' name001.pdf to name099.pdf. If report.pdf and report001.pdf exist, the result is
    ''' report002.pdf. It throws when all 99 numbered names are taken.
    ''' </summary>
    Private Function OcekavaneJmenoSouboru(ByVal FullFileName As String, ByVal OutputPath As String) As String
        Dim res As String = ""
        Dim pdfname As String = OutputPath & "\" & IO.Path.GetFileNameWithoutExtension(FullFileName)
        If Not IO.File.Exists(pdfname & ".pdf") Then
            res = pdfname & ".pdf"
        Else
            Dim idx As Integer = 1
            Do
                res = pdfname & Format(idx, "000") & ".pdf"
                idx += 1
                If idx > 100 Then
                    Throw New Exception("Nepodařilo se zjistit jméno výstupního souboru")
                End If
            Loop Until Not IO.File.Exists(res)
        End If

        Return res
    End Function


    Friend Function VyberCertifikatWin() As String
        Dim res As String = ""
        Dim dlg As New frmVyberCert
        dlg.ShowDialog()
        ' The result is "" unless the dialog was closed with OK.
        If dlg.DialogResult = System.Windows.Forms.DialogResult.OK Then
            res = dlg.JmenoCert
        End If
        Return res
    End Function

    ''' <summary>
    '''  Metoda provede test, zda-li je daný soubor tisknutelný na PDF Creator
    ''' </summary>
    ''' <param name="FullFileName">Plná cesta+jméno souboru</param>
    ''' <returns>Vrací, zda je daný soubor tisknutelný na PDF Creator</returns>
    Function JeTisknutelnyPdfCreatorem(ByVal FullFileName As String) As Boolean
        Dim res As Boolean = False
        ' A missing file returns False without starting PDF Creator.
        If Not System.IO.File.Exists(FullFileName) Then
            Return False
        End If
        Dim PDFCobj As Object
        PDFCobj = CreateObject("PDFCreator.clsPDFCreator")
        If PDFCobj Is Nothing Then
            Throw New Exception("Pravděpodobně není nainstalován PDF Creator")
        End If
        Dim fi As System.IO.FileInfo = New System.IO.FileInfo(FullFileName)
        If PDFCobj.cIsPrintable(fi.FullName) Then
            res = True
        End If
        PDFCobj = Nothing
        Return res
    End Function

    ''' <summary>
    '''  Metoda provede konverzi dokumentu dle nastaveni v registrech
    '''  
    ''' </summary>
    ''' <param name="FullFileName">Plná cesta+jméno souboru</param>
    ''' <returns>Vrací plnou cestu PDF souboru</returns>
    ''' <remarks>Musí se nastavit předtím dialog na 0! </remarks>
    Function KonvertujSoubor(ByVal FullFileName As String) As String
        Dim res As String = ""
        ' Without a UseCreator value, the PDF Creator route is used.
        If Registr.CtiRegFx("UseCreator", "1") = "1" Then
            res = KonvertujByPdfCreator(FullFileName, False, "")
        Else
            res = KonvertujByPrint2PDF(FullFileName) 'využijeme již napsanou metodu
        End If
        ' TypPodpisu "2" signs the finished PDF afterwards. "1" is handled inside
        ' KonvertujByPrint2PDF through the certificate dialog. The empty result from a failed
        ' conversion is never signed.
        If Registr.CtiRegFx("TypPodpisu", "1") = "2" And res <> "" Then
            Dim sign As New Signer
            sign.PodepsatPDF(res, False)
        End If
        ' This resets the wait cursor set during conversion.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        If Registr.CtiRegFx("UseCreator", "1") = "1" Then
            ' The viewer flag is read from the PDF Creator settings and only on the PDF Creator
            ' route. A result that does not exist is not opened.
            If Registr.CtiRegCreator("OpenAcrobat", "0") = "1" And ExistujeSoubor(res) Then
                Dim pr As Process
                pr = Process.Start(res)
                ' This blocks the caller until the viewer process exits.
                If pr IsNot Nothing Then pr.WaitForExit()
            End If
        End If
        Return res
    End Function
    ''' <summary>
    '''  Metoda provede konverzi dokumentu do PDF pomocí PDF Creator
    '''  
    ''' </summary>
    ''' <param name="FullFileName">Plná cesta+název vstupního souboru</param>
    ''' <param name="BezMsgboxu">Pokud je true, tak veškerá komunikace probíhá skrze Debug.Print </param>
    ''' <param name="OutputName">Název výstupního souboru</param>
    ''' <returns>Vrací plnou cestu PDF souboru</returns>
    Function KonvertujByPdfCreator(ByVal FullFileName As String, Optional ByVal BezMsgboxu As Boolean = False, Optional ByVal OutputName As String = "") As String
        Dim res As String = ""
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim cre As New CreatorEnvelope
        res = cre.ConvertUsingPdfCreator(FullFileName, BezMsgboxu, OutputName)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        cre.Dispose(True)
        Return res
    End Function

    ''' <summary>
    '''  Metoda provede konverzi dokumentu do PDF pomocí PDF desktop tiskárny Print2PDF
    ''' </summary>
    ''' <param name="FullFileName">Plná cesta+název vstupního souboru</param>
    ''' <returns>Vrací plnou cestu PDF souboru</returns>
    ''' <remarks>Funguje pouze pro soubory typu .doc, .xls. .rtf, pro ostatní vypíše upozornění</remarks>
    Function KonvertujByPrint2PDF(ByVal FullFileName As String) As String
        Dim res As String
        Dim PrtName As String
        Dim WordApp As Object
        Dim WordApp_Dokument As Object
        Dim ExcelApp As Object
        Dim ExcelApp_Sesit As Object
        Dim Soub_Typ As String
        Dim SavePrinterName As Object
        Dim PDF_FullName As String
        Try
            ' The type is taken from the last three characters only. "a.docx" gives "OCX" and
            ' falls through to the unsupported branch.
            Soub_Typ = UCase(Microsoft.VisualBasic.Right(FullFileName, 3))
            ' The name is predicted before printing. Once the printer has created the file, that
            ' name is taken and the prediction would move to the next number. It is compared with
            ' what exists afterwards.
            Dim PotomekJmeno As String = OcekavaneJmenoSouboru(FullFileName, CurrentOutputFolder)
            Registr.PisBaseReg("SDK_UseKey", "1", Microsoft.Win32.RegistryValueKind.DWord)
            PrtName = Registr.CtiReg602SDK("PDFprinter", "")
            If PrtName = "" Then
                Throw New Exception("Není nastavena tiskárna pro konverzi do PDF" & vbCrLf & "Ověřte, zdali je nainstalován a nastaven produkt Print2PDF")
            End If
            ' The signature flag is cleared first so that a value left by an earlier run does not
            ' carry over. It is set to 1 only when a certificate is picked below.
            Registr.PisReg602SDK("PDF_Signature", 0, Microsoft.Win32.RegistryValueKind.DWord)
            If Registr.CtiRegFx("TypPodpisu", "1") = "1" Then
                Dim jmeno As String = VyberCertifikatWin()
                ' A cancelled certificate dialog returns "", and the output stays unsigned.
                If Microsoft.VisualBasic.Len(jmeno) > 0 Then
                    Registr.PisReg602SDK("PDF_Signature", "1", Microsoft.Win32.RegistryValueKind.DWord)
                    Registr.PisReg602SDK("SignedPDF_Signer_Name", jmeno, RegistryValueKind.String)
                End If
            End If
            Select Case Soub_Typ
                Case "DOC", "RTF"
                    WordApp = CreateObject("Word.Application")
                    Try
                        WordApp_Dokument = WordApp.Documents.Open(FullFileName)
                        SavePrinterName = WordApp.ActivePrinter
                        WordApp.ActivePrinter = PrtName
                        WordApp.ActiveDocument.PrintOut(False)
                        ' Busy-wait until Word has no background print jobs left. Closing the document
                        ' or quitting Word before this could cut off the job sent to the printer.
                        Do
                        Loop While WordApp.BackgroundPrintingStatus > 0
                        WordApp_Dokument.Close(0)
                    Finally
                        ' Word's ActivePrinter is an application-wide setting, so the previous printer
                        ' is put back before quitting.
                        If SavePrinterName IsNot Nothing Then WordApp.ActivePrinter = SavePrinterName
                        WordApp.Quit(0)
                        WordApp = Nothing
                    End Try
                Case "XLS"
                    ExcelApp = CreateObject("Excel.Application")
                    Try
                        ExcelApp_Sesit = ExcelApp.Workbooks.Open(FullFileName)
                        SavePrinterName = ExcelApp.ActivePrinter
                        ' Excel receives the printer as a PrintOut argument, so its active printer is
                        ' not switched.
                        ExcelApp.ActiveWorkbook.PrintOut(ActivePrinter:=PrtName)
                        ExcelApp.ActiveWorkbook.Close(SaveChanges:=False)
                    Finally
                        ExcelApp.Quit()
                        ExcelApp = Nothing
                    End Try
                Case Else
                    MsgBox("Nepodporovaný fomát - proveďte konverzi ručním odesláním souboru na tiskárnu Print2PDF", MsgBoxStyle.Exclamation, "Pozor")
                    If Not IO.File.Exists(PotomekJmeno) Then Return ""
            End Select
            PDF_FullName = ""
            If IO.File.Exists(PotomekJmeno) Then
                PDF_FullName = PotomekJmeno
            Else
                ' This fallback applies when the predicted file did not appear. It picks the
                ' highest-numbered existing output.
                PDF_FullName = DejJmenoPdfSouboru(FullFileName, CurrentOutputFolder)
            End If
            res = PDF_FullName
        Catch ex As Exception
            Throw New Exception("Nastala chyba při konverzi do PDF", ex)
        End Try
        Return res
    End Function

    ''' <summary>
    '''  Metoda provede konverzi dokumentu na PDF podle zadaných parametrů
    '''  Všechny parametry mají defaultní hodnotu (jako při volání KonvertujSoubor), protože C++ neumí používat nepovinné parametry :(
    ''' </summary>
    ''' <param name="FullFileName">Plná cesta+jméno souboru</param>
    ''' <param name="OutputFolder">Cesta, kam bude výstupní PDF uloženo</param>
    ''' <param name="ShowDialog">Úroveň nastavení parametrů konverze, které bude zobrazeno uživateli</param>
    ''' <param name="Podepsat">Pokud předáte True, konvertovaný PDF soubor bude digitálně podepsán</param>
    ''' <param name="NazevCertifikatu">Název certifikátu, kterým se má podepisovat. Pokud nic nepředáte, použije se nastavení z registru</param>
    ''' <param name="FormatVystupu">Formát výstupního dokumentu</param>
    ''' <param name="Sifrovani">Požadovaná úroveň šifrování a opcí šifrování konvertovaného souboru</param>
    ''' <param name="Komprimovat">Pokud není předáno nebo předáte True, bude zapnuta komprese výstupního dokumentu PDF</param>
    ''' <param name="OtevritPoKonverzi">Pokud předáte True, po konverzi dokumentu bude v prohlížeči PDF tento dokument otevřen</param>
    ''' <returns>Vrací plnou cestu na PDF soubor</returns>
    ''' <remarks>Metoda po svém provedení nastaví registry na tak, jaké byly nastaveny před jejím voláním</remarks>
    Function KonvertujSouborDleParametru(ByVal FullFileName As String, Optional ByVal OutputFolder As String = "", Optional ByVal ShowDialog As EShowDialog = EShowDialog.PouzitVychozi, Optional ByVal Podepsat As Boolean = False, Optional ByVal NazevCertifikatu As String = "", Optional ByVal FormatVystupu As EFormatVystupu = EFormatVystupu.PouzitVychozi, Optional ByVal Sifrovani As ESifrovani = ESifrovani.PouzitVychozi, Optional Komprimovat As Boolean = True, Optional ByVal OtevritPoKonverzi As Boolean = False) As String
        'pomocne promenne
        Dim VychOutputFolder As String = Registr.CtiReg602SDK("SavePath", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        ' All original values are read before the first write below, so the restore writes back
        ' what was there before the call. A missing value is restored as its default, for example
        ' "0".
        Dim VychShowDialog As EShowDialog = CType(Registr.CtiReg602SDK("ShowDialog", "0"), EShowDialog)
        Dim VychPodepsat As String = Registr.CtiReg602SDK("PDF_Signature", "0")
        Dim VychNazevCertifikatu As String = Registr.CtiReg602SDK("SignedPDF_Signer_Name", "")
        Dim VychFormatVystupu As EFormatVystupu = CType(Registr.CtiReg602SDK("OutputFormatPDF", "0"), EFormatVystupu)
        Dim VychKomprimovat As Boolean = CBool(IIf(Registr.CtiReg602SDK("PerPageCompression", "0") = "0", False, True))
        Dim VychOtevritPoKonverzi As Boolean = CBool(IIf(Registr.CtiReg602SDK("OpenAcrobat", "0") = "0", False, True))
        Dim VychSifrovat As Boolean = CBool(IIf(Registr.CtiReg602SDK("PDF_Security", "0") = "0", False, True))
        Dim VychSifrovaciAlgoritmus As String = Registr.CtiReg602SDK("SecurePDF_Level", "0")
        'nastaveni konvertoru
        If OutputFolder <> "" Then Registr.PisReg602SDK("SavePath", OutputFolder, RegistryValueKind.String)
        If ShowDialog <> EShowDialog.PouzitVychozi Then
            ' Every enum here uses 0 for PouzitVychozi, so the registry value is the enum value
            ' minus one. For example, Zakladni (2) is stored as 1 and Uplny (4) as 3.
            Registr.PisReg602SDK("ShowDialog", CStr(ShowDialog - 1), Microsoft.Win32.RegistryValueKind.DWord)
        End If
        ' Unlike the optional settings, the signature flag is always written, so the default False
        ' turns signing off even when the registry had it on.
        Registr.PisReg602SDK("PDF_Signature", IIf(Podepsat, "1", "0"), Microsoft.Win32.RegistryValueKind.DWord)
        If NazevCertifikatu <> "" Then Registr.PisReg602SDK("SignedPDF_Signer_Name", NazevCertifikatu, RegistryValueKind.String)
        ' StandardPDF (1) is stored as 0, and PDF_A_Acro8 (3) as 2.
        If FormatVystupu <> EFormatVystupu.PouzitVychozi Then Registr.PisReg602SDK("OutputFormatPDF", CStr(FormatVystupu - 1), Microsoft.Win32.RegistryValueKind.DWord)
        ' Komprimovat defaults to True, so compression is switched on unless the caller passes
        ' False explicitly.
        Registr.PisReg602SDK("PerPageCompression", IIf(Komprimovat, "1", "0"), Microsoft.Win32.RegistryValueKind.DWord)
        ' The viewer flag is always written, and the default False suppresses opening.
        Registr.PisReg602SDK("OpenAcrobat", IIf(OtevritPoKonverzi, "1", "0"), Microsoft.Win32.RegistryValueKind.DWord)
        If Sifrovani <> ESifrovani.PouzitVychozi Then
            ' Nesifrovat writes PDF_Security "0" and leaves SecurePDF_Level untouched. RC4_40bit
            ' writes level "0", and RC4_128bit writes level "1".
            Registr.PisReg602SDK("PDF_Security", IIf(Sifrovani = ESifrovani.Nesifrovat, "0", "1"), Microsoft.Win32.RegistryValueKind.DWord)
            If Sifrovani <> ESifrovani.Nesifrovat Then Registr.PisReg602SDK("SecurePDF_Level", IIf(Sifrovani = ESifrovani.RC4_40bit, "0", "1"), Microsoft.Win32.RegistryValueKind.DWord)
        End If
        'konverze souboru
        Dim res As String = ""
        Try
            res = KonvertujSoubor(FullFileName)
        Finally
        'presteni konvertoru do puvodniho stavu
        If (OutputFolder <> "") Then Registr.PisReg602SDK("SavePath", VychOutputFolder, RegistryValueKind.String)
        ' VychShowDialog holds the raw registry number and not an enum position, so it is written
        ' back without the offset.
        If ShowDialog <> EShowDialog.PouzitVychozi Then Registr.PisReg602SDK("ShowDialog", CStr(VychShowDialog), RegistryValueKind.DWord)
        ' VychPodepsat is the text read from the registry. IIf converts it to Boolean, so "0"
        ' restores "0" and any other number restores "1".
        Registr.PisReg602SDK("PDF_Signature", IIf(VychPodepsat, "1", "0"), Microsoft.Win32.RegistryValueKind.DWord)
        If (NazevCertifikatu <> "") Then Registr.PisReg602SDK("SignedPDF_Signer_Name", VychNazevCertifikatu, RegistryValueKind.String)
        If FormatVystupu <> EFormatVystupu.PouzitVychozi Then Registr.PisReg602SDK("OutputFormatPDF", CStr(VychFormatVystupu), RegistryValueKind.DWord)
        Registr.PisReg602SDK("PerPageCompression", IIf(VychKomprimovat, "1", "0"), Microsoft.Win32.RegistryValueKind.DWord)
        Registr.PisReg602SDK("OpenAcrobat", IIf(VychOtevritPoKonverzi, "1", "0"), Microsoft.Win32.RegistryValueKind.DWord)
        If Sifrovani <> ESifrovani.PouzitVychozi Then
            Registr.PisReg602SDK("PDF_Security", IIf(VychSifrovat, "1", "0"), Microsoft.Win32.RegistryValueKind.DWord)
            ' The level is restored under the same condition under which it was written.
            If Sifrovani <> ESifrovani.Nesifrovat Then Registr.PisReg602SDK("SecurePDF_Level", VychSifrovaciAlgoritmus, RegistryValueKind.DWord)
        End If
        End Try

        Return res
    End Function

    ''' <summary>
    '''  Metoda provede konverzi dokumentu na PDF podle zadaných parametrů a předem nastaveného PDF Creatora
    '''  Všechny parametry mají defaultní hodnotu (jako při volání KonvertujSoubor), protože C++ neumí používat nepovinné parametry :(
    ''' </summary>
    ''' <param name="FullFileName">Plná cesta+jméno souboru</param>
    ''' <param name="OutputFolder">Cesta, kam bude výstupní PDF uloženo</param>
    ''' <param name="PodepsatBySecureBlackBox">Pokud předáte True, konvertovaný PDF soubor bude digitálně podepsán</param>
    ''' <param name="FormatVystupu">Formát výstupního dokumentu</param>
    ''' <param name="BezMsgboxu">Pokud je true, nezobrazují se uživateli žádná hlášení</param>
    ''' <param name="OutputName">Název výstupního souboru</param>
    ''' <returns>Vrací plnou cestu na PDF soubor</returns>
    ''' <remarks>Metoda po svém provedení nastaví registry na tak, jaké byly nastaveny před jejím voláním</remarks>
    Function KonvertujSouborDleParametruByPdfCreator(ByVal FullFileName As String, Optional ByVal OutputFolder As String = "", Optional ByVal PodepsatBySecureBlackBox As Boolean = False, Optional ByVal FormatVystupu As EFormatVystupuPdfCreator = EFormatVystupuPdfCreator.PouzitVychozi, Optional ByVal BezMsgboxu As Boolean = True, Optional ByVal OutputName As String = "") As String
        'pomocne promenne
        Dim VychOutputFolder As String = Registr.CtiRegCreator("SavePath", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        Dim VychPodepsat As String = Registr.CtiRegCreator("PDF_Signature", "0")
        ' The raw registry number is held here, and CStr writes it back unchanged. For example, 9
        ' is restored as "9".
        Dim VychFormatVystupu As EFormatVystupu = CType(Registr.CtiRegCreator("OutputFormat", "0"), EFormatVystupu)
        'nastaveni konvertoru
        If OutputFolder <> "" Then Registr.PisRegCreator("SavePath", OutputFolder, RegistryValueKind.String)
        Registr.PisRegCreator("PDF_Signature", IIf(PodepsatBySecureBlackBox, "1", "0"), Microsoft.Win32.RegistryValueKind.DWord)
        ' The PDF Creator enum has PouzitVychozi = -1, so its values are stored unchanged. For
        ' example, PDFA_2b is written as 9 and PDF_X as 10.
        If FormatVystupu <> EFormatVystupuPdfCreator.PouzitVychozi Then Registr.PisRegCreator("OutputFormat", CStr(FormatVystupu), RegistryValueKind.DWord)
        'konverze souboru
        Dim res As String = ""
        Try
            res = KonvertujByPdfCreator(FullFileName, BezMsgboxu, OutputName)
        'podepsani vytvoreneho souboru
        If PodepsatBySecureBlackBox Then
            Dim sign As New Signer
            sign.PodepsatPDF(res, BezMsgboxu)
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Finally
        'presteni konvertoru do puvodniho stavu
        If OutputFolder <> "" Then Registr.PisRegCreator("SavePath", VychOutputFolder, RegistryValueKind.String)
        ' The saved text is converted to Boolean as in KonvertujSouborDleParametru, so any
        ' non-zero number is restored as "1".
        Registr.PisRegCreator("PDF_Signature", IIf(VychPodepsat, "1", "0"), Microsoft.Win32.RegistryValueKind.DWord)
        If FormatVystupu <> EFormatVystupuPdfCreator.PouzitVychozi Then Registr.PisRegCreator("OutputFormat", CStr(VychFormatVystupu), RegistryValueKind.DWord)
        End Try
        'vratime nazev v promenne res
        Return res
    End Function

    ''' <summary>
    '''  Metoda zobrazí nastavovací dialog
    ''' </summary>
    Public Sub NastavKonfiguraci()
        Dim fKonf As New frmKonfigurace
        fKonf.ShowDialog()
    End Sub

    ''' <summary>
    '''  Metoda nastaví timeout (čas, po kterém jsou čekání na dokončení konvertování do PDF skončí s chybným výsledkem)
    ''' </summary>
    ''' <param name="PocetSekund">Počet sekund, od 1 do 600</param>
    Sub NastavTimeoutProKonverzi(ByVal PocetSekund As Short)
        ' Values below 1 are ignored and leave the stored timeout unchanged. Values above 600 are
        ' clamped, so 900 is stored as "600". The value is written as text, not as a DWord.
        If PocetSekund >= 1 Then
            If PocetSekund > 600 Then PocetSekund = 600
            Registr.PisRegCreator("Timeout", PocetSekund.ToString, Microsoft.Win32.RegistryValueKind.String)
        End If
    End Sub

    ''' <summary>
    ''' Metoda smaže soubor
    ''' </summary>
    ''' <param name="FullFileName">Plná cesta+název souboru</param>
    ''' <param name="EnforceReadonlyDelete">Pokud je soubor pouze pro čtení tak budou tyto bity vypnuty a soubor se smaže</param>
    ''' <returns>Vrací výsledek akce</returns>
    Function SmazatSoubor(ByVal FullFileName As String, Optional ByVal EnforceReadonlyDelete As Boolean = False) As EDeleteResult
        Dim cre As New CreatorEnvelope
        Return cre.SmazatSoubor(FullFileName, EnforceReadonlyDelete)
    End Function

    ''' <summary>
    ''' Metoda vraci soubor, předaný přes parametr, jako base64 kódovaný řetězec 
    ''' </summary>
    ''' <param name="FullFileName">Plná cesta+název souboru</param>
    ''' <returns>Vrací soubor kódovaný do base64 kódovaného řetězce</returns>
    Function DejSouborBase64String(ByVal FullFileName As String) As String
        ' A missing file throws instead of returning an empty string.
        If Not IO.File.Exists(FullFileName) Then
            Throw New Exception("Soubor <" & FullFileName & "> nebyl nalezen")
        End If
        Dim fi As System.IO.FileInfo = New System.IO.FileInfo(FullFileName)
        Dim DataSize As Long = fi.Length
        ' Convert.ToInt32 throws for files longer than Int32.MaxValue bytes. A zero-length file
        ' gives an empty array and an empty string.
        Dim FileData As Byte() = New Byte(Convert.ToInt32(DataSize) - 1) {}
        Dim fs As System.IO.FileStream = New System.IO.FileStream(FullFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
        fs.Read(FileData, 0, Convert.ToInt32(DataSize))
        fs.Close()
        Return Convert.ToBase64String(FileData, Base64FormattingOptions.None)
    End Function

    ''' <summary>
    ''' Metoda zobrazí dialog pro výběr adresáře
    ''' </summary>
    ''' <param name="InitialFolder">Pokud není adresář předepsán, bude zvolen adresář z registru BrowsedFolder </param>
    ''' <param name="DialogTitle">Popisek dialogu</param>
    ''' <returns>Vrací vybranou složku dialogu, pokud je ukončen UserCancel tak vrací ""</returns>
    Function VyberSlozku(Optional ByVal InitialFolder As String = "", Optional ByVal DialogTitle As String = "") As String
        Dim cesta As String = ""
        Dim fl As New FolderBrowserDialog
        fl.RootFolder = Environment.SpecialFolder.Desktop
        If InitialFolder = "" Then
            ' Without an initial folder, the last folder confirmed in this dialog is offered, or
            ' Documents on the first use.
            fl.SelectedPath = Registr.CtiRegCreator("BrowsedFolder", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        Else
            fl.SelectedPath = InitialFolder
        End If
        fl.ShowNewFolderButton = True
        ' An empty title is replaced by a default prompt.
        fl.Description = CStr(IIf(DialogTitle = "", "Vyberte složku:", DialogTitle))
        ' On cancel, the result stays "".
        If fl.ShowDialog() = Windows.Forms.DialogResult.OK Then
            cesta = fl.SelectedPath
            ' BrowsedFolder is updated only on OK, so a cancel keeps the previous choice.
            Registr.PisRegCreator("BrowsedFolder", cesta, RegistryValueKind.String)
        End If
        fl = Nothing
        Return cesta
    End Function

    ''' <summary>
    ''' Metoda testuje, zda-li složka existuje a vrací True
    ''' </summary>
    ''' <param name="FullPathName">Plná cesta ke složce</param>
    ''' <returns></returns>
    Function ExistujeSlozka(ByVal FullPathName As Object) As Boolean
        ' The Object argument is converted to String implicitly. Nothing gives False here.
        Return IO.Directory.Exists(FullPathName)
    End Function

    ''' <summary>
    ''' Metoda testuje, zda-li soubor existuje a vrací True
    ''' </summary>
    ''' <param name="FullFileName">Plná cesta+název souboru</param>
    ''' <returns></returns>
    Function ExistujeSoubor(ByVal FullFileName As Object) As Boolean
        ' The Object argument is converted to String as in ExistujeSlozka. Nothing gives False.
        Return IO.File.Exists(FullFileName)
    End Function

    ''' <summary>
    ''' Metoda vraci plnou cestu na dočasný adresář
    ''' </summary>
    ''' <returns>Vrací plnou cestu na dočasný adresář</returns>
    Function DejTempPath() As String
        DejTempPath = IO.Path.GetTempPath()
    End Function

#Region "Pouzivane Enumy, ktere jsou ve .NET"
    ''' <summary>
    ''' enumerační hodnoty, určující výsledek operace SmazatSoubor
    ''' </summary>
    Public Enum EDeleteResult
        ''' <summary>
        ''' Soubor byl smazán
        ''' </summary>
        Smazano
        ''' <summary>
        ''' Soubor neexistuje
        ''' </summary>
        SouborNeexistuje
        ''' <summary>
        ''' Soubor má atribut readonly a nebyl povolen jeho smazání
        ''' </summary>
        SouborReadOnly
        ''' <summary>
        ''' Pro smazání souboru, uživatel nemá dostatečná práva
        ''' </summary>
        NeniOpravneni
        ''' <summary>
        ''' Nastala jiná chyba, téměř jistě nemůže uživatel tento soubor smazat
        ''' </summary>
        JinaChyba
    End Enum


    ''' <summary>
    '''  Výběr formátu výstupního dokumentu ve standardním PDF - verze ActiveX control
    ''' </summary>
    Public Enum EFormatVystupu
        ''' <summary>Bude použita úroveň z registru</summary>
        PouzitVychozi
        ''' <summary>Standardní PDF (PdfVer=1.3)</summary>
        StandardPDF
        ''' <summary>Formát PDF-A Acrobat 7</summary>
        PDF_A_Acro7
        ''' <summary>Formát PDF-A Acrobat 8</summary>
        PDF_A_Acro8
    End Enum

    ''' <summary>
    '''  Výběr formátu výstupního dokumentu - verze PDF Creator
    ''' </summary>
    Public Enum EFormatVystupuPdfCreator
        ''' <summary>Bude použita úroveň z registru</summary>
        PouzitVychozi = -1
        ''' <summary>Formát PDF</summary>
        PDF = 0
        ''' <summary>Archivní formát PDF/A</summary>
        PDFA_2b = 9
        ''' <summary>Formát PDF/X</summary>
        PDF_X = 10
    End Enum


    ''' <summary>
    ''' Prehled uroven dialogu
    ''' </summary>
    Public Enum EShowDialog
        ''' <summary>Bude použita úroveň z registru</summary>
        PouzitVychozi
        ''' <summary>Nebude zobrazen dialog, pouze chybové hlášky</summary>
        Nezobrazovat
        ''' <summary>Zobrazí se pouze základní nastavení</summary>
        Zakladni
        ''' <summary>Zobrazí se všechna základní a nejpoužívanější nastavení</summary>
        Stredni
        ''' <summary>Zobrazí se uplný dialog nastavení</summary>
        Uplny
    End Enum

    ''' <summary>
    ''' Úroveň šifrování a opcí šifrování konvertovaného souboru
    ''' </summary>
    Public Enum ESifrovani
        ''' <summary>Bude použita úroveň z registru</summary>
        PouzitVychozi
        ''' <summary>Nebudou nastaveny žádné parametry šifrování konvertovaného souboru</summary>
        Nesifrovat
        ''' <summary>Šifrování RC4 40 bit</summary>
        RC4_40bit
        ''' <summary>Šifrování RC4 128 bit</summary>
        RC4_128bit
    End Enum

#End Region


End Class
