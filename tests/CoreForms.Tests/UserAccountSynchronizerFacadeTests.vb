Imports System.Collections.Generic
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports Syvafen.Fenix.Core
Imports Syvafen.Fenix.Core.Forms
Imports Syvafen.Fenix.Core.Security
Imports Xunit

' The dialog runs against the directory of stubs/Ldap/start.sh; the user's clicks are played by a timer.
Public Class UserAccountSynchronizerFacadeTests

    ''' <summary>
    ''' Save records the name and always succeeds, while Delete always fails. Only Save is checked
    ''' below.
    ''' </summary>
    Private Class Persistor
        Implements IUserPersistor
        Public ReadOnly Saved As New List(Of String)
        Public Function Save(data As IUser) As CommandResult Implements IUserPersistor.Save
            Saved.Add(data.PrincipalName)
            Return New CommandResult(CommandResult.ExecutionResult.Success)
        End Function
        Public Function Delete(data As IUser) As CommandResult Implements IUserPersistor.Delete
            Return New CommandResult(CommandResult.ExecutionResult.Failure)
        End Function
    End Class

    ''' <summary>
    ''' Depth first: each control comes before its own children, in the order of the Controls
    ''' collections.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(parent As Control) As List(Of T)
        Dim result As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then result.Add(CType(c, T))
            result.AddRange(Find(Of T)(c))
        Next
        Return result
    End Function

    ''' <summary>
    ''' An empty row has empty text, so empty rows show up as nothing between the commas in the
    ''' assertions.
    ''' </summary>
    Private Shared Function Rows(list As ListView) As String
        Return String.Join(",", list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
    End Function

    <Fact>
    Public Sub ShowDialog_compares_group_members_with_app_users_and_adds_one()
        Dim appUsers As New UserCollection()
        appUsers.Add(New User("jdvorakova"))
        appUsers.Add(New User("admin"))
        Dim persistor As New Persistor()
        Dim domainRows As String = Nothing, fenixRows As String = Nothing, fenixAfter As String = Nothing, failure As Exception = Nothing

        ' A WinForms timer ticks on the UI thread while the modal loop of ShowDialog runs, which
        ' is how the handler can drive the dialog that is blocking the test.
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick,
            Sub()
                ' Until the dialog is open, the tick just returns and the timer tries again 300 ms
                ' later.
                Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text.StartsWith("Porovnání"))
                If dialog Is Nothing Then Return
                ' Stopped before the clicks so that no later tick runs them a second time while
                ' the dialog is still open.
                timer.Stop()
                Try
                    Dim buttons = Find(Of Button)(dialog)
                    ' The first text box found gets the group name before Vybrat and Porovnat are
                    ' clicked.
                    Find(Of TextBox)(dialog)(0).Text = "Fenix Users"
                    buttons.First(Function(b) b.Text = "Vybrat").PerformClick()
                    buttons.First(Function(b) b.Text = "Porovnat").PerformClick()
                    Dim lists = Find(Of ListView)(dialog)
                    ' In Find order the first list holds the application's users and the second
                    ' holds the group's members.
                    fenixRows = Rows(lists(0))
                    domainRows = Rows(lists(1))
                    ' right click on the domain user missing in Fenix, then the menu's command
                    Dim row = lists(1).Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "knovotny")
                    row.Selected = True
                    ' OnMouseUp is protected, so it is called by reflection to give the list the
                    ' same right-button mouse-up a real click would raise, with the row already
                    ' selected.
                    GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lists(1), {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
                    lists(1).ContextMenuStrip.Items(0).PerformClick()
                    ' Closing the menu keeps it from staying open on screen after its command has
                    ' been clicked.
                    lists(1).ContextMenuStrip.Close()
                    fenixAfter = Rows(lists(0))
                Catch ex As Exception
                    ' The exception is kept so the dialog still gets closed and ShowDialog
                    ' returns, and the test then fails with it as the inner cause.
                    failure = ex
                End Try
                dialog.Close()
            End Sub
        timer.Start()

        ' This call blocks until the timer handler closes the dialog.
        Call New UserAccountSynchronizerFacade().ShowDialog(appUsers, persistor)

        If failure IsNot Nothing Then Throw New Exception("in dialog", failure)
        ' rows line up: app user admin is to delete, knovotny and psvoboda to add
        Assert.Equal(",jdvorakova,knovotny,psvoboda", domainRows)
        ' The rows line up side by side: the application side has two empty rows opposite the two
        ' group members it lacks, and the domain side has one empty row opposite the
        ' application-only user.
        Assert.Equal("admin,jdvorakova,,", fenixRows)
        ' Only the row chosen through the menu was passed to the persistor's Save.
        Assert.Equal({"knovotny"}, persistor.Saved)
        ' The added user fills the application-side gap beside its row, and the last row stays
        ' empty.
        Assert.Equal("admin,jdvorakova,knovotny,", fenixAfter)
    End Sub
End Class
