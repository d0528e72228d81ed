' Compares directory accounts with stored user records. Both collections are sorted in place by
' principal name, then passed to SimpleCollectionComparer.FindDifferences with that same comparer,
' so sorting and matching agree.
#Region "Imports"

Imports System.Runtime.InteropServices

#End Region

Namespace Security
    <CLSCompliant(False)> _
    Public NotInheritable Class UserAccountSynchronizer

        Public Shared Function SearchDifferences(ByVal sourceDomainAccounts As UserCollection, ByVal destinationFenixUsers As UserCollection) As DifferenceSpanCollection
            Dim comparer As UserComparer = New UserComparer()
            sortList(sourceDomainAccounts, comparer)
            sortList(destinationFenixUsers, comparer)

            Dim result As DifferenceSpanCollection = _
                SimpleCollectionComparer.FindDifferences(Of IUser)(sourceDomainAccounts, destinationFenixUsers, comparer)

            Return result
        End Function

        ''' <summary>
        ''' A Nothing list is left as is and passed on; sorting changes the order of the caller's
        ''' own collection.
        ''' </summary>
        Private Shared Sub sortList(ByVal list As UserCollection, ByVal comparer As UserComparer)
            If list IsNot Nothing Then
                If comparer Is Nothing Then
                    Throw New ArgumentNullException("comparer")
                Else
                    list.Sort(comparer)
                End If
            End If
        End Sub

        Private Sub New()
            MyBase.New()
        End Sub
    End Class
End Namespace
