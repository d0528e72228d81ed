Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms
Imports Syvafen.Fenix.SSL.eObec
Imports Syvafen.Fenix.SSLkonfig
Imports Xunit

' The configuration tool's start form with its settings in the registry, the four records-service
' stand-ins, and the Fenix users the form's test buttons sign in as ("fenix", "testuser").
Public Class KonfigFixture
    Implements IDisposable

    ''' <summary>
    ''' Assigned in the constructor, not inline, because PrepareServerCertificate(8294) has to run
    ''' before this server starts. VB runs field initializers before the constructor body, so the
    ''' Ginis, Athena and Ezop servers below are already listening by then.
    ''' </summary>
    Public ReadOnly EObec As EObecService.EObecServer
    ''' <summary>
    ''' Each service listens on its own port, and the tests type the same ports into the form's URL
    ''' boxes. The credentials given here are the ones the tests enter or store for that service;
    ''' for example, VyplnEzop uses the Ezop values with port 8298.
    ''' </summary>
    Public ReadOnly Ginis As GinisService.GinisServer = GinisService.GinisServer.Start(8296, "FENIX\fenix", "tajne")
    Public ReadOnly Athena As AthenaService.AthenaServer = AthenaService.AthenaServer.Start(8297, "tester", "heslo1")
    Public ReadOnly Ezop As EzopService.EzopServer = EzopService.EzopServer.Start(8298, "financni1", "tajne", "Fenix1", "FIN")
    Public ReadOnly Cert As X509Certificate2

    ''' <summary>
    ''' Steps that need the database or the certificate store run here, in order: the eObec server,
    ''' certificate acceptance, the test certificate, the two users, and then the registry settings
    ''' that the form's Load reads.
    ''' </summary>
    Public Sub New()
        EObecService.EObecServer.PrepareServerCertificate(8294)
        EObec = EObecService.EObecServer.Start(8294, "FENIX", "jnovak")
        ServicePointManager.ServerCertificateValidationCallback = Function(s, c, ch, e) True
        ' The certificate is created and imported from a fixed temp folder and removed again in
        ' Dispose. The eObec test expects its subject to start with "CN=Fenix test podpisu" after
        ' the form's certificate button is clicked.
        Cert = TestCertifikat.VytvorAImportuj(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "SSLTests-Konfig")).FullName)
        ' Uzivatel deletes any row with the same id or login, reinserts it and clears its per-user
        ' settings, so each test run starts from the same two users.
        Uzivatel(9162, "fenix")
        Uzivatel(9163, "testuser")
        ' User 9163 gets its Athena login here; the Athena app-info test later finds that login
        ' inside the service's answer.
        UzivatelSslList.AktualizujUzivatele(9163, SslConnector.ETypSSL.Athena, "", "tester", ConStr, "heslo1", "")
        ' The database-location test expects "1" after rbtKonfigDatabaze is chosen and puts "0"
        ' back, so "0" is the starting state the other tests rely on.
        Registr.PisReg("ConfigLocation", "0")
        Registr.PisReg("DbServer", "127.0.0.1")
        Registr.PisReg("DbDatabase", "fenix")
        Registr.PisReg("DbLogin", "fenix")
        ' An empty password is stored here, but Formular types the real password into txtDbPwd
        ' after Load, so the form never depends on this value.
        Registr.PisReg("DbPwd", "")
    End Sub

    ''' <summary>
    ''' ConfigLocation is reset first so that a test that left "1" behind does not affect later
    ''' runs, and then all four servers are stopped.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Registr.PisReg("ConfigLocation", "0")
        EObec.Stop() : Ginis.Stop() : Athena.Stop() : Ezop.Stop()
        TestCertifikat.Odstran(Cert)
    End Sub
End Class

