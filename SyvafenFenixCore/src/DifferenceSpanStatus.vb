''' <summary>
''' Span outcome: add to destination, delete from destination, or unchanged.
''' </summary>
Public Enum DifferenceSpanStatus
    AddDestination
    DeleteDestination
    NoChange
End Enum
