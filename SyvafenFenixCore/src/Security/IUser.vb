' COM-visible user contract: a PrincipalName, a Description, and comparability so users can be
' sorted.
Imports System.Runtime.InteropServices

Namespace Security
    <ComVisible(True)> _
    <InterfaceType(ComInterfaceType.InterfaceIsDual)> _
    Public Interface IUser
        Inherits IComparable(Of IUser), IComparable

        ReadOnly Property PrincipalName() As String
        ReadOnly Property Description As String
    End Interface
End Namespace
