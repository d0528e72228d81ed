Imports System.Collections.Generic
Imports Syvafen.Fenix.Core
Imports Syvafen.Fenix.Core.DirectoryServices
Imports Syvafen.Fenix.Core.Security
Imports Xunit

Public Class CoreTests

    ''' <summary>
    ''' Records the principal names it is handed. Save always succeeds and Delete always fails, so
    ''' any chain containing a delete reports a failure.
    ''' </summary>
    Private Class Persistor
        Implements IUserPersistor
        Public ReadOnly Saved As New List(Of String)
        Public ReadOnly Deleted As New List(Of String)
        Public Function Save(data As IUser) As CommandResult Implements IUserPersistor.Save
            Saved.Add(data.PrincipalName)
            Return New CommandResult(CommandResult.ExecutionResult.Success, "uloženo")
        End Function
        Public Function Delete(data As IUser) As CommandResult Implements IUserPersistor.Delete
            Deleted.Add(data.PrincipalName)
            Return New CommandResult(CommandResult.ExecutionResult.Failure, "nelze")
        End Function
    End Class

    ''' <summary>
    ''' Builds a collection holding one User per name, in the order the names are given.
    ''' </summary>
    Private Shared Function Users(ParamArray names As String()) As UserCollection
        Dim result As New UserCollection()
        For Each n In names
            result.Add(New User(n))
        Next
        Return result
    End Function

    <Fact>
    Public Sub CommandChain_runs_both_user_commands_and_failure_wins()
        Dim p As New Persistor()
        ' The add command runs first and the delete second, and both use the same persistor, so
        ' its two lists show that each command ran.
        Dim chain As New CommandChain(New AddFenixUserCommand(New User("novak"), p), New DeleteFenixUserCommand(New User("stary"), p))

        Dim result = chain.Execute()

        ' The delete's failure decides the chain's result even though the add succeeded, while the
        ' chain takes its name from the add command.
        Assert.Equal(CommandResult.ExecutionResult.Failure, result.Result)
        Assert.Equal("Přidat uživatele Fenix", chain.Name)
        Assert.Equal({"novak"}, p.Saved)
        Assert.Equal({"stary"}, p.Deleted)
    End Sub

    <Fact>
    Public Sub SearchDifferences_marks_users_to_add_and_delete()
        ' Worked through on sorted names: the destination's extra name gives DeleteDestination,
        ' the name shared by both sides gives NoChange even though its case differs, the source's
        ' missing name gives AddDestination, and the last shared name gives NoChange.
        Dim spans = UserAccountSynchronizer.SearchDifferences(Users("psvoboda", "JDVORAKOVA", "knovotny"), Users("jdvorakova", "admin", "psvoboda"))

        Dim statuses As New List(Of String)
        For Each s As DifferenceSpan In spans
            statuses.Add(s.Status.ToString() & ":" & s.Length)
        Next
        Assert.Equal({"DeleteDestination:1", "NoChange:1", "AddDestination:1", "NoChange:1"}, statuses)
    End Sub

    <Fact>
    Public Sub Directory_lists_groups_by_mask_and_their_direct_members()
        ' The mask matches two group names in the directory.
        Dim groups = DirectoryServicesUsersProvider.SearchGroupNames("*fenix*")
        Assert.Equal(2, groups.Count)
        Assert.Contains("Fenix Users", groups.Cast(Of String)())

        Dim members = DirectoryServicesUsersProvider.SearchUsers("Fenix Admins")
        Assert.Equal(1, members.Count)
        Assert.Equal("psvoboda", members(0).PrincipalName)
        ' An unknown group gives Nothing, not an empty collection.
        Assert.Null(DirectoryServicesUsersProvider.SearchUsers("Neexistuje"))
    End Sub
End Class
