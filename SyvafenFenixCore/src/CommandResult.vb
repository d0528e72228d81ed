''' <summary>
''' Holds the outcome of a command execution, an ExecutionResult plus a message, and is exposed to
''' COM with fixed class, interface and event identifiers. The combining constructor merges two
''' results so a chain of commands can report one outcome. Message is never Nothing, because the
''' setter stores an empty string instead. A new instance starts as Success with an empty message.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
<Microsoft.VisualBasic.ComClass("7e58953d-a1ee-476e-9021-bf3766c3407e", _
                                "9a914fb4-9105-42b5-90db-3fa92be66d70", _
                                "69da4a50-573c-4d2c-998f-7be4a912d2ff")> _
Public Class CommandResult

    ''' <summary>
    ''' These match the identifiers given to the ComClass attribute above, so COM clients see the
    ''' same values either way.
    ''' </summary>
    Public Const ClassId As String = "7e58953d-a1ee-476e-9021-bf3766c3407e"
    Public Const EventsId As String = "69da4a50-573c-4d2c-998f-7be4a912d2ff"
    Public Const InterfaceId As String = "9a914fb4-9105-42b5-90db-3fa92be66d70"

    <System.Runtime.InteropServices.ComVisible(True)> _
    Public Enum ExecutionResult
        Success = 0
        Failure = 1
        Canceled = 2
    End Enum

    Public Sub New()
    End Sub

    Public Sub New( _
            ByVal result As ExecutionResult _
            )
        _result = result
    End Sub

    Public Sub New( _
            ByVal result As ExecutionResult, _
            ByVal message As String _
            )
        Me.New(result)
        Me.Message = message
    End Sub

    Public Sub New(ByVal first As CommandResult, ByVal second As CommandResult)
        If first Is Nothing Then Throw New ArgumentNullException("first")
        If second Is Nothing Then Throw New ArgumentNullException("second")
        Dim resultValue As ExecutionResult = ExecutionResult.Success
        ' Failure outranks Canceled, which outranks Success: Failure with Canceled gives Failure,
        ' and Success with Canceled gives Canceled.
        If first.Result = ExecutionResult.Failure Or second.Result = ExecutionResult.Failure Then
            resultValue = ExecutionResult.Failure
        ElseIf first.Result = ExecutionResult.Canceled Or second.Result = ExecutionResult.Canceled Then
            resultValue = ExecutionResult.Canceled
        End If
        ' A line break is added only when both messages are non-empty, e.g. "a" and "" give "a",
        ' while "a" and "b" give "a", a newline, then "b".
        Dim messageSB As New System.Text.StringBuilder
        If Not String.IsNullOrEmpty(first.Message) Then
            messageSB.Append(first.Message)
        End If
        If Not String.IsNullOrEmpty(second.Message) Then
            If messageSB.Length > 0 Then
                messageSB.AppendLine()
            End If
            messageSB.Append(second.Message)
        End If
        Me.Result = resultValue
        Me.Message = messageSB.ToString
    End Sub

    Private _result As ExecutionResult = ExecutionResult.Success

    Public Property Result() As ExecutionResult
        Get
            Return _result
        End Get
        Set(ByVal value As ExecutionResult)
            _result = value
        End Set
    End Property

    Private _message As String = String.Empty

    Public Property Message() As String
        Get
            Return _message
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                _message = String.Empty
            Else
                _message = Value
            End If
        End Set
    End Property

End Class
