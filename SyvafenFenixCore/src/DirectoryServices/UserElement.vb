' Represents a directory user built from a search result and exposes it through IUser, so it can
' be mixed with other user types. Its identity is PrincipalName, which holds the sAMAccountName.
' Equality, ordering and hashing all compare that name case-insensitively under the current
' culture. As a result, a UserElement and a User with the same account name are equal. The
' operators are built from Equals and CompareTo.
Imports Syvafen.Fenix.Core.Security

Namespace DirectoryServices
    Public Class UserElement
        Inherits DirectoryElement
        Implements IUser

        Private _userPrincipalName As String
        Private _samAccountName As String

        ''' <summary>
        ''' Keeps the userPrincipalName attribute; it plays no part in comparison.
        ''' </summary>
        Public ReadOnly Property UserDirectoryPrincipalName As String
            Get
                Return _userPrincipalName
            End Get
        End Property

        Public ReadOnly Property Description As String Implements IUser.Description
            Get
                Return DisplayName
            End Get
        End Property

        Public ReadOnly Property PrincipalName As String Implements IUser.PrincipalName
            Get
                Return _samAccountName
            End Get
        End Property

        ''' <summary>
        ''' Two Nothing operands are equal; when only one is Nothing, Equals on the other returns
        ''' False.
        ''' </summary>
        Public Shared Operator =(ByVal obj1 As UserElement, ByVal obj2 As UserElement) As Boolean
            If obj1 IsNot Nothing Then
                Return obj1.Equals(obj2)
            ElseIf obj2 IsNot Nothing Then
                Return obj2.Equals(obj1)
            Else
                Return True
            End If
        End Operator

        Public Shared Operator <>(ByVal obj1 As UserElement, ByVal obj2 As UserElement) As Boolean
            Return Not (obj1 = obj2)
        End Operator

        ''' <summary>
        ''' When only obj2 is set, obj2.CompareTo(Nothing) gives 1, so Nothing is never greater than
        ''' a user.
        ''' </summary>
        Public Shared Operator >(ByVal obj1 As UserElement, ByVal obj2 As UserElement) As Boolean
            If obj1 IsNot Nothing Then
                Return obj1.CompareTo(obj2) > 0
            ElseIf obj2 IsNot Nothing Then
                Return obj2.CompareTo(obj1) < 0
            Else
                Return False
            End If
        End Operator

        ''' <summary>
        ''' Less-than is whatever is neither greater nor equal; when both operands are Nothing the
        ''' result is False.
        ''' </summary>
        Public Shared Operator <(ByVal obj1 As UserElement, ByVal obj2 As UserElement) As Boolean
            Return Not (obj1 > obj2 Or obj1 = obj2)
        End Operator

        Public Function CompareTo(ByVal other As IUser) As Integer Implements IComparable(Of IUser).CompareTo
            Dim comparer As UserComparer = New UserComparer()
            Return comparer.Compare(Me, other)
        End Function

        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Dim comparer As UserComparer = New UserComparer()
            Return comparer.Compare(Me, obj)
        End Function

        ''' <summary>
        ''' Any argument that is not an IUser throws ArgumentTypeException instead of returning
        ''' False; comparing with a String, for example, throws.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj IsNot Nothing Then
                Dim searchUser As IUser = TryCast(obj, IUser)

                If searchUser IsNot Nothing Then
                    Return CompareTo(searchUser) = 0
                Else
                    Throw New ArgumentTypeException("obj", Me.GetType())
                End If
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Uses the same case-insensitive culture rules as UserComparer, so "JDoe" and "jdoe" hash
        ''' alike, which keeps the hash consistent with Equals. The System prefix is needed because
        ''' the project declares its own StringComparer class.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            If PrincipalName Is Nothing Then
                Return 0
            End If
            Return System.StringComparer.CurrentCultureIgnoreCase.GetHashCode(PrincipalName)
        End Function

        Friend Sub New(ByVal distinguishedName As String, ByVal displayName As String, ByVal name As String,
                       ByVal userPrincipalName As String, ByVal samAccountName As String)
            MyBase.New(distinguishedName, displayName, name)

            _userPrincipalName = userPrincipalName
            _samAccountName = samAccountName
        End Sub
    End Class
End Namespace
