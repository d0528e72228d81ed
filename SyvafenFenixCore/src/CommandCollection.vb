''' <summary>
''' Ordered list of ICommand objects, adding nothing to Collection(Of T).
''' </summary>
Public Class CommandCollection

    Inherits ObjectModel.Collection(Of ICommand)

End Class
