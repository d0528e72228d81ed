' Serves as the base for classes that convert a directory SearchResult into an object, and
' provides a shared helper that reads one attribute as a string. GetFirstItem looks up the
' attribute's value collection, takes its first value and converts it with ToString. It returns an
' empty string when the properties, the attribute or its first value is missing.
Imports System.DirectoryServices

Namespace DirectoryServices

Friend MustInherit Class SearchResultProcessorBase

    Public MustOverride Function ProcessSearchResult(ByVal value As SearchResult) As Object

    Protected Sub New()

    End Sub

    Protected Shared Function GetFirstItem(ByVal value As SearchResult, ByVal name As String) As String

        If value Is Nothing Then Throw New ArgumentNullException("value")
        If name Is Nothing Then Throw New ArgumentNullException("name")

        Dim result As String = String.Empty
        Dim objectValue As Object = getFirstValue(getPropertyValues(name, value.Properties))
        If Not objectValue Is Nothing Then
            result = objectValue.ToString
        End If
        Return result

    End Function

    Private Shared Function getPropertyValues(ByVal name As String, ByVal properties As ResultPropertyCollection) As ResultPropertyValueCollection

        ' An empty name is also rejected here with ArgumentNullException, while GetFirstItem
        ' itself checks only for Nothing.
        If String.IsNullOrEmpty(name) Then
            Throw New ArgumentNullException("name")
        End If

        Dim result As ResultPropertyValueCollection = Nothing

        If Not properties Is Nothing Then
            result = properties(name)
        End If

        Return result

    End Function

    Private Shared Function getFirstValue(ByVal values As ResultPropertyValueCollection) As Object
        Dim result As Object = Nothing
        ' Only the first value of a multi-valued attribute is used; the rest are ignored.
        If Not values Is Nothing AndAlso values.Count > 0 AndAlso Not values(0) Is Nothing Then
            result = values(0)
        End If
        Return result
    End Function

End Class

End Namespace
