' Result processor that builds a UserElement from a directory entry of class user, reading its
' distinguished, display, principal and account names. Any other entry yields Nothing, which the
' caller drops.
Namespace DirectoryServices
    Friend Class UserSearchResultProcessor
        Inherits SearchResultProcessorBase

        Public Overrides Function ProcessSearchResult(ByVal value As System.DirectoryServices.SearchResult) As Object
            Dim result As UserElement = Nothing

            If value IsNot Nothing AndAlso
                value.Properties("objectClass").Contains("user") Then

                ' Computer accounts also carry the user object class, so they are excluded here.
                If Not value.Properties("objectClass").Contains("computer") Then
                    Dim distinguishedName As String = GetFirstItem(value, "distinguishedName")
                    Dim displayName As String = GetFirstItem(value, "displayName")
                    Dim name As String = GetFirstItem(value, "name")
                    Dim userPrincipalname As String = GetFirstItem(value, "userPrincipalName")
                    Dim samAccountName As String = GetFirstItem(value, "sAMAccountName")
                    result = New UserElement(distinguishedName, displayName, name, userPrincipalname, samAccountName)
                End If
            End If

            Return result
        End Function
    End Class
End Namespace
