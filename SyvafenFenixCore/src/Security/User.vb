' Holds a user in memory with a required principal name and an optional description, and can be
' mixed with other IUser types. Equality, ordering and hashing all compare PrincipalName
' case-insensitively under the current culture, through UserComparer. The operators are built from
' Equals and CompareTo, so users "jdoe" and "JDoe" are equal.
Namespace Security
    Public Class User
        Implements IUser

#Region "Public Properties"

        Private _principalName As String
        Public ReadOnly Property PrincipalName As String Implements IUser.PrincipalName
            Get
                Return _principalName
            End Get
        End Property

#End Region

        Private _description As String
        Public ReadOnly Property Description As String Implements IUser.Description
            Get
                Return _description
            End Get
        End Property

#Region "Operators"

        ''' <summary>
        ''' Nothing = Nothing is True; if only one side is Nothing, the other side's Equals returns
        ''' False.
        ''' </summary>
        Public Shared Operator =(ByVal obj1 As User, ByVal obj2 As User) As Boolean
            If obj1 IsNot Nothing Then
                Return obj1.Equals(obj2)
            ElseIf obj2 IsNot Nothing Then
                Return obj2.Equals(obj1)
            Else
                Return True
            End If
        End Operator

        Public Shared Operator <>(ByVal obj1 As User, ByVal obj2 As User) As Boolean
            Return Not (obj1 = obj2)
        End Operator

        ''' <summary>
        ''' With obj1 Nothing and obj2 set, obj2.CompareTo(Nothing) returns 1, so the result is
        ''' False.
        ''' </summary>
        Public Shared Operator >(ByVal obj1 As User, ByVal obj2 As User) As Boolean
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
        Public Shared Operator <(ByVal obj1 As User, ByVal obj2 As User) As Boolean
            Return Not (obj1 > obj2 Or obj1 = obj2)
        End Operator

#End Region

#Region "IComparable(Of IUser) and IComparable"

        Public Function CompareTo(ByVal other As IUser) As Integer Implements IComparable(Of IUser).CompareTo
            Dim comparer As UserComparer = New UserComparer()
            Return comparer.Compare(Me, other)
        End Function

        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Dim comparer As UserComparer = New UserComparer()
            Return comparer.Compare(Me, obj)
        End Function

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' PrincipalName is never Nothing or empty here because both constructors reject it. The
        ''' System prefix avoids the project's own StringComparer class. The case-insensitive hash
        ''' keeps equal users hashing alike.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return System.StringComparer.CurrentCultureIgnoreCase.GetHashCode(PrincipalName)
        End Function

        ''' <summary>
        ''' An argument that is not an IUser throws ArgumentTypeException naming that argument's own
        ''' type, instead of returning False.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj IsNot Nothing Then
                Dim searchUser As IUser = TryCast(obj, IUser)

                If searchUser IsNot Nothing Then
                    Return CompareTo(searchUser) = 0
                Else
                    Throw New ArgumentTypeException("obj", obj.GetType())
                End If
            Else
                Return False
            End If
        End Function

#End Region

#Region "Cunstructors"

        ''' <summary>
        ''' An empty principal name is rejected with ArgumentNullException, the same as Nothing.
        ''' </summary>
        Public Sub New(ByVal principalName As String, ByVal description As String)
            If String.IsNullOrEmpty(principalName) Then
                Throw New ArgumentNullException("principalName")
            End If

            Me._principalName = principalName
            Me._description = description
        End Sub

        ''' <summary>
        ''' Description stays Nothing with this constructor.
        ''' </summary>
        Public Sub New(ByVal principalName As String)
            If String.IsNullOrEmpty(principalName) Then
                Throw New ArgumentNullException("principalName")
            End If

            Me._principalName = principalName
        End Sub

#End Region
    End Class
End Namespace
