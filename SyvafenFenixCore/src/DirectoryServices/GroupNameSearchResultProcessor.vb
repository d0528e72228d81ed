' Result processor that turns a directory entry of class group into its name; any other entry
' yields Nothing, which the caller discards.
Namespace DirectoryServices
    Friend Class GroupNameSearchResultProcessor
        Inherits SearchResultProcessorBase

        Public Overrides Function ProcessSearchResult(ByVal value As System.DirectoryServices.SearchResult) As Object
            Dim result As String = Nothing

            If value IsNot Nothing AndAlso
                value.Properties("objectClass").Contains("group") Then

                result = GetFirstItem(value, "name")
            End If

            Return result
        End Function
    End Class
End Namespace
