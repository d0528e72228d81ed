''' <remarks>Pouze pro stejně dlouhé ListView</remarks>
Public Class TwoSynchronizedListViewScrollingController
    ''' <summary>
    ''' WithEvents lets the Handles clauses below hook KeyUp and MouseClick of each list as soon as
    ''' the fields are assigned.
    ''' </summary>
    Private WithEvents _listOne As System.Windows.Forms.ListView
    Private WithEvents _listTwo As System.Windows.Forms.ListView

    ''' <summary>
    ''' Set while a synchronisation is in progress so nested makeScrollByList calls do nothing.
    ''' </summary>
    Private _eventHandlingStopped As Boolean
    ''' <summary>
    ''' Per-list re-entry guards used by scrollByListOne and scrollByListTwo.
    ''' </summary>
    Private _listOneIsScroling As Boolean
    Private _listTwoIsScroling As Boolean
    ''' <summary>
    ''' When False, makeScrollByList does nothing, so Unbind pauses syncing without detaching
    ''' handlers.
    ''' </summary>
    Private _isBind As Boolean

    ''' <summary>
    ''' Scrolls list one to its first row and then syncs list two. The sync only has an effect when
    ''' list one has a selected row.
    ''' </summary>
    Public Sub PlaceFirstLineToTop()
        If _listOne.Items.Count > 0 Then
            _listOne.TopItem = _listOne.Items.Item(0)
            makeScrollByList(_listOne, _listTwo)
        End If
    End Sub
    Public Sub Bind()
        ' Rows are matched by index, so a shorter second list would make Items.Item throw: with 5
        ' versus 3 rows, selecting index 4 has no partner.
        If _listOne.Items.Count <> _listTwo.Items.Count Then Throw New InvalidOperationException("Oba listview musí být stejně dlouhé.")
        _isBind = True
    End Sub
    Public Sub Unbind()
        _isBind = False
    End Sub
    Public Sub New(ByVal listOne As ListView, ByVal listTwo As ListView)
        If listOne Is Nothing Then Throw New ArgumentNullException("listOne")
        _listOne = listOne

        If listTwo Is Nothing Then Throw New ArgumentNullException("listTwo")
        _listTwo = listTwo
        ' Binding in the constructor means lists of unequal length are rejected immediately with
        ' InvalidOperationException.
        Bind()
    End Sub

#Region "Synchronizace scrollování"
    Private Sub makeScrollByList(ByVal sourceList As System.Windows.Forms.ListView, ByVal synchronizedList As System.Windows.Forms.ListView)
        If _isBind AndAlso Not _eventHandlingStopped Then
            If sourceList Is Nothing Then Throw New ArgumentNullException("sourcelist")
            If synchronizedList Is Nothing Then Throw New ArgumentNullException("synchronizedList")
            _eventHandlingStopped = True

            ' Without a selection nothing is mirrored; only the flag is reset below.
            If sourceList.SelectedIndices.Count > 0 Then
                Try
                    sourceList.BeginUpdate()
                    synchronizedList.BeginUpdate()

                    With synchronizedList
                        ' Mirrors only the first selected index, and sets Selected on the partner
                        ' row without clearing rows already selected there.
                        Dim selectedItem As System.Windows.Forms.ListViewItem = .Items.Item(sourceList.SelectedIndices.Item(0))
                        selectedItem.Selected = True
                        selectedItem.Focused = True
                        sourceList.TopItem.EnsureVisible()
                        ' Aligns the scroll position by index, so if the source's top row is index
                        ' 10 then the synced list's top row becomes its item 10.
                        .TopItem = .Items.Item(sourceList.TopItem.Index)
                        .TopItem.EnsureVisible()
                        selectedItem.EnsureVisible()
                        sourceList.SelectedItems.Item(0).EnsureVisible()
                    End With
                Finally
                    ' Reset in Finally so that an exception while mirroring does not leave syncing
                    ' permanently disabled.
                    _eventHandlingStopped = False
                    sourceList.EndUpdate()
                    synchronizedList.EndUpdate()
                End Try
            End If
            _eventHandlingStopped = False
        End If
    End Sub
    ''' <summary>
    ''' Only key-up and mouse-click trigger syncing. Scrollbar dragging and the mouse wheel are not
    ''' handled here.
    ''' </summary>
    Private Sub _listOne_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _listOne.KeyUp
        scrollByListOne()
    End Sub
    Private Sub _listOne_MouseEventHandlers(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _listOne.MouseClick
        scrollByListOne()
    End Sub
    Private Sub _listTwo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _listTwo.KeyUp
        scrollByListTwo()
    End Sub
    Private Sub _listTwo_MouseMouseEventHandlers(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _listTwo.MouseClick
        scrollByListTwo()
    End Sub
    ''' <summary>
    ''' The flag is cleared in Finally, so an exception cannot block later syncs from list one.
    ''' </summary>
    Private Sub scrollByListOne()
        If Not _listOneIsScroling Then
            _listOneIsScroling = True
            Try
                makeScrollByList(_listOne, _listTwo)
            Finally
                _listOneIsScroling = False
            End Try
        End If
    End Sub
    Private Sub scrollByListTwo()
        If Not _listTwoIsScroling Then
            _listTwoIsScroling = True
            Try
                makeScrollByList(_listTwo, _listOne)
            Finally
                _listTwoIsScroling = False
            End Try
        End If
    End Sub
#End Region
End Class