''' <summary>
''' xUnit builds one KonfigFixture for all tests in this class and passes it to each new instance.
''' The assembly-wide CollectionBehavior turns off parallel runs, so the shared registry key and
''' database rows are not raced.
''' </summary>
Public Class SSLkonfigTests
    Implements IClassFixture(Of KonfigFixture)

    ''' <summary>
    ''' This field is only read for the Ezop server's session count.
    ''' </summary>
    Private ReadOnly F As KonfigFixture

    Public Sub New(f As KonfigFixture)
        Me.F = f
    End Sub

    ''' <summary>Opens the start form (its Load reads the settings) and fills the database fields.</summary>
    Private Function Formular() As frmMainKonfig
        ' Show runs inside Okna so any message box raised by Load is answered instead of blocking.
        ' The fields are filled after Show so that Load, which reads the registry, cannot
        ' overwrite them.
        Dim frm As New frmMainKonfig()
        Okna(Sub() frm.Show())
        Text(frm, "txtDbServer") = "127.0.0.1" : Text(frm, "txtDbDatabase") = "fenix"
        Text(frm, "txtDbLogin") = "fenix" : Text(frm, "txtDbPwd") = "fenix"
        Return frm
    End Function

    ''' <summary>
    ''' Pole looks for a property first and then a field, so a control can be reached by its
    ''' designer name whether it is generated as a property or as a field.
    ''' </summary>
    Private Property Text(frm As Form, nazev As String) As String
        Get
            Return Pole(Of Control)(frm, nazev).Text
        End Get
        Set(value As String)
            Pole(Of Control)(frm, nazev).Text = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the texts of the message boxes shown during the click, in order. Any other window
    ''' goes to obsluha; without a handler, such a window is left open and the click does not
    ''' return.
    ''' </summary>
    Private Function Klik(frm As Form, tlacitko As String, Optional obsluha As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Return Okna(Sub() Pole(Of Button)(frm, tlacitko).PerformClick(), obsluha)
    End Function

    ''' <summary>
    ''' The registry option is checked first and then the service type. DoEvents processes pending
    ''' window messages before the caller fills in that type's text boxes.
    ''' </summary>
    Private Sub Typ(frm As Form, typ As String)
        Pole(Of RadioButton)(frm, "rbtKonfigRegistr").Checked = True
        Pole(Of RadioButton)(frm, "rbtTypSsl" & typ).Checked = True
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The login, agenda and unit match the fixture's Ezop server, so a save followed by a test
    ''' click signs on successfully.
    ''' </summary>
    Private Sub VyplnEzop(frm As Form, url As String)
        Typ(frm, "Ezop")
        Text(frm, "txtWsUrlEzop") = url : Text(frm, "txtWsLoginEzop") = "financni1" : Text(frm, "txtWsPwdEzop") = "tajne"
        Text(frm, "txtWsAgendaEzop") = "Fenix1" : Text(frm, "txtWsUtvarEzop") = "FIN"
    End Sub

    <Fact>
    Public Sub Saved_settings_come_back_with_the_passwords_decrypted()
        Dim frm = Formular()
        VyplnEzop(frm, "http://127.0.0.1:8298/")
        Klik(frm, "btnOK")
        ' The stored value must differ from the typed text, which shows the password is not
        ' written to the registry as plain text.
        Assert.NotEqual("tajne", Registr.CtiReg("EzopPwd"))
        ' A second form runs Load again, so these values come back from the registry and not from
        ' the first form.
        Dim znovu = Formular()
        ' The Ezop password and login here are read back from the registry. Formular itself types
        ' the database password, so that part only confirms the helper's value.
        Assert.Equal({"fenix", "tajne", "financni1"}, {Text(znovu, "txtDbPwd"), Text(znovu, "txtWsPwdEzop"), Text(znovu, "txtWsLoginEzop")})
        Assert.True(Pole(Of RadioButton)(znovu, "rbtTypSslEzop").Checked)
        znovu.Close()
    End Sub

    <Fact>
    Public Sub Settings_kept_in_the_database_go_to_the_global_settings()
        Dim frm = Formular()
        ' Only rbtKonfigDatabaze is set here, without Typ, because Typ would check the registry
        ' option again.
        Pole(Of RadioButton)(frm, "rbtKonfigDatabaze").Checked = True
        Pole(Of RadioButton)(frm, "rbtTypSslAthena").Checked = True
        Text(frm, "txtWsUrlAthena") = "http://127.0.0.1:8297/"
        Try
            Klik(frm, "btnPouzit")
            ' After btnPouzit, "1" in ConfigLocation marks the database as the settings location,
            ' and the Athena URL is read back from the global settings rather than the registry.
            Assert.Equal("1", Registr.CtiReg("ConfigLocation"))
            Assert.Equal("http://127.0.0.1:8297/", Syvafen.Fenix.SpolecneKlient.SauUzivNastaveni.GetGlobal(ConStr, "AthenaUrl", ""))
        Finally
            ' This always puts "0" back, even after a failed assert, because every later Formular
            ' call and the fixture expect the registry location.
            Registr.PisReg("ConfigLocation", "0")
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TestSQL_reports_a_working_connection_and_a_wrong_password()
        Dim frm = Formular()
        ' The database fields filled by Formular connect, so exactly one message box is shown,
        ' with the success text.
        Assert.Equal({"Test připojení proběhl úspěšně"}, Klik(frm, "btnTestSQL"))
        Text(frm, "txtDbPwd") = "spatne"
        ' A wrong password gives one message box whose text starts with the connection-error
        ' prefix; the rest of the text comes from the database driver.
        Assert.StartsWith("Chyba otevírání připojení k databázi:", Klik(frm, "btnTestSQL").Single())
        frm.Close()
    End Sub

    <Fact>
    Public Sub Ezop_test_signs_on_reads_the_ways_of_delivery_and_signs_off()
        Dim frm = Formular()
        VyplnEzop(frm, "http://127.0.0.1:8298/")
        ' btnPouzit saves the typed values first, because the test button works from the saved
        ' settings.
        Klik(frm, "btnPouzit")
        ' Two message boxes are expected: the connection note, and then "3" from the delivery-way
        ' read.
        Assert.Equal({"Spojení je oK", "3"}, Klik(frm, "btnTestWsEzop"))
        ' Zero open sessions after the test shows it logged out again after reading.
        Assert.Equal(0, F.Ezop.OpenSessions)
        ' A different agenda is saved, and the Ezop server refuses it. The single message carries
        ' the service's error code 1 and its text.
        Text(frm, "txtWsAgendaEzop") = "Jina"
        Klik(frm, "btnPouzit")
        Assert.Equal({"Nastala chyba: 1, Uživatel nemá přístup k agendě Jina"}, Klik(frm, "btnTestWsEzop"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Ezop_test_shows_a_failed_delivery_list_and_still_signs_off()
        ' Each incoming SOAP operation name is added here by the listener thread and read after
        ' the click returns.
        Dim operace As New List(Of String)
        ' This listener on port 8299 plays the Ezop service only for this test and closes when the
        ' Using block ends.
        Using l As New HttpListener ' signs on, then answers the ways of delivery with a fault
            l.Prefixes.Add("http://127.0.0.1:8299/")
            l.Start()
            Dim t As New System.Threading.Thread(
                Sub()
                    Try
                        Do
                            Dim ctx = l.GetContext()
                            Dim op = ctx.Request.Headers("SOAPAction").Trim(""""c).Replace("http://tempuri.org/", "")
                            operace.Add(op)
                            ' Logon returns session s1 and Logout returns an empty answer. Every
                            ' other operation, here only SezZpusobDoruceni, gets a SOAP fault
                            ' whose faultstring the form should show.
                            Dim telo = If(op = "Logon", "<LogonResponse xmlns=""http://tempuri.org/""><LogonResult>s1</LogonResult><popis /></LogonResponse>",
                                       If(op = "Logout", "<LogoutResponse xmlns=""http://tempuri.org/"" />", "<s:Fault><faultcode>s:Server</faultcode><faultstring>Číselník není k dispozici</faultstring></s:Fault>"))
                            Dim odpoved = System.Text.Encoding.UTF8.GetBytes("<s:Envelope xmlns:s=""http://schemas.xmlsoap.org/soap/envelope/""><s:Body>" & telo & "</s:Body></s:Envelope>")
                            ' The fault is sent with HTTP 500 and the other answers with 200.
                            ctx.Response.StatusCode = If(op = "SezZpusobDoruceni", 500, 200)
                            ctx.Response.ContentType = "text/xml; charset=utf-8"
                            ctx.Response.OutputStream.Write(odpoved, 0, odpoved.Length)
                            ctx.Response.Close()
                        Loop
                    Catch ex As Exception ' the listener closed
                    End Try
                End Sub) With {.IsBackground = True}
            t.Start()
            Dim frm = Formular()
            VyplnEzop(frm, "http://127.0.0.1:8299/")
            Klik(frm, "btnPouzit")
            ' The fault text from the listener appears in the second message, after the successful
            ' sign-on note.
            Assert.Equal({"Spojení je oK", "Nastala chyba: Číselník není k dispozici"}, Klik(frm, "btnTestWsEzop"))
            ' This order shows that Logout is still sent after the failed delivery-way call.
            Assert.Equal({"Logon", "SezZpusobDoruceni", "Logout"}, operace)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub EObec_test_connects_as_the_fenix_user()
        ' User 9162 is linked to eObec with department "10" before the form loads, so the test
        ' connection runs as that Fenix user.
        UzivatelSslList.AktualizujUzivatele(9162, SslConnector.ETypSSL.eObec, "10", "jnovak", ConStr, "", "")
        Dim frm = Formular()
        Typ(frm, "Eobec")
        Text(frm, "txtWsUrlEobec") = "https://127.0.0.1:8294/" : Text(frm, "txtKodExtAplEobec") = "FENIX"
        Klik(frm, "btnPouzit")
        ' The certificate button fills txtCertEobec with the imported test certificate's subject.
        ' Its Tag holds the value that the next btnPouzit writes to eObecCert.
        Klik(frm, "btnVyberCertifikatEobec")
        Assert.StartsWith("CN=Fenix test podpisu", Text(frm, "txtCertEobec"))
        Klik(frm, "btnPouzit")
        ' The registry value must equal the text box's Tag, not its displayed subject.
        Assert.Equal(CStr(Pole(Of TextBox)(frm, "txtCertEobec").Tag), Registr.CtiReg("eObecCert"))
        Assert.Equal({"Spojení na eObec OK"}, Klik(frm, "btnTestWsEobec"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Ginis_ws_info_and_Athena_app_info_buttons_show_the_services_answers()
        ' The Ginis login and domain set here give the "FENIX\fenix" account that the fixture's
        ' Ginis server knows.
        UzivatelSslList.AktualizujUzivatele(9162, SslConnector.ETypSSL.Ginis, "", "fenix", ConStr, "tajne", "FENIX")
        Dim frm = Formular()
        Typ(frm, "Ginis")
        Text(frm, "txtWsUrlGinisSSL") = "http://127.0.0.1:8296/ssl/" : Text(frm, "txtWsUrlGinisGIN") = "http://127.0.0.1:8296/gin/"
        Klik(frm, "btnPouzit")
        ' the WS-info button is hidden on the form (Visible = False): its handler is called
        Dim zpravy = Okna(Sub() frm.GetType().GetMethod("btnGinWsInfo_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Nothing, EventArgs.Empty}))
        ' The one message must contain the text that the Ginis server gives for that account.
        Assert.Contains(GinisService.GinisServer.FunctionOf("FENIX\fenix"), zpravy.Single())
        Typ(frm, "Athena")
        Text(frm, "txtWsUrlAthena") = "http://127.0.0.1:8297/"
        Klik(frm, "btnPouzit")
        ' The Athena answer is in the last message box; it is XML that includes the display name
        ' of user 9163's Athena login.
        Assert.Contains(">tester</DisplayName_User>", Klik(frm, "btnAthenaAppInfo").Last())
        frm.Close()
    End Sub

    <Fact>
    Public Sub Users_dialog_lists_the_users_and_saves_an_edited_row()
        ' Users are listed per service type, so 9162 is linked to eObec here, and Typ selects
        ' eObec before the dialog opens.
        UzivatelSslList.AktualizujUzivatele(9162, SslConnector.ETypSSL.eObec, "10", "jnovak", ConStr, "", "")
        Dim frm = Formular()
        Typ(frm, "Eobec")
        ' This array is filled inside the handler, which Okna's timer calls on this thread while
        ' the dialog is shown modally.
        Dim loginy As String() = Nothing
        Klik(frm, "btnUzivatele",
             Function(dlg)
                 ' Returning False for other windows keeps them waiting, so only the users dialog
                 ' is handled.
                 If dlg.GetType().Name <> "frmUzivateleSsl" Then Return False
                 Dim dgv = Pole(Of DataGridView)(dlg, "dgvUzivatele")
                 ' Column 1 holds the login, so every row's login is collected before any edit.
                 loginy = dgv.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)).ToArray()
                 Dim radek = dgv.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = "fenix")
                 ' Setting Value in code raises no CellEndEdit, so the handler is invoked by hand
                 ' for column 4 of that row, as an end of editing in the grid would.
                 radek.Cells(4).Value = "20"
                 dlg.GetType().GetMethod("dgvUzivatele_CellEndEdit", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dlg, {dgv, New DataGridViewCellEventArgs(4, radek.Index)})
                 ' The dialog is closed with Cancel, so the stored "20" checked below must come
                 ' from the cell-edit handler, not from an OK button.
                 dlg.DialogResult = DialogResult.Cancel
                 Return True
             End Function)
        Assert.Contains("fenix", loginy)
        ' A fresh UzivatelSsl reads the eObec row from the database, so this checks what was
        ' saved, not the grid.
        Assert.Equal("20", New UzivatelSsl("fenix", SslConnector.ETypSSL.eObec, ConStr).Odbor)
        frm.Close()
    End Sub

End Class
