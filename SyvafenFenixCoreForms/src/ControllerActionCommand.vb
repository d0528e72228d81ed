''' <summary>
''' Wraps a DifferenceViewController item action delegate, which must not be null, so that Execute
''' can later invoke it with the given list index passed straight through.
''' </summary>
Friend Class ControllerActionCommand(Of T)
    Private _controllerAction As DifferenceViewController(Of T).ItemAction

    Public Sub New(ByVal controllerAction As DifferenceViewController(Of T).ItemAction)
        If controllerAction Is Nothing Then
            Throw New ArgumentNullException("controllerAction")
        End If

        _controllerAction = controllerAction
    End Sub

    Public Sub Execute(ByVal listIndex As Integer)
        _controllerAction(listIndex)
    End Sub
End Class
