''' <summary>
''' Supplies fixed text colors per difference status: blue for added, red for deleted, black for
''' unchanged and transparent for empty space. The private constructor prevents creating instances.
''' </summary>
Public NotInheritable Class DifferenceStatusForeColor
    Private Sub New()
    End Sub

    Public Shared ReadOnly Property AddDestination() As Color
        Get
            Return Color.Blue
        End Get
    End Property
    Public Shared ReadOnly Property DeleteDestination() As Color
        Get
            Return Color.Red
        End Get
    End Property
    Public Shared ReadOnly Property EmptySpace() As Color
        Get
            Return Color.Transparent
        End Get
    End Property
    Public Shared ReadOnly Property NoChange() As Color
        Get
            Return Color.Black
        End Get
    End Property
End Class
