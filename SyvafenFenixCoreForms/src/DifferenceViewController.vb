' Renders a difference report between a source list and a destination list into the two ListViews
' of an IDifferenceViewControl, one aligned row per item on each side, and lets the user act on
' rows through context menus. ShowDifferences must run first: it stores the lists and report,
' clears both views, rebuilds the headers, walks every span to append rows, and only then creates
' the scroll synchronizer. Each row's Tag holds the DecoratedItemHandler built for it, which later
' supplies the item, its menu commands and its colours and font. Commands from the Create methods
' call back into AddItemFormSourceToDestination or DeleteItemInBothLists through ListItemCommand,
' editing both the views and _destination.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Windows.Forms

''' <summary>
''' Umožňuje zobrazit rozdíly dvou kolekcí tyu <typeparamref name="T"/>.
''' </summary>
''' <typeparam name="T">Typ položek kolekcí, které jsou zobrazovány.</typeparam>
<System.CLSCompliant(False)>
Public Class DifferenceViewController(Of T)

    ''' <summary>
    ''' Supplies the column count, column names and per-item handlers; it is checked for Nothing in
    ''' the constructor and never reassigned.
    ''' </summary>
    Private _builder As IDifferenceViewBuilder(Of T)

    ''' <summary>
    ''' Set by ShowDifferences; each span maps a run of rows into _source and _destination by start
    ''' index and length.
    ''' </summary>
    Private _diffReport As DifferenceSpanCollection

    ''' <summary>
    ''' Declared WithEvents so the view's right-click events reach the _view_Show... handlers below.
    ''' </summary>
    Private WithEvents _view As IDifferenceViewControl

    ''' <summary>
    ''' Assigned only at the end of buildDiffView, so it is Nothing until ShowDifferences has run;
    ''' the edit actions unbind it while changing rows and bind it again in Finally.
    ''' </summary>
    Private _listSynchronizer As TwoSynchronizedListViewScrollingController

    ''' <summary>
    ''' Both lists come from ShowDifferences; _destination is then edited in place by the add and
    ''' delete actions, so callers see those edits through Destination.
    ''' </summary>
    Private _source As IList(Of T)
    Private _destination As IList(Of T)

    ''' <summary>
    ''' Zdrojový seznam, který byl zobrazen.
    ''' </summary>
    Public ReadOnly Property Source As IList(Of T)
        Get
            Return _source
        End Get
    End Property

    ''' <summary>
    ''' Cílový seznam, který byl zobrazen.
    ''' </summary>
    Public ReadOnly Property Destination As IList(Of T)
        Get
            Return _destination
        End Get
    End Property

    ''' <summary>
    ''' Inicializuje instanci.
    ''' </summary>
    ''' <param name="view">UI kontrola, která zobrazuje rozdíly.</param>
    ''' <param name="builder">Builder, který vytváří jednotlivé obslušné manipulátory položek, které mohou registrovat 
    ''' akce a definují jejich zobrazení.</param>
    Public Sub New(view As IDifferenceViewControl, builder As IDifferenceViewBuilder(Of T))

        If view Is Nothing Then
            Throw New ArgumentNullException("view")
        End If
        _view = view

        If builder Is Nothing Then
            Throw New ArgumentNullException("builder")
        End If
        _builder = builder

    End Sub

    ''' <summary>
    ''' Inicializuje instanci.
    ''' </summary>
    ''' <param name="view">UI kontrola, která zobrazuje rozdíly.</param>
    ''' <param name="builder">Builder, který vytváří jednotlivé obslušné manipulátory položek, které mohou registrovat 
    ''' akce a definují jejich zobrazení.</param>
    ''' <param name="sourceTitle">Textová informace o zdroji, která je zobrazena v UI.</param>
    ''' <param name="destinationTitle">Textová informace o cíli, která je zobrazena v UI.</param>
    Public Sub New(view As IDifferenceViewControl, builder As IDifferenceViewBuilder(Of T),
                   sourceTitle As String, destinationTitle As String)
        ' Argument checks run in the two-argument constructor first, so _view is known to be
        ' non-null before its labels are written.
        Me.New(view, builder)
        _view.SourceTitle.Text = sourceTitle
        _view.DestinationTitle.Text = destinationTitle

    End Sub

    ''' <summary>
    ''' Aktualizuje informace o zobrazení v dekorovaném manipulátoru a následně aktualizace vykreslení grafického prvku odpovídající položce.
    ''' </summary>
    ''' <param name="handler">Dekorovaný manipulátor obsahující potřebné informace.</param>
    ''' <param name="item">Prvek grafického prvku, kteremu jsou informace nastaveny.</param>
    Private Sub decorateListItem(handler As DecoratedItemHandler(Of T), item As ListViewItem)
        ' The Tag is the only link from a row back to its handler; menus, add and delete all read
        ' it through getCurrentListItemHandler.
        item.Tag = handler
        item.Text = handler.BuildItemText()
        item.ForeColor = handler.ForeColor
        item.BackColor = handler.BackColor
        item.Font = handler.Font

        ' Column 0 is the item's own Text, so only columns 1 to ColumnsCount-1 become subitems:
        ' with 3 columns, subitems 1 and 2 are filled, and with 1 column the loop does not run.
        For ColumnIndex As Integer = 1 To _builder.ColumnsCount - 1
            Dim columnText As String = handler.BuildSubitemColumnText(ColumnIndex)
            Dim sub_item As ListViewItem.ListViewSubItem = getOrCreateSubItem(item, ColumnIndex)
            sub_item.Text = columnText
        Next

    End Sub

    Private Shared Function getOrCreateSubItem(item As ListViewItem, subitemIndex As Integer) As ListViewItem.ListViewSubItem
        If item Is Nothing Then
            Throw New ArgumentNullException("item")
        End If

        Dim sub_item As ListViewItem.ListViewSubItem

        ' SubItems always counts the item itself at index 0, so a fresh item has Count 1. For
        ' index 1 this gives 0 < 1 and appends. Because the caller asks in ascending order, each
        ' append lands exactly at the requested index. Redecorating an existing row reuses its
        ' subitems.
        If item.SubItems.Count - 1 < subitemIndex Then
            sub_item = New ListViewItem.ListViewSubItem
            item.SubItems.Add(sub_item)
        Else
            sub_item = item.SubItems(subitemIndex)
        End If


        Return sub_item

    End Function

    Private Sub appendToList(list As ListView, handler As DecoratedItemHandler(Of T))

        If list Is Nothing Then
            Throw New ArgumentNullException("list")
        End If

        If handler Is Nothing Then
            Throw New ArgumentNullException("handler")
        End If

        ' Repainting is suspended around this single add; EndUpdate in Finally runs even if
        ' decorating throws.
        Try
            list.BeginUpdate()

            Dim newItem As ListViewItem = New ListViewItem()
            decorateListItem(handler, newItem)
            list.Items.Add(newItem)
        Finally
            list.EndUpdate()
        End Try


    End Sub

    Private Sub appendViewRow(sourceHandler As DecoratedItemHandler(Of T), destinationHandler As DecoratedItemHandler(Of T))
        ' Every call adds exactly one row to each list, so row N on the left stays paired with row
        ' N on the right; the side without an item receives DecoratedItemHandler.Empty.
        appendToList(_view.SourceList, sourceHandler)
        appendToList(_view.DestinationList, destinationHandler)

    End Sub

    Private Sub buildHeader(list As ListView)

        Try
            list.BeginUpdate()

            With list
                .Columns.Clear()
                For x As Integer = 0 To _builder.ColumnsCount - 1
                    ' Columns share the list width equally by integer division, for example width
                    ' 400 with 3 columns gives 133 each.
                    .Columns.Add(_builder.BuildColumnName(x)).Width = list.Width \ _builder.ColumnsCount
                Next
            End With
        Finally
            list.EndUpdate()
        End Try

    End Sub

    Private Sub buildHeaders()
        buildHeader(_view.SourceList)
        buildHeader(_view.DestinationList)

    End Sub

    Private Shared Sub clearList(list As ListView)
        Try
            list.BeginUpdate()
            ' ListView.Clear removes the columns as well as the items, which is why buildDiffView
            ' rebuilds the headers right after clearing.
            list.Clear()
        Finally
            list.EndUpdate()
        End Try

    End Sub

    Private Sub clearLists()
        clearList(_view.SourceList)
        clearList(_view.DestinationList)

    End Sub

    Private Function createHandler(item As T, status As DifferenceSpanStatus) As DecoratedItemHandler(Of T)
        ' The builder receives this controller along with the item and its span status; the result
        ' is wrapped together with the same status.
        Dim handler As IDifferenceViewItemHandler(Of T) = _builder.CreateHandler(item, status, Me)
        Return New DecoratedItemHandler(Of T)(handler, status)

    End Function

    Private Function getSpan(diffReportIndex As Integer) As DifferenceSpan
        Return _diffReport(diffReportIndex)
    End Function

    Private Shared Function getSpanLastIndex(spanIndex As Integer, spanLength As Integer) As Integer
        ' The end index is inclusive: start 3 and length 2 give 4, covering rows 3 and 4, while
        ' length 0 gives 2, so the loops over it run zero times.
        Return spanIndex + spanLength - 1

    End Function

    Private Sub buildDiffSpan(span As DifferenceSpan)
        If span Is Nothing Then
            Throw New ArgumentNullException("span")
        End If
        ' AddDestination spans show source items only, DeleteDestination spans show destination
        ' items only, and NoChange spans show both; any other status throws.
        Select Case span.Status
            Case DifferenceSpanStatus.AddDestination
                buildSpanAddDestination(span)
            Case DifferenceSpanStatus.DeleteDestination
                buildSpanDeleteDestination(span)
            Case DifferenceSpanStatus.NoChange
                buildSpanBothSides(span)
            Case Else
                Throw New UnexpectedValueException(span.Status, "span.Status")
        End Select

    End Sub

    Private Sub buildDiffView()

        ' Clearing must come before the headers are built, since Clear would otherwise wipe the
        ' new columns.
        clearLists()
        buildHeaders()

        ' Rows appear in report order, so the report must already be arranged for display, as the
        ' ShowDifferences documentation requires.
        For ReportIndex As Integer = 0 To _diffReport.Count - 1
            Dim span As DifferenceSpan = getSpan(ReportIndex)
            buildDiffSpan(span)
        Next

        ' A new synchronizer is built only after all rows exist, pairing the two lists as they now
        ' stand.
        _listSynchronizer = _
            New TwoSynchronizedListViewScrollingController(_view.SourceList, _view.DestinationList)

    End Sub

    Private Sub buildSpanAddDestination(span As DifferenceSpan)
        If span Is Nothing Then
            Throw New ArgumentNullException("span")
        End If

        Dim lastSpanIndex As Integer = getSpanLastIndex(span.SourceIndex, span.Length)
        ' Each source item in the span gets a row whose destination side is empty.
        For index As Integer = span.SourceIndex To lastSpanIndex
            Dim sourceHandler As DecoratedItemHandler(Of T) = createHandler(_source(index), span.Status)
            appendViewRow(sourceHandler, DecoratedItemHandler(Of T).Empty)
        Next

    End Sub

    Private Sub buildSpanBothSides(span As DifferenceSpan)
        If span Is Nothing Then
            Throw New ArgumentNullException("span")
        End If

        Dim lastSpanIndex As Integer = getSpanLastIndex(span.SourceIndex, span.Length)
        For index As Integer = span.SourceIndex To lastSpanIndex
            Dim sourceHandler As DecoratedItemHandler(Of T) = createHandler(_source(index), span.Status)
            Dim destinationHandler As DecoratedItemHandler(Of T)
            ' Rows pair by offset from the span start: with SourceIndex 3, DestinationIndex 5 and
            ' Length 2, source 3 pairs with destination 5, and source 4 with destination 6; both
            ' ranges must fit their lists or the indexer throws.
            Dim offset As Integer = index - span.SourceIndex
            destinationHandler = createHandler(_destination(span.DestinationIndex + offset), span.Status)
            appendViewRow(sourceHandler, destinationHandler)
        Next

    End Sub

    Private Sub buildSpanDeleteDestination(span As DifferenceSpan)
        If span Is Nothing Then
            Throw New ArgumentNullException("span")
        End If

        Dim lastSpanIndex As Integer = getSpanLastIndex(span.DestinationIndex, span.Length)

        ' The span runs over destination indices, and each row's source side is left empty.
        For index As Integer = span.DestinationIndex To lastSpanIndex
            Dim handler As DecoratedItemHandler(Of T) = createHandler(_destination(index), span.Status)
            appendViewRow(DecoratedItemHandler(Of T).Empty, handler)
        Next

    End Sub

    Private Sub checkListIndexIsInRange(listIndex As Integer)
        ' Only the destination count is checked; both lists hold the same number of rows because
        ' appendViewRow always adds to both. With 5 rows the valid range is 0 to 4.
        If listIndex < 0 Or _view.DestinationList.Items.Count - 1 < listIndex Then
            Throw New ArgumentOutOfRangeException("listIndex")
        End If
    End Sub

    Private Shared Function createNewEmptyHandler() As EmptyDifferenceViewItemHandler(Of T)
        Return New EmptyDifferenceViewItemHandler(Of T)

    End Function

    ''' <summary>
    ''' Zobrazí rozdíl mezi oběma poskytnutými kolecemi.
    ''' </summary>
    ''' <param name="source">Zdrojový list.</param>
    ''' <param name="destination">Cílový list.</param>
    ''' <param name="diffReport">Report, který obsahuje informaci o ůměření rozdílů. Tento report musí být připraven pro zobrazení
    ''' rozdílů v uspořádání poskytnutém v listech.</param>
    Public Sub ShowDifferences(source As IList(Of T), destination As IList(Of T), diffReport As DifferenceSpanCollection)
        ' Each argument is stored right after its own check, so a Nothing destination or report
        ' throws after the earlier fields were already replaced, and nothing is re-rendered.
        If source Is Nothing Then
            Throw New ArgumentNullException("source")
        End If
        _source = source

        If destination Is Nothing Then
            Throw New ArgumentNullException("destination")
        End If
        _destination = destination

        If diffReport Is Nothing Then
            Throw New ArgumentNullException("diffReport")
        End If
        _diffReport = diffReport

        buildDiffView()

    End Sub

    ''' <summary>
    ''' Vytvoří new příkaz, který přesune poskytnutou položku do cílového listu na konec pokud již neexistuje. 
    ''' </summary>
    ''' <param name="customCommand">Vlastní implementace příkazu, která se použije.</param>
    ''' <returns>Objekt <see cref="IListItemCommand"/> identifikující vytvořený příkaz.</returns>
    ''' <exception cref="ArgumentOutOfRangeException">Je vytvářen příkaz pro neplatný index.</exception>
    Public Function CreateAddDestinationCommand(customCommand As ICommand) As IListItemCommand
        If customCommand Is Nothing Then
            Throw New ArgumentNullException("customCommand")
        End If

        ' The resulting command runs the user command first and, only on Success, this
        ' controller's add action; no confirmation is requested.
        Dim actionCommand As New ControllerActionCommand(Of T)(AddressOf Me.AddItemFormSourceToDestination)

        Dim command As New ListItemCommand(Of T)(customCommand, actionCommand)
        Return command

    End Function

    ''' <summary>
    ''' Vytvoří příkaz, který smaže položku s daným indexem v obou listech.
    ''' </summary>
    ''' <param name="customCommand">Vlastní implementace příkazu, která se použije.</param>
    ''' <param name="confirmationDialog">Dialog, který vyžaduje explicitní potvrzení smazarní.</param>
    ''' <returns>Objekt <see cref="IListItemCommand"/> identifikující vytvořený příkaz.</returns>
    ''' <exception cref="ArgumentOutOfRangeException">Je vytvářen příkaz pro neplatný index.</exception>
    Public Function CreateDeleteDestinationCommand(customCommand As ICommand, confirmationDialog As ConfirmationMessageBox) As IListItemCommand

        If customCommand Is Nothing Then
            Throw New ArgumentNullException("customCommand")
        End If

        ' confirmationDialog is not checked, and Nothing makes ListItemCommand skip confirmation.
        Dim actionCommand As New ControllerActionCommand(Of T)(AddressOf Me.DeleteItemInBothLists)

        Dim command As New ListItemCommand(Of T)(customCommand, actionCommand, confirmationDialog)
        Return command

    End Function

    Friend Delegate Sub ItemAction(listIndex As Integer)

    ''' <summary>
    ''' Requires ShowDifferences to have run; the range check comes first, before anything is
    ''' unbound.
    ''' </summary>
    Friend Sub DeleteItemInBothLists(listIndex As Integer)
        checkListIndexIsInRange(listIndex)

        Try
            _view.DestinationList.BeginUpdate()
            _view.SourceList.BeginUpdate()

            _listSynchronizer.Unbind()

            ' The value to remove is taken from the single selected destination row
            ' (getCurrentListItem throws unless exactly one is selected), while the row removed
            ' from the views is the one at listIndex.
            Dim listItem As ListViewItem = getCurrentListItem(_view.DestinationList)
            Dim currentHandler As DecoratedItemHandler(Of T) = getCurrentListItemHandler(listItem)

            Dim removedItem As T = currentHandler.Item

            deleteRow(listIndex)

            ' The item is removed from _destination by value rather than by position; _source is
            ' left unchanged.
            _destination.Remove(removedItem)
        Finally
            ' Rebinding and EndUpdate run even when removal throws, so neither list stays frozen.
            _listSynchronizer.Bind()
            _view.DestinationList.EndUpdate()
            _view.SourceList.EndUpdate()
        End Try

    End Sub

    Private Sub deleteRow(listIndex As Integer)
        Dim newFocusedRowIndex As Integer
        ' Focus moves to the row that takes the deleted one's place, or to the previous row when
        ' the last row is deleted: with 5 rows, deleting 2 focuses the former row 3 at index 2,
        ' and deleting 4 focuses 3.
        If listIndex = _view.DestinationList.Items.Count - 1 Then
            newFocusedRowIndex = listIndex - 1
        Else
            newFocusedRowIndex = listIndex
        End If

        deleteListRow(_view.DestinationList, listIndex, newFocusedRowIndex)
        deleteListRow(_view.SourceList, listIndex, newFocusedRowIndex)

    End Sub

    Private Shared Sub deleteListRow(list As ListView, removeAtIndex As Integer, newFocusedRowIndex As Integer)
        Dim lastIndex As Integer = list.Items.Count - 1

        list.Items.RemoveAt(removeAtIndex)

        ' When the only row is deleted the index becomes -1, and nothing is focused or selected;
        ' otherwise both lists select the same row index.
        If newFocusedRowIndex >= 0 Then
            Dim listItem As ListViewItem = list.Items(newFocusedRowIndex)
            list.FocusedItem = listItem
            list.SelectedItems.Clear()
            listItem.Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Requires ShowDifferences to have run; listIndex must be a valid row in both lists.
    ''' </summary>
    Friend Sub AddItemFormSourceToDestination(listIndex As Integer)
        checkListIndexIsInRange(listIndex)

        Dim sourceListItem As ListViewItem = _view.SourceList.Items(listIndex)

        Dim currentSourceHandler As DecoratedItemHandler(Of T) = getCurrentListItemHandler(sourceListItem)
        ' Both sides get fresh handlers with NoChange status, so the row is redrawn as matching on
        ' both sides.
        Dim newSourceHandler As DecoratedItemHandler(Of T) = createHandler(currentSourceHandler.Item,
                                                                    DifferenceSpanStatus.NoChange)

        Dim newHandler As DecoratedItemHandler(Of T) = _
            createHandler(currentSourceHandler.Item, DifferenceSpanStatus.NoChange)

        ' The item is appended to the end of _destination, while in the view the existing
        ' destination row at listIndex is redecorated in place, so rows stay paired and no row is
        ' added.
        _destination.Add(newHandler.Item)

        Dim destinationListItem As ListViewItem = _view.DestinationList.Items(listIndex)


        Try
            _view.DestinationList.BeginUpdate()
            _view.SourceList.BeginUpdate()

            ' The synchronizer is unbound while both rows are redecorated and rebound in Finally.
            _listSynchronizer.Unbind()
            decorateListItem(newSourceHandler, sourceListItem)

            decorateListItem(newHandler, destinationListItem)
        Finally
            _listSynchronizer.Bind()
            _view.DestinationList.EndUpdate()
            _view.SourceList.EndUpdate()
        End Try

    End Sub

    Private Sub _view_ShowDestinationItemContextMenu(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles _view.ShowDestinationItemContextMenu

        ' A right-click on the destination list builds that list's menu from its selected row.
        showContextMenu(_view.DestinationList)

    End Sub

    Private Sub _view_ShowSourceItemContextMenu(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles _view.ShowSourceItemContextMenu

        ' A right-click on the source list builds that list's menu from its selected row.
        showContextMenu(_view.SourceList)

    End Sub

    Private Sub showContextMenu(list As ListView)
        Dim listItem As ListViewItem = getCurrentListItem(list)
        Dim menu As ContextMenuStrip = buildContextMenu(listItem)
        ' The new menu replaces the list's current one before the previous menu is disposed, so
        ' each list keeps only its latest menu.
        Dim previousMenu As ContextMenuStrip = list.ContextMenuStrip
        list.ContextMenuStrip = menu
        If previousMenu IsNot Nothing Then
            previousMenu.Dispose()
        End If
        list.ContextMenuStrip.Show()
    End Sub

    Private Function buildContextMenu(listItem As ListViewItem) As ContextMenuStrip
        If listItem Is Nothing Then
            Throw New ArgumentNullException("listItem")
        End If

        Dim handler As DecoratedItemHandler(Of T) = getCurrentListItemHandler(listItem)

        Dim menu As ContextMenuStrip = New ContextMenuStrip
        menu.ShowImageMargin = False

        ' One menu entry is added per command of the row's handler; a handler with no commands
        ' yields an empty menu.
        For Each command As ListItemCommand(Of T) In handler.Commands
            appendCommandMenuItem(menu, command, listItem)
        Next

        Return menu
    End Function

    Private Shared Sub appendCommandMenuItem(menu As System.Windows.Forms.ContextMenuStrip, command As IListItemCommand, listItem As System.Windows.Forms.ListViewItem)
        If command Is Nothing Then
            Throw New ArgumentNullException("command")
        End If

        If listItem Is Nothing Then
            Throw New ArgumentNullException("listItem")
        End If

        Dim commandExecutor As ListItemContextMenuCommandExecutor = New ListItemContextMenuCommandExecutor(command, listItem)
        ' The executor is bound both as the click handler and as the item's Tag, tying it to the
        ' row it was built for.
        menu.Items.Add(command.Name, Nothing, AddressOf commandExecutor.ExecuteOnMenuClick).Tag = commandExecutor
    End Sub

    Private Shared Function getCurrentListItem(list As ListView) As ListViewItem
        If list Is Nothing Then
            Throw New ArgumentNullException("list")
        End If
        Dim listItem As ListViewItem = Nothing
        ' Exactly one selected row is required; zero or several throw UnexpectedValueException.
        If list.SelectedItems.Count = 1 Then
            listItem = list.SelectedItems(0)
        Else
            Throw New UnexpectedValueException(list.SelectedItems.Count, "list.SelectedItems.Count")
        End If
        Return listItem
    End Function

    Private Shared Function getCurrentListItemHandler(listItem As ListViewItem) As DecoratedItemHandler(Of T)
        If listItem Is Nothing Then
            Throw New ArgumentNullException("listItem")
        End If
        Dim tag As Object = listItem.Tag
        If tag Is Nothing Then
            Throw New UnexpectedValueException(tag, "listItem.Tag")
        End If
        ' DirectCast throws if the Tag holds another type; rows built by decorateListItem always
        ' store a DecoratedItemHandler.
        Dim currentHandler As DecoratedItemHandler(Of T) = DirectCast(tag, DecoratedItemHandler(Of T))
        Return currentHandler
    End Function

End Class
