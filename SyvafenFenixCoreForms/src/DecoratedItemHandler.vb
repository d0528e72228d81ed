''' <summary>
''' Wraps an IDifferenceViewItemHandler, forwarding item, text, subitem text and commands unchanged,
''' and adds display colors and a font. The public constructor picks colors from the status:
''' AddDestination gives blue text and DeleteDestination red, both on light steel blue, while
''' NoChange gives black on white, and any other status throws UnexpectedValueException. The font is
''' the system default font with an unset style, which is FontStyle.Regular, whatever the status.
''' Empty lazily creates one shared instance around EmptyDifferenceViewItemHandler with transparent
''' text color. Because nothing sets its back color or font, BackColor is Color.Empty and Font is
''' Nothing.
''' </summary>
Friend Class DecoratedItemHandler(Of T)
    Implements IDifferenceViewItemHandler(Of T)

    Public ReadOnly Property ItemHandler() As IDifferenceViewItemHandler(Of T)
        Get
            Return _itemHandler
        End Get
    End Property

    Public ReadOnly Property ForeColor() As Color
        Get
            Return _foreColor
        End Get
    End Property

    Public ReadOnly Property BackColor() As Color
        Get
            Return _backColor
        End Get
    End Property

    Private _itemHandler As IDifferenceViewItemHandler(Of T)
    Private _foreColor As Color
    Private _backColor As Color
    Private _font As Font

    Public ReadOnly Property Font() As Font
        Get
            Return _font
        End Get
    End Property

    Private Sub setColors(ByVal status As DifferenceSpanStatus)
        Dim addedBackColor As Color = Color.LightSteelBlue
        Dim unchangedBackColor As Color = Color.White


        Select Case status
            Case DifferenceSpanStatus.AddDestination
                _foreColor = DifferenceStatusForeColor.AddDestination
                _backColor = addedBackColor

            Case DifferenceSpanStatus.DeleteDestination
                _foreColor = DifferenceStatusForeColor.DeleteDestination
                _backColor = addedBackColor

            Case DifferenceSpanStatus.NoChange
                _foreColor = DifferenceStatusForeColor.NoChange
                _backColor = unchangedBackColor

            Case Else
                Throw New UnexpectedValueException(status, "status")
        End Select
    End Sub

    Private Function buildItemFont(ByVal status As DifferenceSpanStatus) As System.Drawing.Font
        Dim itemFont As System.Drawing.Font
        Dim itemStyle As FontStyle
        itemFont = New System.Drawing.Font(SystemFonts.DefaultFont, itemStyle)

        Return itemFont
    End Function

    Public Function BuildItemText() As String Implements IDifferenceViewItemHandler(Of T).BuildItemText
        Return _itemHandler.BuildItemText()
    End Function

    Public Function BuildSubitemColumnText(ByVal subItemColumnIndex As Integer) As String Implements IDifferenceViewItemHandler(Of T).BuildSubitemColumnText
        Return _itemHandler.BuildSubitemColumnText(subItemColumnIndex)
    End Function

    Public ReadOnly Property Commands() As ListItemCommandCollection Implements IDifferenceViewItemHandler(Of T).Commands
        Get
            Return _itemHandler.Commands
        End Get
    End Property

    Public Sub New(ByVal itemHandler As IDifferenceViewItemHandler(Of T), ByVal status As DifferenceSpanStatus)
        If itemHandler Is Nothing Then
            Throw New ArgumentNullException("itemHandler")
        End If
        _itemHandler = itemHandler
        setColors(status)
        _font = buildItemFont(status)
    End Sub

    Private Sub New(ByVal itemHandler As IDifferenceViewItemHandler(Of T), ByVal foreColor As Color)
        If itemHandler Is Nothing Then
            Throw New ArgumentNullException("itemHandler")
        End If
        _itemHandler = itemHandler
        _foreColor = foreColor
    End Sub

    Private Sub New(ByVal itemHandler As IDifferenceViewItemHandler(Of T))
        Me.New(itemHandler, DifferenceStatusForeColor.EmptySpace)
    End Sub

    Public ReadOnly Property Item() As T Implements IDifferenceViewItemHandler(Of T).Item
        Get
            Return _itemHandler.Item
        End Get
    End Property

    Private Shared _empty As DecoratedItemHandler(Of T)
    Public Shared ReadOnly Property Empty() As DecoratedItemHandler(Of T)
        Get
            If _empty Is Nothing Then
                _empty = New DecoratedItemHandler(Of T)(New EmptyDifferenceViewItemHandler(Of T))
            End If
            Return _empty
        End Get
    End Property
End Class
