' Turns a directory SearchResult into a GroupElement when its objectClass values include group. It
' returns Nothing for null input or for any other object class.
Imports System.DirectoryServices

Namespace DirectoryServices

Friend Class GroupSearchResultProcessor

    Inherits SearchResultProcessorBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Function ProcessSearchResult(ByVal value As SearchResult) As Object
        Dim result As GroupElement = Nothing
        If Not value Is Nothing Then
            ' Each attribute is read through GetFirstItem, so a missing attribute becomes an empty
            ' string.
            If value.Properties("objectClass").Contains("group") Then
                result = New GroupElement( _
                                 GetFirstItem(value, "distinguishedName"), _
                                 GetFirstItem(value, "displayName"), _
                                 GetFirstItem(value, "name"), _
                                 GetFirstItem(value, "description"))
            End If
        End If
        Return result
    End Function

End Class

End Namespace
