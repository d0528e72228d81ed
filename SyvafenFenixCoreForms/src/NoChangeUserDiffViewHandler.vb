' Handler for unchanged users: it validates through the base and adds no commands.
Imports Syvafen.Fenix.Core.Security

Public Class NoChangeUserDiffViewHandler
    Inherits UserDiffViewItemHandlerBase

    Public Sub New(ByVal item As IUser, ByVal userPersistor As IUserPersistor)
        MyBase.New(item, userPersistor)
    End Sub

End Class
