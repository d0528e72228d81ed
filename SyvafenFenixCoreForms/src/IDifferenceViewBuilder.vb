''' <summary>
''' Describes the columns of a difference view and makes a handler for each item according to its
''' difference status.
''' </summary>
<CLSCompliant(False)> _
Public Interface IDifferenceViewBuilder(Of T)

    ReadOnly Property ColumnsCount() As Integer

    Function BuildColumnName(ByVal columnIndex As Integer) As String

    Function CreateHandler(ByVal sourceItem As T, ByVal status As DifferenceSpanStatus, ByVal controller As DifferenceViewController(Of T)) As IDifferenceViewItemHandler(Of T)

End Interface
