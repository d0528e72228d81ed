''' <summary>
''' Holds shared constants; conNezadaneId is fixed at -1.
''' </summary>
Friend NotInheritable Class Constants
    Friend Const conNezadaneId As Integer = -1
End Class
