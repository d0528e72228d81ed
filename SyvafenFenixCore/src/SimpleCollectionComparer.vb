' Compares two lists in step, like a merge, and reports runs of equal items (NoChange), source
' items absent from the destination (AddDestination) and destination items absent from the source
' (DeleteDestination). FindDifferences repeatedly asks NextDifferenceSpan for the run starting at
' the current source and destination positions, then moves each position past that span. It stops
' when no span of positive length remains. NextDifferenceSpan advances a pair of indices one
' comparison at a time, and the private helpers find items, classify each pair and decide where a
' run stops. A Nothing list is treated as wholly added or deleted.
Partial Public NotInheritable Class SimpleCollectionComparer

    Public Shared Function FindDifferences(Of T)(source As Collections.Generic.IList(Of T), _
                                                     destination As Collections.Generic.IList(Of T), _
                                                     comparer As Collections.Generic.IComparer(Of T)) As DifferenceSpanCollection
        If comparer Is Nothing Then
            Throw New ArgumentNullException("comparer")
        End If
        Dim result As DifferenceSpanCollection = Nothing
        ' With both lists present, spans are collected until NextDifferenceSpan returns Nothing.
        ' Example with source {1,2,4}, destination {1,3,4} and integer order, as (source,
        ' destination, length, status): (0,0,1,NoChange), (1,-1,1,AddDestination),
        ' (-1,1,1,DeleteDestination), (2,2,1,NoChange). Two empty lists give an empty collection.
        If Not source Is Nothing And Not destination Is Nothing Then
            result = New DifferenceSpanCollection
            Dim spanSourceStartIndex As Integer
            Dim spanDestinationStartIndex As Integer
            Dim nextSpan As DifferenceSpan
            Do
                nextSpan = NextDifferenceSpan(source, _
                                              spanSourceStartIndex, _
                                              destination, _
                                              spanDestinationStartIndex, _
                                              comparer)
                If nextSpan Is Nothing Then Exit Do
                result.Add(nextSpan)
                ' A span index of IndexCannotBeUsed leaves that list's position unchanged, so
                ' findItem is never given -1. In the example, after (1,-1,1,AddDestination) the
                ' positions move from (1,1) to (2,1).
                spanSourceStartIndex = calculateNextValidIndex(spanSourceStartIndex, _
                                                                nextSpan.SourceIndex, _
                                                                nextSpan.Length)
                spanDestinationStartIndex = calculateNextValidIndex(spanDestinationStartIndex, _
                                                                    nextSpan.DestinationIndex, _
                                                                    nextSpan.Length)
            Loop
        ElseIf source Is Nothing And Not destination Is Nothing Then
            ' Only the destination is present, so one DeleteDestination span covers all of it;
            ' this span is added even when its length is 0.
            result = New DifferenceSpanCollection
            Dim deleteDestinationSpan As New DifferenceSpan(DifferenceListIndex.IndexCannotBeUsed, _
                                                            0, _
                                                            destination.Count, _
                                                            DifferenceSpanStatus.DeleteDestination)
            result.Add(deleteDestinationSpan)
        ElseIf Not source Is Nothing And destination Is Nothing Then
            ' Only the source is present, so one AddDestination span covers the whole source.
            result = New DifferenceSpanCollection
            Dim addDestinationSpan As New DifferenceSpan(0, _
                                                         DifferenceListIndex.IndexCannotBeUsed, _
                                                         source.Count, _
                                                         DifferenceSpanStatus.AddDestination)
            result.Add(addDestinationSpan)
        Else
            ' Both lists being Nothing gives Nothing rather than an empty collection.
            result = Nothing
        End If
        Return result
    End Function

    ''' <summary>
    ''' Returns the index just past a span, e.g. spanIndex 2 with spanLength 3 gives 5; when
    ''' spanIndex is IndexCannotBeUsed, lastIndex is returned unchanged.
    ''' </summary>
    Private Shared Function calculateNextValidIndex( _
        lastIndex As Integer, _
        spanIndex As Integer, _
        spanLength As Integer _
        ) As Integer
        Dim result As Integer = lastIndex
        Dim nextIndex As Integer = DifferenceListIndex.CalculateNextIndex(spanIndex, spanLength)
        If nextIndex <> DifferenceListIndex.IndexCannotBeUsed Then
            result = nextIndex
        End If
        Return result
    End Function

    ''' <summary>
    ''' Finds one span starting at the given indices and returns Nothing when neither list has an
    ''' item left there. Comparer is not checked here, so a null comparer fails only once both lists
    ''' have an item to compare.
    ''' </summary>
    Public Shared Function NextDifferenceSpan(Of T)( _
                        source As Collections.Generic.IList(Of T), _
                        sourceStartIndex As Integer, _
                        destination As Collections.Generic.IList(Of T), _
                        destinationStartIndex As Integer, _
                        comparer As Collections.Generic.IComparer(Of T) _
                        ) As DifferenceSpan
        Dim resultStatus As DifferenceSpanStatus = DifferenceSpanStatus.NoChange
        ' delta holds the absolute indices being compared, starting at the given positions.
        Dim delta As New indexPair(sourceStartIndex, destinationStartIndex)
        Dim isFirstIteration As Boolean = True
        Dim span As DifferenceSpan = Nothing
        Do
            Dim sourceFindDifferenceSpanResult As findItemResult(Of T) = findItem(source, delta.SourceIndex)
            Dim destinationFindDifferenceSpanResult As findItemResult(Of T) = findItem(destination, delta.DestinationIndex)
            Dim itemsComparisionResult As comparisionResult = compareItems(comparer, _
                                                                          sourceFindDifferenceSpanResult, _
                                                                          destinationFindDifferenceSpanResult)
            ' The first pair fixes the span's status, and the run continues while later pairs have
            ' the same status.
            If isFirstIteration Then
                resultStatus = itemsComparisionResult.SpanStatus
                isFirstIteration = False
            End If
            If spanEnded(resultStatus, itemsComparisionResult) Then
                ' Length is the larger advance, because an AddDestination run moves only the
                ' source index, a DeleteDestination run only the destination index, and a NoChange
                ' run both equally.
                Dim length As Integer = Math.Max(delta.DestinationIndex - destinationStartIndex, _
                                                 delta.SourceIndex - sourceStartIndex)
                ' A zero length is possible only when the very first pair found both lists
                ' exhausted, so Nothing is returned and FindDifferences stops.
                If length <= 0 Then Exit Do
                ' The source index is dropped for DeleteDestination spans and the destination
                ' index for AddDestination spans, since that list contributes no items to the run.
                Dim sourceSpanListIndex As Integer = spanListIndex(source, sourceStartIndex, resultStatus, DifferenceSpanStatus.DeleteDestination)
                Dim destinationSpanListIndex As Integer = spanListIndex(destination, destinationStartIndex, resultStatus, DifferenceSpanStatus.AddDestination)
                span = New DifferenceSpan(sourceSpanListIndex, _
                                          destinationSpanListIndex, _
                                          length, _
                                          resultStatus)
                Exit Do
            Else
                Dim nextDelta As indexPair = nextPairDelta(itemsComparisionResult)
                delta = delta.Add(nextDelta)
            End If
        Loop
        Return span

    End Function

    ''' <summary>
    ''' Returns listIndex, or IndexCannotBeUsed when the span status excludes this list or listIndex
    ''' is past the list's end.
    ''' </summary>
    Private Shared Function spanListIndex(Of T)(spanList As Collections.Generic.IList(Of T), _
                                                listIndex As Integer, _
                                                spanStatus As DifferenceSpanStatus, _
                                                cannotUseIndexStatus As DifferenceSpanStatus _
                                                ) As Integer
        Dim result As Integer = listIndex
        If spanStatus = cannotUseIndexStatus Then
            result = DifferenceListIndex.IndexCannotBeUsed
        Else
            If isIndexBehindRange(spanList, listIndex) Then
                result = DifferenceListIndex.IndexCannotBeUsed
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' A run ends when both lists are exhausted or when the current pair's status differs from the
    ''' run's status.
    ''' </summary>
    Private Shared Function spanEnded(resultStatus As DifferenceSpanStatus, _
                                      itemsComparision As comparisionResult) As Boolean
        Dim result As Boolean = False
        If itemsComparision.NothingToCompare = False Then
            result = resultStatus <> itemsComparision.SpanStatus
        Else
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' Steps past what the pair consumed: AddDestination consumes a source item, DeleteDestination
    ''' a destination item, NoChange one of each; any other status throws.
    ''' </summary>
    Private Shared Function nextPairDelta(itemsComparision As comparisionResult) As indexPair
        Dim result As indexPair
        If Not itemsComparision Is Nothing Then
            Dim toAdd As indexPair = New indexPair
            Select Case itemsComparision.SpanStatus
                Case DifferenceSpanStatus.AddDestination : toAdd.SourceIndex = 1
                Case DifferenceSpanStatus.DeleteDestination : toAdd.DestinationIndex = 1
                Case DifferenceSpanStatus.NoChange
                    toAdd.SourceIndex = 1
                    toAdd.DestinationIndex = 1
                Case Else
                    Throw New UnexpectedValueException(itemsComparision.SpanStatus, "itemsComparision.SpanStatus")
            End Select
            result = toAdd
        Else
            Throw New ArgumentNullException("itemsComparision")
        End If
        Return result
    End Function

    ''' <summary>
    ''' Classifies the current pair: a source item ordered before the destination item (Compare &lt;
    ''' 0) is AddDestination, one after it (&gt; 0) is DeleteDestination, and an equal one is
    ''' NoChange. When only one list has an item left, that item decides the status. When neither
    ''' does, NothingToCompare is set and the status stays NoChange.
    ''' </summary>
    Private Shared Function compareItems(Of T)(comparer As Collections.Generic.IComparer(Of T), _
                                               sourceItemResult As findItemResult(Of T), _
                                               destinationItemResult As findItemResult(Of T)) As comparisionResult
        Dim result As New comparisionResult
        result.NothingToCompare = False
        result.SpanStatus = DifferenceSpanStatus.NoChange
        If sourceItemResult.Found And destinationItemResult.Found Then
            'Nalazimo se unutar obje kolekcije, nista ne brisi...
            If Not comparer Is Nothing Then
                Dim compareResult As Integer = comparer.Compare(sourceItemResult.Value, destinationItemResult.Value)
                If compareResult < 0 Then
                    result.SpanStatus = DifferenceSpanStatus.AddDestination
                ElseIf compareResult = 0 Then
                    'DO nothing
                    result.SpanStatus = DifferenceSpanStatus.NoChange
                ElseIf compareResult > 0 Then
                    result.SpanStatus = DifferenceSpanStatus.DeleteDestination
                End If
            Else
                Throw New ArgumentNullException("comparer")
            End If
        ElseIf Not sourceItemResult.Found And destinationItemResult.Found Then
            'Trenutak kada se source index zavrsava, obrisi destination
            result.SpanStatus = DifferenceSpanStatus.DeleteDestination
        ElseIf sourceItemResult.Found And Not destinationItemResult.Found Then
            'Trenutak kada se destinationIndex zavrsava, dodaj source
            result.SpanStatus = DifferenceSpanStatus.AddDestination
        Else
            '!source.Found and !destination.Found
            'Do nothing...
            result.NothingToCompare = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' Negative indices, including IndexCannotBeUsed, throw; an index past the end yields Found =
    ''' False instead, which is how the walk detects that a list is exhausted.
    ''' </summary>
    Private Shared Function findItem(Of T)(list As Collections.Generic.IList(Of T), itemIndex As Integer) As findItemResult(Of T)
        If list Is Nothing Then
            Throw New ArgumentNullException("list")
        End If
        If itemIndex < 0 Then
            Throw New ArgumentOutOfRangeException("itemIndex", "itemIndex = " & itemIndex.ToString(Globalization.CultureInfo.InvariantCulture))
        End If
        Dim result As New findItemResult(Of T)
        result.Found = False
        If Not isIndexBehindRange(list, itemIndex) Then
            result.Value = list(itemIndex)
            result.Found = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' True for IndexCannotBeUsed or any index of at least Count; for an empty list, index 0 is
    ''' already behind range.
    ''' </summary>
    Private Shared Function isIndexBehindRange(Of T)(list As Collections.Generic.IList(Of T), index As Integer) As Boolean
        Dim result As Boolean
        If Not list Is Nothing Then
            result = index = DifferenceListIndex.IndexCannotBeUsed Or index > list.Count - 1
        Else
            Throw New ArgumentNullException("list")
        End If
        Return result
    End Function

    Private Sub New()
    End Sub

End Class

Partial Public NotInheritable Class SimpleCollectionComparer

#Region "indexPair"

    ''' <summary>
    ''' Pair of source and destination indices; Add leaves this pair unchanged and returns a new
    ''' one.
    ''' </summary>
    Private Class indexPair
        Public SourceIndex As Integer
        Public DestinationIndex As Integer

        Public Sub New(newSourceIndex As Integer, _
                       newDestinationIndex As Integer)
            SourceIndex = newSourceIndex
            DestinationIndex = newDestinationIndex
        End Sub

        Public Sub New()
        End Sub

        Public Function Add(sourceIndexDelta As Integer, _
                            destinationIndexDelta As Integer) As indexPair
            Return New indexPair( _
                    SourceIndex + sourceIndexDelta, _
                    DestinationIndex + destinationIndexDelta)
        End Function

        Public Function Add(delta As indexPair) As indexPair
            Dim result As indexPair
            If Not delta Is Nothing Then
                result = Me.Add(delta.SourceIndex, delta.DestinationIndex)
            Else
                Throw New ArgumentNullException("delta")
            End If
            Return result
        End Function
    End Class

#End Region

#Region "comparisionResult"

    ''' <summary>
    ''' Status of one compared pair; NothingToCompare marks that both lists were exhausted.
    ''' </summary>
    Private Class comparisionResult
        Public SpanStatus As DifferenceSpanStatus
        Public NothingToCompare As Boolean
    End Class

#End Region

#Region "findItemResult"

    ''' <summary>
    ''' Found separates a real item from the default Value, since for a value type the default may
    ''' also be a valid item.
    ''' </summary>
    Private Class findItemResult(Of T)
        Public Value As T = Nothing
        Public Found As Boolean = False
    End Class

#End Region

End Class
