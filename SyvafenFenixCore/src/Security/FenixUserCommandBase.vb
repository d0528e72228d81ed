' Shared base for the user commands. It stores the user to act on and the persistor that does the
' work, so each subclass only chooses which persistor call Execute makes.
#Region "Imports"

#End Region

Namespace Security
    Public MustInherit Class FenixUserCommandBase
        Inherits CommandBase

#Region "Public properties"

        Private _data As IUser
        Protected Friend ReadOnly Property Data As IUser
            Get
                Return _data
            End Get
        End Property

        Private _executor As IUserPersistor
        Protected Friend ReadOnly Property Executor As IUserPersistor
            Get
                Return _executor
            End Get
        End Property

#End Region

#Region "Cunstructors"

        ''' <summary>
        ''' Both data and executor are required; the name reaches CommandBase before these checks
        ''' run.
        ''' </summary>
        Protected Sub New(ByVal name As String, ByVal data As IUser, ByVal executor As IUserPersistor)
            MyBase.New(name)

            If data Is Nothing Then
                Throw New ArgumentNullException("data")
            Else
                Me._data = data
            End If

            If executor Is Nothing Then
                Throw New ArgumentNullException("executor")
            Else
                Me._executor = executor
            End If
        End Sub

#End Region
    End Class
End Namespace
