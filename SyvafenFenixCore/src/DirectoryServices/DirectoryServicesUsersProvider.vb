' Looks up groups and their member users in the directory through System.DirectoryServices. Each
' search builds an LDAP filter from escaped input and passes it, with a result processor, to
' processSearchResults. That method runs the search, keeps every non-Nothing object the processor
' returns, and sorts what it kept. SearchUsers chains two searches: it finds the group by CN, then
' uses the group's distinguished name in a memberOf filter for users.
Imports System.Collections.Specialized
Imports Syvafen.Fenix.Core.Security

Namespace DirectoryServices

    Public NotInheritable Class DirectoryServicesUsersProvider

        ''' <summary>
        ''' "*" is left unescaped so it works as a wildcard; for example, the mask "Sales*" matches
        ''' each group whose CN starts with Sales. Entries that are not strings are skipped.
        ''' </summary>
        Public Shared Function SearchGroupNames(ByVal groupNameMask As String) As StringCollection
            Dim result As StringCollection = New StringCollection()
            Dim groupResultWorker As SearchResultProcessorBase = New GroupNameSearchResultProcessor()
            Dim data As ArrayList = processSearchResults("(&(objectClass=Group)(CN=" & escapeFilterMask(groupNameMask) & "))", groupResultWorker)

            For Each groupName As Object In data
                If groupName IsNot Nothing AndAlso TypeOf groupName Is String Then
                    result.Add(CType(groupName, String))
                End If
            Next

            Return result
        End Function

        ''' <summary>
        ''' Returns Nothing when the name is empty or no group matches, and an empty collection when
        ''' the group exists but has no user members.
        ''' </summary>
        Public Shared Function SearchUsers(ByVal groupName As String) As UserCollection
            Return getUsersFromGroup(getGroup(groupName))
        End Function

        Private Shared Function getGroup(ByVal groupName As String) As GroupElement
            If String.IsNullOrEmpty(groupName) Then
                Return Nothing
            End If

            Dim result As GroupElement = Nothing
            Dim directoryFilter As String = "(&(objectClass=Group)(CN=" & escapeFilterValue(groupName) & "))"
            Dim groupResultWorker As SearchResultProcessorBase = New GroupSearchResultProcessor()

            Dim resultData As ArrayList = processSearchResults(directoryFilter, groupResultWorker)

            ' If several groups share the CN, only the first result is used.
            If resultData IsNot Nothing AndAlso resultData.Count > 0 Then
                result = TryCast(resultData.Item(0), GroupElement)
            End If

            Return result
        End Function

        Private Shared Function getUsersFromGroup(ByVal group As GroupElement) As UserCollection
            Dim result As UserCollection = Nothing

            If group IsNot Nothing Then
                ' The distinguished name is escaped as well, because parentheses or backslashes in
                ' it would otherwise break the filter.
                Dim directoryFilter As String = "(memberOf=" & escapeFilterValue(group.DistinguishedName) & ")"
                Dim userResultWorker As SearchResultProcessorBase = New UserSearchResultProcessor()
                Dim data As ArrayList = processSearchResults(directoryFilter, userResultWorker)

                result = New UserCollection()

                For Each user As UserElement In data
                    result.Add(user)
                Next
            End If

            Return result
        End Function

        ''' <summary>
        ''' Escapes the LDAP filter special characters so the value matches literally. The backslash
        ''' is replaced first; otherwise the backslashes added by the later replacements would be
        ''' escaped again. Example: "R&amp;D (old)" becomes "R&amp;D \28old\29".
        ''' </summary>
        Private Shared Function escapeFilterValue(ByVal value As String) As String
            If value Is Nothing Then
                Return Nothing
            End If

            Return value.Replace("\", "\5c").Replace("*", "\2a").Replace("(", "\28").Replace(")", "\29").Replace(vbNullChar, "\00")
        End Function

        ''' <summary>
        ''' Same as escapeFilterValue, but "*" is kept so callers can pass wildcards.
        ''' </summary>
        Private Shared Function escapeFilterMask(ByVal mask As String) As String
            If mask Is Nothing Then
                Return Nothing
            End If

            Return mask.Replace("\", "\5c").Replace("(", "\28").Replace(")", "\29").Replace(vbNullChar, "\00")
        End Function

        Private Shared Function processSearchResults(ByVal directoryFilter As String, ByVal worker As SearchResultProcessorBase) As ArrayList
            If String.IsNullOrEmpty(directoryFilter) Then
                Throw New ArgumentNullException("directoryFilter")
            End If

            If worker Is Nothing Then
                Throw New ArgumentNullException("worker")
            End If

            Dim result As ArrayList = New ArrayList()
            Using searcher As System.DirectoryServices.DirectorySearcher = New System.DirectoryServices.DirectorySearcher()
                ' With no configured root, the searcher keeps its default search root.
                If My.MySettings.Default.DirectoryRoot <> "" Then searcher.SearchRoot = New System.DirectoryServices.DirectoryEntry(My.MySettings.Default.DirectoryRoot)
                searcher.Filter = directoryFilter
                Using searchResults As System.DirectoryServices.SearchResultCollection = searcher.FindAll()

                    For Each searchResult As System.DirectoryServices.SearchResult In searchResults
                        Dim canBeAdded As Object = worker.ProcessSearchResult(searchResult)

                        If canBeAdded IsNot Nothing Then
                            result.Add(canBeAdded)
                        End If
                    Next
                End Using

            End Using
            ' Sorting needs the collected items to be mutually comparable: strings for group
            ' names, and users ordered through their CompareTo.
            result.Sort()

            Return result
        End Function

        Private Sub New()
            MyBase.New()
        End Sub

    End Class
End Namespace
