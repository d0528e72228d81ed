''' <summary>
''' Immutable record of one run as produced by SimpleCollectionComparer, holding the starting source
''' and destination indices, the run length and the status. An index equals
''' DifferenceListIndex.IndexCannotBeUsed when the span does not refer to that list. For example, a
''' DeleteDestination span from the comparer has no source index, and an AddDestination span has no
''' destination index.
''' </summary>
Public Class DifferenceSpan

    Private _destinationIndex As Integer = DifferenceListIndex.IndexCannotBeUsed
    Private _sourceIndex As Integer = DifferenceListIndex.IndexCannotBeUsed
    Private _length As Integer
    Private _status As DifferenceSpanStatus

    Public ReadOnly Property DestinationIndex() As Integer
        Get
            Return _destinationIndex
        End Get
    End Property

    Public ReadOnly Property SourceIndex() As Integer
        Get
            Return _sourceIndex
        End Get
    End Property

    Public ReadOnly Property Length() As Integer
        Get
            Return _length
        End Get
    End Property

    Public ReadOnly Property Status() As DifferenceSpanStatus
        Get
            Return _status
        End Get
    End Property

    Public Sub New(ByVal sourceIndex As Integer, _
                   ByVal destinationIndex As Integer, _
                   ByVal length As Integer, _
                   ByVal status As DifferenceSpanStatus)
        MyBase.New()
        Me._sourceIndex = sourceIndex
        Me._destinationIndex = destinationIndex
        Me._length = length
        Me._status = status
    End Sub

End Class 'DifferenceSpan
