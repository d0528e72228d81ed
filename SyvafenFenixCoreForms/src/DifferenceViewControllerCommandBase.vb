''' <summary>
''' Base for commands that act on one entry of a DifferenceViewController's difference list, chosen
''' by DifferenceViewListIndex. Execute is the ICommandExecutor entry point. It throws
''' PropertyWasNotSetException when the index equals -1 and otherwise hands off to the subclass's
''' ExecuteCommand. The constructor requires a controller but accepts any index, so passing -1
''' defers choosing the entry until the property is set. Calling ExecuteCommand directly bypasses
''' that check.
''' </summary>
<CLSCompliant(False)> _
Public MustInherit Class DifferenceViewControllerCommandBase(Of T)
    Implements ICommandExecutor
    Private Const indexNotSetValue As Integer = -1

    Private _controller As DifferenceViewController(Of T)
    Private _differenceViewListIndex As Integer

    Public ReadOnly Property Controller() As DifferenceViewController(Of T)
        Get
            Return _controller
        End Get
    End Property

    ''' <summary>Index v zozname reprezentujucom diferencie, ktory chranuje zoznam pre konstrukciu pohladove neutralneho commandu</summary>
    ''' <remarks>pri vytvarani commandu je potrebne nastavit tuto vlastnost, inak pri vykonani commandu je vyhodeny PropertyWasNotSetException</remarks>
    Public Property DifferenceViewListIndex() As Integer
        Get
            Return _differenceViewListIndex
        End Get
        Set(ByVal value As Integer)
            _differenceViewListIndex = value
        End Set
    End Property

    Public Function Execute() As CommandResult Implements ICommandExecutor.Execute
        If DifferenceViewListIndex = indexNotSetValue Then
            Throw New PropertyWasNotSetException("DifferenceViewListIndex")
        End If

        Return ExecuteCommand()
    End Function

    Public MustOverride Function ExecuteCommand() As CommandResult

    Protected Sub New(ByVal controller As DifferenceViewController(Of T), ByVal differenceViewListIndex As Integer)
        If controller Is Nothing Then
            Throw New ArgumentNullException("controller")
        End If

        _controller = controller
        _differenceViewListIndex = differenceViewListIndex
    End Sub
End Class
