Imports Syvafen.Fenix.SpolecneKlient

''' <summary>
''' Shows UI-thread exceptions in a detail dialog and lets the user either continue or quit.
''' </summary>
Class UnhandledExceptionHandler

    Private exceptionInfo As String

    ''' <summary>
    ''' Handler pro zachycení neošetřených výjimek. 
    ''' Má šanci chytnout pouze neošetřené výjimky z UI vlákna, není zaručeno, že zachytí exception z externího vlákna, 
    ''' řešit pomocí .ContinueWith(...,TaskContinuationOptions.OnlyOnFaulted) při spouštění Tasku. Příklad viz níže.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="t"></param>
    ''' <remarks>
    ''' Task.Run(action).ContinueWith(Sub(done) ziskejIcaKODotaz(), _cts.Token, TaskContinuationOptions.OnlyOnRanToCompletion, Me.TaskScheduler).ContinueWith(Sub(t) ukazChybu(t.Exception), _cts.Token, TaskContinuationOptions.OnlyOnFaulted, Me.TaskScheduler)
    ''' </remarks>
    Public Sub OnThreadException(sender As Object, t As Threading.ThreadExceptionEventArgs)
        Dim quit As Boolean

        Try
            ' Cancel in the detail dialog means quit. OK returns False, so the application keeps
            ' running after the error.
            quit = showErrorRequiresQuit(t.Exception)
        Catch ex As Exception
            ' If showing the detail dialog throws, both exceptions go into a plain MessageBox
            ' instead, and the application always exits.
            exceptionInfo = "Při výpisu neočekávané výjimky:" + vbNewLine + t.Exception.ToString + vbNewLine + vbNewLine + _
                "došlo k výjimce:" + vbNewLine + ex.ToString
            MessageBox.Show(exceptionInfo, "Fatální chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
            quit = True
        End Try

        If quit Then setErrorInformationAndExit(exceptionInfo)
    End Sub


    Private Function showErrorRequiresQuit(unhandledException As Exception) As Boolean

        Dim chybovyDialog As MessageBoxWithDetail = CreateErrorDialog(unhandledException)

        Return chybovyDialog.ShowDialog(MessageBoxWithDetailButtons.OK_Cancel) = MessageBoxWithDetailResult.Cancel
    End Function


    ''' <summary>
    ''' Tady je vytvořen dialog s chybou, slouží k univerzálnímu zobrazení okna s chybou mimo projekt, to se dá použít v ContinueWith atd.
    ''' </summary>
    Public Shared Function CreateErrorDialog(unhandledException As Exception) As MessageBoxWithDetail
        Dim chybovyDialog As New MessageBoxWithDetail

        ' Resets the cursor so a wait cursor left by the failing operation does not stay over the
        ' dialog.
        Cursor.Current = Cursors.Default
        With chybovyDialog
            ' The detail holds the version, time, user@machine, OS with bitness and CLR version,
            ' then the message and full exception text between 80-character dashed rules.
            .Detailtext = (My.Application.Info.AssemblyName + " verze: " + vbTab + My.Application.Info.Version.ToString) & vbNewLine & _
                          ("Čas výskytu chyby:" & vbTab & Format(Now(), "")) & vbNewLine & _
                          ("Uživatel@počítač:" & vbTab & System.Environment.UserName & "@" & My.Computer.Name) & vbNewLine & _
                          ("Operační systém:" & vbTab & My.Computer.Info.OSFullName & "(verze " & My.Computer.Info.OSVersion & IIf(System.Environment.Is64BitOperatingSystem, " 64bit)", " 32bit)").ToString) & vbNewLine & _
                          ("Verze CLR:" & vbTab & System.Environment.Version.ToString) & vbNewLine & _
                          StrDup(80, "-") & vbNewLine & unhandledException.Message & vbNewLine & StrDup(80, "-") & vbNewLine & unhandledException.ToString
            .IconType = MessageBoxIcon.Error
            .Message = buildMessage(unhandledException.Message)
            .Title = "Neočekávaná chyba" & " - " & My.Application.Info.AssemblyName & " " & My.Application.Info.Version.ToString
        End With

        Return chybovyDialog
    End Function

    Private Shared Function buildMessage(exceptionMessage As String) As String
        Dim sb As New Text.StringBuilder
        sb.Append(exceptionMessage)
        sb.AppendLine()
        sb.AppendLine()
        sb.Append("Pro podrobnosti klikněte na tlačítko Detail")
        Return sb.ToString
    End Function

    Private Sub setErrorInformationAndExit(exceptionMessage As String)

        ' Application.Exit closes the forms after the current handlers return. It does not stop
        ' the process at this line.
        System.Windows.Forms.Application.Exit()

    End Sub

End Class
