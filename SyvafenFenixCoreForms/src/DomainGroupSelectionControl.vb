' Windows Forms view for picking a domain group. It holds a filter text box, an apply button and a
' list of group names, and reports user actions only by raising events. Whoever assigns
' FilteredGroupNames drives what the list shows. Each assignment replaces the whole list and
' clears the selection, so any selection has to be set after it.
Imports System.Collections.Specialized

''' <summary>
''' Item selection control for domain groups.
''' </summary>
Public Class DomainGroupSelectionControl
    Implements IDomainGroupSelectionControl


    ''' <summary>
    ''' Starts as an empty collection and the setter rejects Nothing, so the getter and
    ''' fillGroupNames never see Nothing.
    ''' </summary>
    Private _filteredGroupNames As StringCollection = New StringCollection

    Public Event ApplyFilterRequested As EventHandler(Of EventArgs) Implements IDomainGroupSelectionControl.ApplyFilterRequested
    Public Event SelectedGroupNameChanged(ByVal sender As Object, ByVal e As SelectedDomainGroupNameChangedEventArgs) Implements IDomainGroupSelectionControl.SelectedGroupNameChanged
    Public Event GroupNameFilterChanged(ByVal sender As Object, ByVal e As EventArgs) Implements IDomainGroupSelectionControl.GroupNameFilterChanged

    Public Property FilteredGroupNames() As StringCollection Implements IDomainGroupSelectionControl.FilteredGroupNames
        Get
            Return _filteredGroupNames
        End Get
        Set(ByVal value As StringCollection)
            If value Is Nothing Then Throw New ArgumentNullException("Value")
            _filteredGroupNames = value
            ' Keeps the caller's collection by reference. Later edits to it reach the list only
            ' when the property is assigned again, because the list is refilled only here.
            fillGroupNames()
        End Set
    End Property
    Public Property GroupNameFilter() As String Implements IDomainGroupSelectionControl.GroupNameFilter
        Get
            Return UxGroupNameFilterText.Text
        End Get
        Set(ByVal value As String)
            UxGroupNameFilterText.Text = value
        End Set
    End Property
    Public Property SelectedGroupName() As String Implements IDomainGroupSelectionControl.SelectedGroupName
        Get
            Return UxSelectedGroupNameList.Text.ToString()
        End Get
        Set(ByVal value As String)
            UxSelectedGroupNameList.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Only the apply button is toggled; the filter text and the list stay editable.
    ''' </summary>
    Public Sub EnableSelectAction(ByVal isEnabled As Boolean) Implements IDomainGroupSelectionControl.EnableSelectAction
        UxGroupNameFilterApplyButton.Enabled = isEnabled
    End Sub

    Private Sub UxGroupNameFilterApplyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UxGroupNameFilterApplyButton.Click
        RaiseEvent ApplyFilterRequested(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Both TextChanged and SelectedIndexChanged route here and pass the current Text, so listeners
    ''' may receive the same name more than once for one user change.
    ''' </summary>
    Private Sub UxSelectedGroupNameList_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles UxSelectedGroupNameList.TextChanged, UxSelectedGroupNameList.SelectedIndexChanged
        RaiseEvent SelectedGroupNameChanged(Me, New SelectedDomainGroupNameChangedEventArgs(UxSelectedGroupNameList.Text))
    End Sub
    Private Sub UxGroupNameFilterText_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles UxGroupNameFilterText.TextChanged
        RaiseEvent GroupNameFilterChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Clears the list, adds every name in collection order, then sets SelectedIndex to -1 so
    ''' nothing is selected. The Finally block makes sure EndUpdate runs even if adding items
    ''' throws, so redrawing is not left suspended.
    ''' </summary>
    Private Sub fillGroupNames()
        With Me.UxSelectedGroupNameList
            Try
                .BeginUpdate()
                .Items.Clear()

                Dim mappedFilteredGroupNames As Object() = DomainGroupSelectionControl.toArray(Me._filteredGroupNames)
                .Items.AddRange(mappedFilteredGroupNames)
                .SelectedIndex = -1
            Finally
                .EndUpdate()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Copies the strings into an Object array in enumeration order, for example {"A","B"} becomes
    ''' {"A","B"}. An empty collection gives ReDim (0 To -1), which is a zero-length array. Nothing
    ''' gives Nothing, though fillGroupNames never passes Nothing.
    ''' </summary>
    Private Shared Function toArray(ByVal strings As StringCollection) As Object()
        Dim array As Object() = Nothing
        If strings IsNot Nothing Then
            ReDim array(0 To strings.Count - 1)
            Dim position As Integer = 0
            For Each groupName As String In strings
                array(position) = groupName
                position += 1
            Next

        End If
        Return array
    End Function

End Class
