''' <summary>
''' Abstract base for commands: subclasses supply Execute, and the base keeps a Name that starts
''' empty.
''' </summary>
Public MustInherit Class CommandBase

    Implements ICommand

    Private _name As String = String.Empty

    Public MustOverride Function Execute() As CommandResult Implements ICommandExecutor.Execute

    Public Property Name() As String Implements ICommand.Name
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as an empty string, so Name never returns Nothing; the named
            ' constructor also goes through this setter.
            If Not value Is Nothing Then
                _name = value
            Else
                _name = String.Empty
            End If
        End Set
    End Property

    Protected Sub New()
        _name = String.Empty
    End Sub

    Protected Sub New(ByVal name As String)
        Me.Name = name
    End Sub

End Class
