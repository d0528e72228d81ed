Imports System.Linq
Imports System.Windows.Forms
Imports Syvafen.Fenix.Core
Imports Syvafen.Fenix.Core.Security

' Does the legacy host's part for 046 (and 073): creates the user collection and the dialog facade by
' their ProgIds, hands over the application's users and its own persistor, and opens the dialog that
' compares them with a domain group (the directory of stubs/Ldap/start.sh). With --auto a timer plays
' the user: search groups "Fenix Users", compare, print both lists, close.
Module Program

    Private Class HostUser
        Implements IUser
        Private ReadOnly _name As String
        Public Sub New(name As String)
            _name = name
        End Sub
        Public ReadOnly Property PrincipalName As String Implements IUser.PrincipalName
            Get
                Return _name
            End Get
        End Property
        Public ReadOnly Property Description As String Implements IUser.Description
            Get
                Return "uživatel aplikace"
            End Get
        End Property
        ''' <summary>
        ''' Orders users by principal name alone, using ordinal comparison that ignores case.
        ''' "Admin" and "admin" compare as 0. Of the two users added in Main, "admin" sorts first
        ''' because 'a' comes before 'j'.
        ''' </summary>
        Public Function CompareTo(other As IUser) As Integer Implements IComparable(Of IUser).CompareTo
            Return String.Compare(_name, other.PrincipalName, StringComparison.OrdinalIgnoreCase)
        End Function
        ''' <summary>
        ''' The non-generic overload casts and delegates to the typed one. An object that is not an
        ''' IUser makes CType throw InvalidCastException. Nothing passes the cast but then fails on
        ''' other.PrincipalName.
        ''' </summary>
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            Return CompareTo(CType(obj, IUser))
        End Function
    End Class

    ''' <summary>
    ''' Writes each save or delete to the console and reports Success every time, so no change the
    ''' dialog asks for fails on the host's side.
    ''' </summary>
    Private Class HostPersistor
        Implements IUserPersistor
        Public Function Save(data As IUser) As CommandResult Implements IUserPersistor.Save
            Console.WriteLine("IUserPersistor.Save " & data.PrincipalName)
            Return New CommandResult(CommandResult.ExecutionResult.Success)
        End Function
        Public Function Delete(data As IUser) As CommandResult Implements IUserPersistor.Delete
            Console.WriteLine("IUserPersistor.Delete " & data.PrincipalName)
            Return New CommandResult(CommandResult.ExecutionResult.Success)
        End Function
    End Class

    ''' <summary>
    ''' Walks the control tree depth-first and lists a control before its descendants, with siblings
    ''' in Controls order. Index 0 in a result is therefore the first match in that order, which is
    ''' what the search-box lookup below depends on.
    ''' </summary>
    Private Function Find(Of T As Control)(parent As Control) As List(Of T)
        Dim result As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then result.Add(CType(c, T))
            result.AddRange(Find(Of T)(c))
        Next
        Return result
    End Function

    Function Main(args As String()) As Integer
        Dim users = CreateObject("Syvafen.Fenix.Core.Security.UserCollection")
        users.Add(New HostUser("jdvorakova"))
        users.Add(New HostUser("admin"))
        Console.WriteLine("UserCollection: " & users.Count & " users")

        ' The Windows Forms timer ticks on the UI thread, so it also fires inside the modal loop
        ' of ShowDialog. Each tick looks for the dialog by its title prefix and does nothing until
        ' the dialog is open.
        If args.Contains("--auto") Then
            Dim timer As New Timer With {.Interval = 500}
            AddHandler timer.Tick,
                Sub()
                    Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text.StartsWith("Porovnání"))
                    If dialog Is Nothing Then Return
                    ' The timer is stopped before the script acts, so a later tick cannot run the
                    ' clicks a second time.
                    timer.Stop()
                    Console.WriteLine("Dialog: " & dialog.Text)
                    Find(Of TextBox)(dialog)(0).Text = "Fenix Users"
                    ' First throws InvalidOperationException if no button has that exact caption.
                    ' Buttons are clicked in order: search for the typed group, then compare.
                    Find(Of Button)(dialog).First(Function(b) b.Text = "Vybrat").PerformClick()
                    Find(Of Button)(dialog).First(Function(b) b.Text = "Porovnat").PerformClick()
                    For Each list In Find(Of ListView)(dialog)
                        ' Prints one line per list view. Each item shows its text and the name of
                        ' its fore colour, which is how the comparison marks the users.
                        Console.WriteLine(String.Join(" | ", list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & " (" & i.ForeColor.Name & ")")))
                    Next
                    dialog.Close()
                End Sub
            timer.Start()
        End If

        ' The facade is created late-bound, like the collection. ShowDialog blocks until the
        ' dialog closes, and with --auto the timer handler closes it.
        Dim facade = CreateObject("Syvafen.Fenix.Core.Forms.UserAccountSynchronizerFacade")
        facade.ShowDialog(users, New HostPersistor())
        Console.WriteLine("ShowDialog returned")
        Return 0
    End Function
End Module
