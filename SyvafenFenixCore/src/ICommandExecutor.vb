''' <summary>
''' Single-operation contract: Execute runs the work and returns a CommandResult.
''' </summary>
Public Interface ICommandExecutor

    Function Execute() As CommandResult

End Interface
