' Starts the application in one of two modes chosen from the first command-line argument. One mode
' is an unattended AutoExecutor run. The other is the interactive MDI window. The interactive path
' first sets the named-pipes flag and hooks the shared UnhandledExceptionHandler to
' Application.ThreadException. It then shows mdiMain and runs its message loop only when the form
' reports a connection. The handler reads NamedPipesCmdStart and MainForm back from this class, so
' both are set before the loop begins. After the loop, the handler is detached and a new process
' is launched if _Restartovat was set meanwhile.
Imports System.Threading
Imports System.Text

Imports Syvafen.Fenix.IRE.Business
Imports Syvafen.Fenix.SpolecneKlient

Public Class ApplicationConsoleStarter
    ''' <summary>
    ''' One shared instance, so the AddHandler and RemoveHandler calls in StartMeUp refer to the
    ''' same target object and the removal detaches exactly the handler that was attached.
    ''' </summary>
    Private Shared _unhandledExceptionHandler As UnhandledExceptionHandler = New UnhandledExceptionHandler()

    Private Shared _NamedPipesCmdStart As Boolean
    Public Shared ReadOnly Property NamedPipesCmdStart As Boolean
        Get
            Return _NamedPipesCmdStart
        End Get
    End Property

    Private Shared _mainForm As mdiMain
    ''' <summary>
    ''' Nothing until StartMeUp creates the form; UnhandledExceptionHandler reads the form through
    ''' this property.
    ''' </summary>
    Public Shared ReadOnly Property MainForm As mdiMain
        Get
            Return _mainForm
        End Get
    End Property

    Private Const ZkratkaAplikace As String = "IRE"
    ''' <summary>
    ''' Cleared before each main form is created and checked after the message loop ends; when True,
    ''' StartMeUp starts a new instance of the program.
    ''' </summary>
    Friend Shared _Restartovat As Boolean = False
    ''' <summary>
    ''' Returns 0 on every path. The test uses Contains, so an argument such as "x/ay" also selects
    ''' the /a run. "/a" is checked first, so an argument holding both switches never reaches the /m
    ''' branch. Only the first argument is inspected; any other value gives the interactive start.
    ''' </summary>
    Public Shared Function Main(ByVal commandLineArguments() As String) As Integer
        Dim intRetVal As Integer = 0     'vraceni navratove hodnoty

        If commandLineArguments.Length > 0 Then
            If commandLineArguments(0).Contains("/a") Then
                Dim au As New AutoExecutor
                au.AktualizovatSledovaneSubjekty()
            ElseIf commandLineArguments(0).Contains("/m") Then
                'upravit pro Úkony prod. seznam na prac.Notifikací
                Dim au As New AutoExecutor
                au.AktualizovatSsRozeslatNotifikace()
            Else
                intRetVal = StartStandard()
            End If
        Else
            intRetVal = StartStandard()
        End If
        Return intRetVal
    End Function

    Private Shared Function StartStandard() As Integer
        Try
            ' Visual styles take effect only for controls created afterwards, so this runs before
            ' StartMeUp builds any window.
            Application.EnableVisualStyles()
            My.User.InitializeWithWindowsUser()
            Return StartMeUp()
        Catch exc As Exception
            MsgBox("Fatální výjimka:" & vbCrLf & exc.ToString, MsgBoxStyle.Critical)
        End Try
        Return 0
    End Function

    Private Shared Function StartMeUp() As Integer
        Try

            ' Runs before the form is shown because the thread-exception handler consults this
            ' flag.
            setNamedPipesCmdStartFlag()

            AddHandler Application.ThreadException, AddressOf _unhandledExceptionHandler.OnThreadException

            _Restartovat = False
            _mainForm = New mdiMain(ZkratkaAplikace)
            _mainForm.Show()

            ' With no connection, Application.Run is skipped and the method goes straight to the
            ' Finally block and the restart check.
            If _mainForm.IsConnected() Then
                Application.Run(MainForm)
            End If
        Catch e As Exception
            ' Exceptions thrown here outside the message loop, for example by the mdiMain
            ' constructor, do not reach ThreadException and are shown with an OK-only detail
            ' dialog.
            UnhandledExceptionHandler.CreateErrorDialog(e).ShowDialog(MessageBoxWithDetailButtons.OK)
        Finally
            RemoveHandler Application.ThreadException, AddressOf _unhandledExceptionHandler.OnThreadException
        End Try

        If _Restartovat Then
            ' Relaunches by assembly name and returns without waiting for the new process.
            Process.Start(My.Application.Info.AssemblyName)
        End If
        Return 0
    End Function

    Public Shared Sub ExitApplication()
        ' Ends the message loop started in StartMeUp, so control returns there for handler removal
        ' and the restart check.
        Application.Exit()
    End Sub

    ''' <summary>
    ''' The flag is reset first and becomes True when any argument begins with "-nppx".
    ''' </summary>
    Private Shared Sub setNamedPipesCmdStartFlag()
        'kontrola jestli aplikace byla spuštěna přes prankýř:
        _NamedPipesCmdStart = False
        If My.Application.CommandLineArgs IsNot Nothing Then
            For Each arg As String In My.Application.CommandLineArgs
                If arg.StartsWith("-nppx") Then
                    _NamedPipesCmdStart = True
                    Exit For
                End If
            Next
        End If
    End Sub
