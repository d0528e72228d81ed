''' <summary>
''' Command contract adding a settable Name to the Execute operation.
''' </summary>
Public Interface ICommand
    Inherits ICommandExecutor

    Property Name() As String

End Interface 'ICommand
