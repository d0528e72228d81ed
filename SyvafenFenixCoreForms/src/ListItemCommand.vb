' Wraps a user ICommand together with a controller action on a list row, so that one menu click
' runs both in order. Execute first asks the optional confirmation dialog; a refusal returns a
' Canceled result without running anything. Otherwise the user command runs, a Nothing result
' throws, and the controller action receives the list index only when the result is Success.
' ListItemCommandCollection is a plain Collection of IListItemCommand.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Globalization
''' <summary>
''' Představuje příkaz, který se vztahuje k položce druuhého listu v dialogu <see cref="DifferenceViewController(Of T)"/>.
''' Tento příkaz se vykoná primárně pro první list a po jeho provednní i pro list druhý, a to jen v případě že není
''' odpověď na dialog záporná.
''' </summary>
Friend Class ListItemCommand(Of T)
    Implements IListItemCommand

    Private _itemCommand As ICommand
    Private _listItemCommand As ControllerActionCommand(Of T)
    ''' <summary>
    ''' This field is optional: Nothing means Execute proceeds without asking.
    ''' </summary>
    Private _confirmation As ConfirmationMessageBox

    Private _name As String = String.Empty
    ''' <summary>
    ''' Uživatelským jménem příkazu.
    ''' </summary>
    Public ReadOnly Property Name As String Implements IListItemCommand.Name
        Get
            Return _name
        End Get
    End Property

    Public Sub New(itemCommand As ICommand, listItemCommand As ControllerActionCommand(Of T))
        If itemCommand Is Nothing Then
            Throw New ArgumentNullException("itemCommand")
        End If
        _itemCommand = itemCommand
        ' The name is copied once here, so later changes to the wrapped command's Name are not
        ' seen.
        _name = itemCommand.Name

        If listItemCommand Is Nothing Then
            Throw New ArgumentNullException("listItemCommand")
        End If

        _listItemCommand = listItemCommand
    End Sub


    Public Sub New(itemCommand As ICommand, listItemCommand As ControllerActionCommand(Of T),
                   confirmationDialog As ConfirmationMessageBox)
        If itemCommand Is Nothing Then
            Throw New ArgumentNullException("itemCommand")
        End If
        _itemCommand = itemCommand
        _name = itemCommand.Name

        If listItemCommand Is Nothing Then
            Throw New ArgumentNullException("listItemCommand")
        End If

        _listItemCommand = listItemCommand
        ' Unlike the other two arguments, the confirmation dialog may be Nothing.
        _confirmation = confirmationDialog
    End Sub

    Public Function CanExecuteDialogConfirmed() As Boolean Implements IListItemCommand.CanExecuteDialogConfirmed
        Dim canExecute As Boolean = True
        If _confirmation IsNot Nothing Then
            ' A False answer makes Execute return Canceled without running either command.
            canExecute = _confirmation.Confirmed()
        End If

        Return canExecute
    End Function


    Public Function Execute(listIndex As Integer) As CommandResult Implements IListItemCommand.Execute
        Dim result As CommandResult

        If CanExecuteDialogConfirmed() Then
            result = _itemCommand.Execute()
            If result Is Nothing Then
                ' A Nothing result breaks the ICommand contract and throws
                ' InvalidOperationException with a message formatted from resources.
                Throw New InvalidOperationException(String.Format(CultureInfo.CurrentCulture, My.Resources.ReturnValueOfMethodIsNull, "Execute", "_itemCommand", "ICommand"))
            End If

            If result.Result = CommandResult.ExecutionResult.Success Then
                ' The controller action runs only on Success; any other result is returned
                ' unchanged and the lists are left untouched.
                _listItemCommand.Execute(listIndex)
            End If
        Else
            result = New CommandResult(CommandResult.ExecutionResult.Canceled)
        End If

        Return result
    End Function

End Class

''' <summary>
''' Kolekce jednotek implementující <see cref="IListItemCommand"/>.
''' </summary>
Public Class ListItemCommandCollection
    Inherits Collections.ObjectModel.Collection(Of IListItemCommand)

End Class
