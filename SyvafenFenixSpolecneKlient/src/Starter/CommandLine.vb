Imports System.Collections.ObjectModel

Namespace Starter

    ''' <summary>
    ''' Argumenty procesu, jak je program předá po svém překódování (např. "-nppx…" na "-px…").
    ''' </summary>
    Public NotInheritable Class CommandLine
        Private Shared _Arguments As ReadOnlyCollection(Of String) = New ReadOnlyCollection(Of String)(New List(Of String))

        Public Shared Sub SetProcessArguments(ByVal arguments As ReadOnlyCollection(Of String))
            _Arguments = If(arguments, New ReadOnlyCollection(Of String)(New List(Of String)))
        End Sub

        Friend Shared ReadOnly Property Arguments As ReadOnlyCollection(Of String)
            Get
                Return _Arguments
            End Get
        End Property
    End Class

End Namespace
