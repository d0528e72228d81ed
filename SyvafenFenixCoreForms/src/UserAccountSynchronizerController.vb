' Drives the user synchronization screen by wiring a domain group selector and a difference viewer
' onto the given control. The find-differences button and the diff view start disabled and are
' enabled only while a non-empty group is selected. When the control raises FindDifferences, the
' group's domain users and the users to synchronize are sorted with one comparer, compared, and
' shown with the domain users as source and the given users as destination. Disposing the
' controller also disposes the control.
Imports Syvafen.Fenix.Core.Security
Imports Syvafen.Fenix.Core.DirectoryServices

Public Class UserAccountSynchronizerController
    Implements IDialogContentController

    Private _diffViewer As DifferenceViewController(Of IUser)
    Private _disposedValue As Boolean
    Private WithEvents _groupSelector As DomainGroupSelectionController
    ''' <summary>
    ''' Users compared against the domain group; they are sorted again on each search.
    ''' </summary>
    Private _usersToSynchronize As UserCollection
    Private WithEvents _view As UserAccountSynchronizerControl
    Private _userPersistor As IUserPersistor

#Region " Properties "

    Public ReadOnly Property ContentControl() As System.Windows.Forms.Control Implements IDialogContentController.ContentControl
        Get
            Return _view
        End Get
    End Property

    Public ReadOnly Property ContentControlMinimumSize() As System.Drawing.Size Implements IDialogContentController.ContentControlMinimumSize
        Get
            Dim size As New Drawing.Size

            ' The width is the larger of the two child controls' minimum widths.
            size.Width = Math.Max(_view.UxGroupSelector.MinimumSize.Width, _
                                    _view.UxDiffView.MinimumSize.Width)

            'pocita se s velikosti formulare, ktera neni mensi nez minimalni velikost
            Dim buttonsAndPaddingHeight As Integer = _view.Height - (_view.UxDiffViewContainer.Height + _
                                                _view.UxGroupSelector.Height)

            ' The group selector keeps its current height and the diff view shrinks to its
            ' minimum, plus the container padding and the remaining button and padding height. For
            ' example, a view of 500, a container of 380 and a selector of 60 leave a remainder of
            ' 60. A diff minimum of 200 and padding of 10 then give 60 + 200 + 10 + 60 = 330.
            size.Height = (_view.UxGroupSelector.Height + _view.UxDiffView.MinimumSize.Height) + _
                        _view.UxDiffViewContainer.Padding.Size.Height + _
                        buttonsAndPaddingHeight

            Return size
        End Get
    End Property

    Public ReadOnly Property UserPersistor() As Syvafen.Fenix.Core.Security.IUserPersistor
        Get
            Return _userPersistor
        End Get
    End Property
#End Region


    Private Sub _groupSelector_SelectedGroupNameChanged(ByVal sender As Object, ByVal e As SelectedDomainGroupNameChangedEventArgs) Handles _groupSelector.SelectedGroupNameChanged
        ' A null or empty group name disables searching.
        Dim enableButton As Boolean = Not String.IsNullOrEmpty(e.SelectedDomainGroupName())
        findDifferencesEnabled(enableButton)
    End Sub

    Private Sub _view_FindDifferences(ByVal sender As Object, ByVal e As System.EventArgs) Handles _view.FindDifferences
        Try
            ' Repainting of both lists is suspended while they are refilled. The Finally block
            ' resumes it and clears the wait cursor even if the search throws.
            _view.UxDiffView.DestinationList.BeginUpdate()
            _view.UxDiffView.SourceList.BeginUpdate()
            _view.UxDiffView.UseWaitCursor = True

            Dim domainUsers As UserCollection = DirectoryServicesUsersProvider.SearchUsers(_groupSelector.SelectedDomainGroupName)
            Dim userComparer As New UserComparer
            domainUsers.Sort(userComparer)

            ' Both collections are sorted with the same comparer, so they share one order before
            ' being compared.
            _usersToSynchronize.Sort(userComparer)
            Dim usersDifferences As DifferenceSpanCollection = UserAccountSynchronizer.SearchDifferences(domainUsers, _usersToSynchronize)

            _diffViewer.ShowDifferences(domainUsers, _usersToSynchronize, usersDifferences)
        Finally
            _view.UxDiffView.DestinationList.EndUpdate()
            _view.UxDiffView.SourceList.EndUpdate()
            _view.UxDiffView.UseWaitCursor = False
        End Try
    End Sub

    Sub New(ByVal usersToSynchronize As UserCollection, _
            ByVal view As UserAccountSynchronizerControl, _
            ByVal userPersistor As IUserPersistor, ByVal sourceListTitle As String, ByVal destinationListTitle As String)
        If usersToSynchronize Is Nothing Then
            Throw New ArgumentNullException("usersToSynchronize")
        End If

        If view Is Nothing Then
            Throw New ArgumentNullException("view")
        End If

        'pokud nebude zadan persistor, nezjisti jaci domena ho ma pouzit a proto nemuze nacist uzivatele
        If userPersistor Is Nothing Then
            Throw New ArgumentNullException("userPersistor")
        End If
        _userPersistor = userPersistor

        _usersToSynchronize = usersToSynchronize
        _view = view
        ' The view must be stored first, because both sub-controllers are built on its child
        ' controls.
        _groupSelector = New DomainGroupSelectionController(_view.UxGroupSelector, "*fenix*")

        _diffViewer = New DifferenceViewController(Of IUser)(_view.UxDiffView, New UserDifferenceViewBuilder(userPersistor), sourceListTitle, destinationListTitle)
        ' Searching stays off until a group is selected.
        findDifferencesEnabled(False)
    End Sub

    Private Sub findDifferencesEnabled(ByVal enabled As Boolean)
        _view.UxFindDifferencesButton.Enabled = enabled
        _view.UxDiffView.Enabled = enabled
    End Sub

#Region " IDisposable Support "

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposedValue Then
            If disposing Then
                _groupSelector = Nothing
                _diffViewer = Nothing
                If _view IsNot Nothing Then
                    ' Only the view is disposed; the other references are just dropped.
                    _view.Dispose()
                    _view = Nothing
                End If
                _usersToSynchronize = Nothing
            End If

        End If
        Me._disposedValue = True
    End Sub

    ' Tento kód přidal Visual Basic, aby bylo možné správně implementovat jednoduchý model.
    Public Sub Dispose() Implements IDialogContentController.Dispose
        ' Neměňte prosím tento kód. Kód pro vyčištění vložte do výše uvedené metody Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
