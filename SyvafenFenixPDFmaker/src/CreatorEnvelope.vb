' Converts a printable file to PDF by driving a late-bound COM object created from the
' "PDFCreator.clsPDFCreator" ProgID. ConvertUsingPdfCreator calls StartCreator to create and start
' that object, then reads settings from the registry and points the object's autosave at an output
' folder. It deletes any old output, makes "PDFCreator" the default printer and prints, then polls
' until the expected file appears or the timer runs out. Afterwards it restores the autosave
' options and the previous default printer, and its Finally block closes the object and clears the
' shared IsWorking flag. BezMsgboxu chooses whether errors show a message box or are thrown.
Imports System.IO

Friend Class CreatorEnvelope
    ''' <summary>
    ''' Shared by every instance: set to True when a conversion starts and reset in the Finally
    ''' block of ConvertUsingPdfCreator.
    ''' </summary>
    Friend Shared IsWorking As Boolean = False
    ''' <summary>
    ''' Late-bound COM object created by StartCreator; it is closed and set to Nothing in the
    ''' Finally block of ConvertUsingPdfCreator.
    ''' </summary>
    Private WithEvents _PDFCreator As Object
    Private pErr
    ''' <summary>
    ''' Used as the conversion timeout: its Tick disables it, and the wait loop stops once Enabled
    ''' turns False.
    ''' </summary>
    Friend WithEvents tmr As New System.Windows.Forms.Timer()
    ''' <summary>
    ''' Set to True by the wait loop once the expected PDF exists on disk.
    ''' </summary>
    Private ReadyState As Boolean

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

    Friend Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Disabling the timer is the whole timeout signal; the polling loop in ConvertUsingPdfCreator
    ''' reads .Enabled and leaves.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr.Tick
        tmr.Enabled = False
    End Sub


    Private Sub StartCreator()
        _PDFCreator = Nothing

        System.Threading.Thread.Sleep(200)

        Dim pWorkDocType As String
        Try
            ' If the object cannot be created, the failure is wrapped in a new exception, which
            ' the Catch block of ConvertUsingPdfCreator then handles.
            _PDFCreator = CreateObject("PDFCreator.clsPDFCreator")
        Catch ex As Exception
            Throw New Exception("Pravděpodobně není nainstalován PDF Creator", ex)
        End Try

        pWorkDocType = "/NoProcessingAtStartup:1"

        ' When cStart fails with no error number, every PDFCreator.exe process is killed and the
        ' code waits; in both branches execution goes on with the same object.
        If _PDFCreator.cStart(pWorkDocType, True) = False Then
            If Err.Number <> 0 Then 'vypsat chybu pouze tehdy, objeví-li se
                MsgBox("Chyba: " & Err.Number & " - " & Err.Description, MsgBoxStyle.Exclamation, "Pozor")
            Else
                Shell("taskkill /f /im PDFCreator.exe", AppWinStyle.Hide) 'protože jinak se zasekne
                System.Threading.Thread.Sleep(1000) ' aby creator smazal procesy
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns the full path of the produced PDF, or "" on any failure; OutputName, when given,
    ''' replaces the output file name.
    ''' </summary>
    Friend Function ConvertUsingPdfCreator(ByVal FullFileName As String, Optional ByVal BezMsgboxu As Boolean = False, Optional ByVal OutputName As String = "") As String
        Dim outName As String = ""
        ' Timeout in seconds, read from the registry with a default of "12". Val turns non-numeric
        ' text into 0, and an Interval of 0 makes the Windows Forms timer throw, which lands in
        ' the Catch block.
        Dim x As Long = Val(Registr.CtiRegCreator("Timeout", "12"))
        Dim Soubor As String = System.IO.Path.GetFileNameWithoutExtension(FullFileName)
        Dim DEFAULT_PRINTER As String = ""
        Dim ErrTxt As String = ""
        ' Case-sensitive test. For "C:\a\r.pdf", Soubor is "r", the autosave name becomes "r.pdf"
        ' and ShortFileName becomes "r.pdf", so the expected path ends in "r.pdf.pdf".
        Dim k As Boolean = FullFileName.EndsWith(".pdf")
        Try
            ' Set inside Try so the Finally block always clears it again.
            IsWorking = True
            StartCreator()

            If _PDFCreator Is Nothing Then
                ErrTxt = "Při tomto nastavení nelze provést konverzi do PDF - " & vbNewLine & "pravděpodobně není nainstalován PDF Creator"
                If BezMsgboxu = False Then
                    MsgBox(ErrTxt, MsgBoxStyle.Exclamation, "Pozor")
                Else
                    Throw New Exception(ErrTxt)
                End If
                Return outName
            End If

            If Not _PDFCreator.cIsPrintable(FullFileName) Then
                ErrTxt = "Soubor '" & FullFileName & "' není tisknutelný - nelze převést do PDF"
                If BezMsgboxu = False Then
                    MsgBox(ErrTxt, MsgBoxStyle.Exclamation, "Pozor")
                Else
                    Throw New Exception(ErrTxt)
                End If
                Return outName
            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            '3. Konvertovat
            Dim ptrVyvojovaFolder As String = ""
            Dim cOptions = _PDFCreator.cOptions

            ' Saves without a prompt into a fixed directory and does not open the result
            ' afterwards.
            cOptions.UseAutosave = 1
            cOptions.UseAutosaveDirectory = 1
            cOptions.AutosaveStartStandardProgram = 0

            ' "0" saves next to the source file; any other value uses SavePath, which defaults to
            ' My Documents.
            If Registr.CtiRegCreator("UseOutputFolder", "1") = "0" Then
                ptrVyvojovaFolder = (System.IO.Path.GetDirectoryName(FullFileName))
            Else
                ptrVyvojovaFolder = (Registr.CtiRegCreator("SavePath", My.Computer.FileSystem.SpecialDirectories.MyDocuments))
            End If

            cOptions.AutosaveDirectory = ptrVyvojovaFolder
            cOptions.AutosaveFormat = (Val(Registr.CtiRegCreator("OutputFormat", "0")))
            cOptions.AutosaveFilename = (Soubor & (IIf(k, ".pdf", "")).ToString)
            cOptions.PDFCompressionTextCompression = (Val(Registr.CtiRegCreator("TextCompression", "0")))

            Dim ShortFileName = System.IO.Path.GetFileNameWithoutExtension(FullFileName & (IIf(k, ".pdf", "")).ToString)

            ' The autosave name gets no extension added, but ".pdf" is still appended to the path
            ' the loop waits for.
            If OutputName <> "" Then
                ShortFileName = OutputName
                cOptions.AutosaveFilename = OutputName
            End If

            ' Adds a backslash only when the folder lacks one, e.g. "C:\out" and "r" give
            ' "C:\out\r.pdf".
            Dim FullTempFileName As String = ptrVyvojovaFolder & (IIf(Right(ptrVyvojovaFolder, 1) = "\", "", "\")) & ShortFileName & ".pdf"
            ' The old file must be gone because the wait loop treats its existence as success. A
            ' missing file is fine and a read-only file is forcibly deleted, so only JinaChyba
            ' aborts.
            If SmazatSoubor(FullTempFileName, True) = Converter.EDeleteResult.JinaChyba Then
                System.Windows.Forms.Cursor.Current = Cursors.Default
                ErrTxt = "Starý soubor '" & FullTempFileName & "' nelze smazat - nelze převést do PDF"
                If BezMsgboxu = False Then
                    MsgBox(ErrTxt, MsgBoxStyle.Exclamation, "Pozor")
                Else
                    Throw New Exception(ErrTxt)
                End If
                Return outName
            End If
            With _PDFCreator ' Nastavení parametrů vlastního objektu
                .cOptions = cOptions
                .cClearCache()
                ' The previous default printer is kept so it can be restored on success, on
                ' timeout and in Catch.
                DEFAULT_PRINTER = .cDefaultPrinter
                .cDefaultPrinter = "PDFCreator"
                .cPrintFile(FullFileName)
                ReadyState = False
                .cPrinterStop = False
            End With

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
            ' Short pause before polling, so the print job has time to start.
            System.Threading.Thread.Sleep(700)
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            With tmr
                ' Converts seconds to milliseconds, e.g. 12 gives 12000.
                .Interval = (x * 1000) '!! .Interval je v milisec, tak *1000
                .Enabled = True
                ' This runs on the UI thread, so the timer's Tick only fires inside DoEvents. The
                ' wait ends once the PDF is saved and is checked once a second.
                While ReadyState = False And .Enabled = True
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    System.Windows.Forms.Application.DoEvents()
                    ReadyState = System.IO.File.Exists(FullTempFileName)
                    If ReadyState = False Then System.Threading.Thread.Sleep(1000)
                End While
                .Enabled = False
            End With
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' ReadyState False means the timer ran out. The file is checked once more before the
            ' timeout is reported, and autosave is turned off and the printer restored first.
            If ReadyState = False Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                If System.IO.File.Exists(FullTempFileName) = False Then
                    With cOptions
                        .UseAutosave = 0
                        .UseAutosaveDirectory = 0
                        .AutosaveFilename = ("")
                        .AutoSaveDirectory = ("")
                    End With
                    _PDFCreator.cOptions = cOptions
                    _PDFCreator.cDefaultPrinter = DEFAULT_PRINTER
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    outName = ""
                    ErrTxt = "Při konverzi do <" & FullTempFileName & "> nastala chyba" & vbNewLine & "Vypršel časový limit"
                    If BezMsgboxu = False Then
                        MsgBox(ErrTxt, MsgBoxStyle.Exclamation, "Pozor")
                    Else
                        Throw New Exception("Výjimka: " & ErrTxt)
                    End If
                    Return outName
                End If
            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Success path: autosave is switched off, the printer is stopped and the old default
            ' printer is restored.
            With cOptions
                .UseAutosave = 0
                .UseAutosaveDirectory = 0
                .AutosaveFilename = ("")
                .AutoSaveDirectory = ("")
            End With
            _PDFCreator.cOptions = cOptions
            _PDFCreator.cPrinterStop = True
            _PDFCreator.cDefaultPrinter = DEFAULT_PRINTER

            cOptions = Nothing

            ' The path is returned only if the file really exists at this point.
            If System.IO.File.Exists(FullTempFileName) = True Then
                outName = FullTempFileName
            Else
                outName = ""
            End If
            ' Leaves through Finally, then resets the cursor and returns outName.
            Exit Try
        Catch ex As Exception
            ' DEFAULT_PRINTER is still "" if the exception came before the printer switch, so the
            ' printer is restored only when it was captured.
            ErrTxt = "Chyba při konverzi PDF Creatorem "
            If _PDFCreator IsNot Nothing Then
                Dim cOptions = _PDFCreator.cOptions
                With cOptions
                    .UseAutosave = 0
                    .UseAutosaveDirectory = 0
                    .AutosaveFilename = ("")
                    .AutoSaveDirectory = ("")
                End With
                _PDFCreator.cOptions = cOptions
                If DEFAULT_PRINTER <> "" Then _PDFCreator.cDefaultPrinter = DEFAULT_PRINTER
            End If
            If BezMsgboxu = False Then
                MsgBox(ErrTxt & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation, "Pozor")
            Else
                Throw New Exception(ErrTxt, ex)
            End If
        Finally
            ' Runs on every path, including early returns and rethrows, so the COM object is
            ' always closed and released.
            If _PDFCreator IsNot Nothing Then
                _PDFCreator.cClose()
                _PDFCreator = Nothing
            End If
            IsWorking = False
        End Try
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Return outName
    End Function

    ''' <summary>
    ''' Returns SouborNeexistuje for a missing file, and SouborReadOnly for a read-only file unless
    ''' EnforceReadonlyDelete is set. Any exception gives JinaChyba, and success gives Smazano.
    ''' </summary>
    Friend Function SmazatSoubor(ByVal FullFileName As String, Optional ByVal EnforceReadonlyDelete As Boolean = False) As Converter.EDeleteResult
        If System.IO.File.Exists(FullFileName) = False Then
            Return Converter.EDeleteResult.SouborNeexistuje
        End If

        Try
            If ((System.IO.File.GetAttributes(FullFileName) _
             And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) Then
                If EnforceReadonlyDelete = True Then
                    ' Clears only the ReadOnly bit and keeps the other attributes, so that Delete
                    ' can succeed.
                    System.IO.File.SetAttributes(FullFileName,
                        System.IO.File.GetAttributes(FullFileName) And (Not FileAttributes.ReadOnly))
                Else
                    Return Converter.EDeleteResult.SouborReadOnly
                End If
            End If
            System.IO.File.Delete(FullFileName)
        Catch ex As Exception
            Return Converter.EDeleteResult.JinaChyba
        End Try

        Return Converter.EDeleteResult.Smazano
    End Function
End Class
