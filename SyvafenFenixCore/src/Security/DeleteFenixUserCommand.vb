' Command that removes a user by passing it to the persistor's Delete and returning that
' CommandResult; its name comes from resources.
#Region "Imports"

#End Region

Namespace Security
    Public Class DeleteFenixUserCommand
        Inherits FenixUserCommandBase

#Region "ICommand implementation"

        Public Overrides Function Execute() As CommandResult
            Return Executor.Delete(Data)
        End Function

#End Region

#Region "Public Constructors"

        Public Sub New(ByVal data As IUser, ByVal executor As IUserPersistor)
            MyBase.New(My.Resources.DeleteFenixUserCommandName, data, executor)
        End Sub

#End Region
    End Class
End Namespace
