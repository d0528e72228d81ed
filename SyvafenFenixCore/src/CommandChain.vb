''' <summary>
''' Composite command that runs two executors in order, first then second, and merges their results
''' into one CommandResult through its combining constructor. Both executors are required at
''' construction. The ICommand overload takes its name from the first command.
''' </summary>
Public Class CommandChain

    Inherits CommandBase

    Private _first As ICommandExecutor
    Private _second As ICommandExecutor

    Public Overrides Function Execute() As CommandResult
        ' The second executor runs even when the first reports Failure or Canceled; only an
        ' exception from the first stops the chain.
        Dim resultFirst As CommandResult = _first.Execute
        Dim resultSecond As CommandResult = _second.Execute
        Dim result As New CommandResult(resultFirst, resultSecond)
        Return result
    End Function

    Public Sub New(ByVal name As String, _
                   ByVal first As ICommandExecutor, _
                   ByVal second As ICommandExecutor)
        MyBase.New(name)
        If first Is Nothing Then
            Throw New ArgumentNullException("first")
        Else
            _first = first
        End If
        If second Is Nothing Then
            Throw New ArgumentNullException("second")
        Else
            _second = second
        End If
    End Sub

    Public Sub New( _
                   ByVal first As ICommand, _
                   ByVal second As ICommand)
        Me.New("", first, second)
        If Not first Is Nothing Then
            Me.Name = first.Name
        End If
    End Sub

End Class
