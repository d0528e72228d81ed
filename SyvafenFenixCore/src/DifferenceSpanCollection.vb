''' <summary>
''' Ordered list of the spans returned by SimpleCollectionComparer.FindDifferences.
''' </summary>
Public Class DifferenceSpanCollection

    Inherits Collections.ObjectModel.Collection(Of DifferenceSpan)

End Class
