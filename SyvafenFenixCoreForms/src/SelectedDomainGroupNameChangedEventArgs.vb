Public Class SelectedDomainGroupNameChangedEventArgs
    Inherits EventArgs
    Public Sub New(ByVal selectedGroupName As String)
        ' The name is stored as given; Nothing or an empty name is not rejected.
        _selectedDomainGroupName = selectedGroupName
    End Sub

    Private _selectedDomainGroupName As String
    Public ReadOnly Property SelectedDomainGroupName() As String
        Get
            Return _selectedDomainGroupName
        End Get
    End Property
End Class
