' COM-visible list of users that wraps a private List(Of IUser) and forwards the list operations
' to it. Contains, IndexOf and Remove use each user's Equals, so User or UserElement items match
' by principal name, ignoring case. Sort takes a UserComparer, as UserAccountSynchronizer
' requires, and ToString renders one tab-separated line per user.
Imports System.Runtime.InteropServices

Namespace Security
    <ComClass("C988E422-45BA-496a-911B-81A7611D06D0", "62BA76BA-C8C7-469d-A68D-37BB2E757FF2", "F15A9877-7D46-4ef1-B3C5-64942FD7F7A0")> _
    <ComVisible(True)> _
    Public Class UserCollection
        Implements IList(Of IUser)

#Region "Public Methods"

        ''' <summary>
        ''' Nothing is accepted and stored like any other entry.
        ''' </summary>
        Public Sub Add(ByVal item As IUser) Implements ICollection(Of IUser).Add
            _list.Add(item)
        End Sub

        ''' <summary>
        ''' Example: user jdoe with description "Jane" and user ops with no description give
        ''' "jdoe&lt;tab&gt;Jane" and "ops&lt;tab&gt;", each on its own line.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim result As Text.StringBuilder = New Text.StringBuilder()

            ' For Each here uses the public non-generic GetEnumerator and casts each entry to
            ' IUser.
            For Each user As IUser In Me
                result.Append(user.PrincipalName)
                result.Append(ControlChars.Tab)
                result.AppendLine(user.Description)
            Next

            Return result.ToString()
        End Function

#End Region

#Region "Private Fields"

        ''' <summary>
        ''' Created in the constructor and never replaced, so all members share one backing list.
        ''' </summary>
        Private _list As List(Of IUser)

#End Region

#Region "Constructors"

        Public Sub New()
            MyBase.New()
            _list = New List(Of IUser)()
        End Sub

#End Region

#Region "IList(Of IUser) implementation"

        Public Sub Clear() Implements ICollection(Of IUser).Clear
            _list.Clear()
        End Sub 'Clear

        Public Function Contains(ByVal item As IUser) As Boolean Implements ICollection(Of IUser).Contains
            Return _list.Contains(item)
        End Function

        Public Sub CopyTo(ByVal array() As IUser, ByVal arrayIndex As Integer) Implements ICollection(Of IUser).CopyTo
            _list.CopyTo(array, arrayIndex)
        End Sub 'CopyTo

        Public ReadOnly Property Count() As Integer Implements ICollection(Of IUser).Count
            Get
                Return _list.Count
            End Get
        End Property 'Count

        ''' <summary>
        ''' Always False: every mutating member changes the list.
        ''' </summary>
        Public ReadOnly Property IsReadOnly() As Boolean Implements ICollection(Of IUser).IsReadOnly
            Get
                Return False
            End Get
        End Property 'IsReadOnly

        Public Function Remove(ByVal item As IUser) As Boolean Implements ICollection(Of IUser).Remove
            Return _list.Remove(item)
        End Function 'Remove

        ''' <summary>
        ''' Hidden from COM; COM clients enumerate through the non-generic GetEnumerator.
        ''' </summary>
        <ComVisible(False)> _
        Public Function GetEnumerator1() As System.Collections.Generic.IEnumerator(Of IUser) Implements IEnumerable(Of IUser).GetEnumerator
            Return _list.GetEnumerator()
        End Function 'GetEnumerator1

        Public Function IndexOf(ByVal item As IUser) As Integer Implements IList(Of IUser).IndexOf
            Return _list.IndexOf(item)
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal item As IUser) Implements IList(Of IUser).Insert
            _list.Insert(index, item)
        End Sub

        ''' <summary>
        ''' An index outside 0 to Count-1 throws from the underlying list.
        ''' </summary>
        Default Public Property Item(ByVal index As Integer) As IUser Implements IList(Of IUser).Item
            Get
                Return _list(index)
            End Get
            Set(ByVal value As IUser)
                _list(index) = value
            End Set
        End Property

        Public Sub RemoveAt(ByVal index As Integer) Implements IList(Of IUser).RemoveAt
            _list.RemoveAt(index)
        End Sub 'RemoveAt

#End Region

#Region "Not interface members"

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function 'GetEnumerator

#End Region

        ''' <summary>
        ''' Sorts in place. List.Sort is not stable, so users with equal principal names may swap
        ''' order.
        ''' </summary>
        Public Sub Sort(ByVal comparer As UserComparer)
            _list.Sort(comparer)
        End Sub
    End Class
End Namespace
