''' <summary>
''' Lets a controller set the filter and filtered group names, read or set the selected group and
''' enable selection, and reports filter, apply and selection changes through events.
''' </summary>
Public Interface IDomainGroupSelectionControl

    Property FilteredGroupNames() As System.Collections.Specialized.StringCollection

    Property GroupNameFilter() As String

    Property SelectedGroupName() As String

    Event ApplyFilterRequested As EventHandler(Of EventArgs)

    Event SelectedGroupNameChanged(ByVal sender As Object, ByVal e As SelectedDomainGroupNameChangedEventArgs)

    Event GroupNameFilterChanged(ByVal sender As Object, ByVal e As EventArgs)

    Sub EnableSelectAction(ByVal isEnabled As Boolean)

End Interface
