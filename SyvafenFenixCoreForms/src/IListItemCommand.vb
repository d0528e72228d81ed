''' <summary>
''' A named command that runs against a list index and returns a CommandResult.
''' </summary>
Public Interface IListItemCommand

    ReadOnly Property Name() As String

    Function Execute(ByVal listIndex As Integer) As CommandResult

    Function CanExecuteDialogConfirmed() As Boolean

End Interface
