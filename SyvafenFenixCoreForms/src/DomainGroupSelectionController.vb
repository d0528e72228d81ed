' Mediates between a domain group selection view and the directory search. Applying the filter
' searches group names with the view's filter text and pushes the results into the view. It then
' selects the first result, tells the user when none match and raises SelectedGroupNameChanged.
' Selection events from the view update SelectedDomainGroupName and are forwarded. Filter edits
' enable the apply action only while the filter text is non-empty.
Imports Syvafen.Fenix.Core.DirectoryServices

''' <summary>
''' Controller for domain group selection.
''' </summary>
Public Class DomainGroupSelectionController

    Private _selectedDomainGroupName As String
    Private WithEvents _view As IDomainGroupSelectionControl

    Private _defaultGroupNameFilter As String
    Public Property DefaultGroupNameFilter() As String
        Get
            Return _defaultGroupNameFilter
        End Get
        Set(ByVal value As String)
            _defaultGroupNameFilter = value
        End Set
    End Property


    ''' <param name="groupNameFilter">nothing value == *</param>
    Public Sub New(ByVal view As IDomainGroupSelectionControl, ByVal groupNameFilter As String)
        If view IsNot Nothing Then
            _view = view
            ' _view is assigned first so its Handles clauses are already hooked, which lets a
            ' GroupNameFilterChanged raised by this assignment set the apply button state.
            _view.GroupNameFilter = groupNameFilter
        Else
            Throw New ArgumentNullException("view")
        End If
        ' Only stored. Changing DefaultGroupNameFilter later does not alter the view's filter
        ' text.
        _defaultGroupNameFilter = groupNameFilter
    End Sub

    Public ReadOnly Property SelectedDomainGroupName() As String
        Get
            Return _selectedDomainGroupName
        End Get
    End Property

    Private Sub _view_ApplyFilterRequested(ByVal sender As Object, ByVal e As EventArgs) Handles _view.ApplyFilterRequested
        Try
            Windows.Forms.Application.UseWaitCursor = True
            Dim groupNames As System.Collections.Specialized.StringCollection = DirectoryServicesUsersProvider.SearchGroupNames(_view.GroupNameFilter)
            _view.FilteredGroupNames = groupNames
            ' Must follow the assignment above, because refilling the list resets its selection to
            ' nothing.
            setFirstGroupNameAsSelected()

            If _view.FilteredGroupNames.Count = 0 Then
                MsgBox(My.Resources.Resources.NoGroupsSelected, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, My.Resources.Resources.GroupSelection)
            End If
            ' Notifies listeners once after every search, including with an empty name when
            ' nothing matched.
            RaiseEvent SelectedGroupNameChanged(Me, New SelectedDomainGroupNameChangedEventArgs(_view.SelectedGroupName))
        Finally
            ' Runs even if the directory search throws, so the wait cursor is never left on. The
            ' exception itself still propagates.
            Windows.Forms.Application.UseWaitCursor = False
        End Try
    End Sub

    Private Sub _view_GroupNameFilterChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _view.GroupNameFilterChanged
        ' An empty or Nothing filter disables the apply action.
        _view.EnableSelectAction(Not String.IsNullOrEmpty(_view.GroupNameFilter))
    End Sub
    Private Sub _view_SelectedGroupNameChanged(ByVal sender As Object, ByVal e As SelectedDomainGroupNameChangedEventArgs) Handles _view.SelectedGroupNameChanged
        _selectedDomainGroupName = e.SelectedDomainGroupName
        RaiseEvent SelectedGroupNameChanged(Me, e)
    End Sub

    Private Sub setFirstGroupNameAsSelected()
        If _view.FilteredGroupNames.Count = 0 Then
            ' With no results the selection becomes an empty string rather than Nothing.
            _view.SelectedGroupName = ""
        Else
            _view.SelectedGroupName = _view.FilteredGroupNames(0)
        End If
    End Sub

    Public Event SelectedGroupNameChanged(ByVal sender As Object, ByVal e As SelectedDomainGroupNameChangedEventArgs)

End Class
