' Orders users by PrincipalName with a case-insensitive comparison under the current culture,
' placing Nothing before any user. The non-generic overload checks that both arguments are IUser
' or Nothing and then defers to the generic overload, so both overloads share the same rules.
Namespace Security
    Public Class UserComparer
        Implements IComparer(Of IUser), System.Collections.IComparer

        ''' <summary>
        ''' Examples: (Nothing, jdoe) gives -1, (Nothing, Nothing) gives 0, and ("JDoe", "jdoe")
        ''' gives 0.
        ''' </summary>
        Public Function Compare(ByVal x As IUser, ByVal y As IUser) As Integer Implements System.Collections.Generic.IComparer(Of IUser).Compare
            If x Is Nothing Then
                If y IsNot Nothing Then
                    Return -1
                Else
                    Return 0
                End If
            Else
                If y Is Nothing Then
                    Return 1
                Else
                    Return String.Compare(x.PrincipalName, y.PrincipalName, StringComparison.CurrentCultureIgnoreCase)
                End If
            End If
        End Function

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            If Not isIUser(x) Then
                Throw getArgumentIsNotIUserException("x")
            End If

            If Not isIUser(y) Then
                Throw getArgumentIsNotIUserException("y")
            End If

            Dim first As IUser = DirectCast(x, IUser)
            Dim second As IUser = DirectCast(y, IUser)

            Return Compare(first, second)
        End Function

        ''' <summary>
        ''' The exception names the argument and the IUser type it was expected to have.
        ''' </summary>
        Private Shared Function getArgumentIsNotIUserException(ByVal argumentName As String) As ArgumentTypeException
            Dim exep As Syvafen.Fenix.Core.ArgumentTypeException = _
                New Syvafen.Fenix.Core.ArgumentTypeException(argumentName, GetType(IUser))

            Return exep
        End Function

        ''' <summary>
        ''' Nothing counts as valid so it can reach the generic overload, which ranks it first.
        ''' </summary>
        Private Shared Function isIUser(ByVal value As Object) As Boolean
            If value Is Nothing Then
                Return True
            Else
                Return TypeOf value Is IUser
            End If
        End Function
    End Class
End Namespace