End Class

Friend Class UnhandledExceptionHandler

    Private exceptionInfo As String

    ''' <summary>
    ''' Handles exceptions raised in the message loop. In a named-pipes start whose main form has
    ''' not finished loading, it closes the pipe connection and ends the process with code 0,
    ''' showing no dialog. Otherwise a Yes/No detail dialog asks the user, and Yes means quit. If
    ''' showing that dialog fails, both exceptions go to a plain message box and quitting is forced.
    ''' </summary>
    Public Sub OnThreadException(ByVal sender As Object, ByVal t As ThreadExceptionEventArgs)
        Dim needQuit As Boolean

        Try
            If ApplicationConsoleStarter.NamedPipesCmdStart And Not ApplicationConsoleStarter.MainForm.FormIsLoaded Then
                ApplicationConsoleStarter.MainForm.CloseNamedPipesCmdConnection()
                Environment.Exit(0)
            Else
                needQuit = showErrorRequiresQuit(t.Exception)
            End If
        Catch e As Exception
            exceptionInfo = "Při výpisu neočekávané výjimky:" & vbCrLf & t.Exception.ToString() & vbCrLf & vbCrLf & "došlo k výjimce:" & vbCrLf & e.ToString
            MessageBox.Show(exceptionInfo, "Fatální chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
            needQuit = True
        End Try

        If needQuit Then
            setErrorInformationAndExit(exceptionInfo)
        End If
    End Sub

    Private Function showErrorRequiresQuit(ByVal unhandledException As Exception) As Boolean
        ' A Yes answer maps to True, meaning the caller should exit.
        Return CreateErrorDialog(unhandledException).ShowDialog(MessageBoxWithDetailButtons.YesNo) = MessageBoxWithDetailResult.Yes
    End Function

    ''' <summary>
    ''' Shared so StartMeUp can use it for startup errors too. The detail text has tab-separated
    ''' label and value lines for version, time, user and machine, operating system and CLR. These
    ''' are followed by the exception message and the full exception text, each preceded by an
    ''' 80-dash separator.
    ''' </summary>
    Public Shared Function CreateErrorDialog(ByVal unhandledException As Exception) As MessageBoxWithDetail
        Dim result As New MessageBoxWithDetail()
        ' Resets the cursor so a wait cursor left by interrupted work does not stay over the
        ' dialog.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        With result
            .Detailtext = My.Application.Info.AssemblyName & " verze: " & "" & vbTab & My.Application.Info.Version.ToString() & vbCrLf & _
                          "Čas výskytu chyby:" & vbTab & Format(Now(), "") & vbCrLf & _
                          "Uživatel@počítač:" & vbTab & System.Environment.UserName & "@" & My.Computer.Name & vbCrLf & _
                          "Operační systém:" & vbTab & My.Computer.Info.OSFullName & "(verze " & My.Computer.Info.OSVersion & IIf(System.Environment.Is64BitOperatingSystem, " 64bit)", " 32bit)").ToString() & vbCrLf & _
                          "Verze CLR:" & vbTab & System.Environment.Version.ToString() & vbCrLf & _
                          StrDup(80, "-") & vbCrLf & _
                          unhandledException.Message & vbCrLf & _
                          StrDup(80, "-") & vbCrLf & _
                          unhandledException.ToString()
            .IconType = MessageBoxIcon.Error
            .Message = buildMessage(unhandledException.Message)
            .Title = "Neočekávaná chyba - " & My.Application.Info.AssemblyName & " " & My.Application.Info.Version.ToString()
        End With
        Return result
    End Function

    ''' <summary>
    ''' Returns the message followed by one line break; an empty message yields just the line break.
    ''' </summary>
    Private Shared Function buildMessage(ByVal exceptionMessage As String) As String

        Dim message As New StringBuilder
        message.Append(exceptionMessage)
        message.AppendLine()

        Return message.ToString
    End Function

    Private Sub setErrorInformationAndExit(ByVal exceptionMessage As String)
        ' Closes the forms and ends the message loop, so Application.Run in StartMeUp returns and
        ' its Finally block and restart check run.
        Application.Exit()
    End Sub
End Class
