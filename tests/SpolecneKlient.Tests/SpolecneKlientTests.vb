Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports Syvafen.Fenix.Opravneni
Imports Syvafen.Fenix.SpolecneKlient
Imports Syvafen.Fenix.SpolecneKlient.LicensingII
Imports Syvafen.Fenix.VaultClient
Imports Xunit

' Runs against the MariaDB that db/start.sh starts (FENIX_DB_HOST / FENIX_DB_PORT); users 4501-4599 are this file's.
Public Class SpolecneKlientTests
    ''' <summary>
    ''' This is the exact string that GetNetConstrFromDsnConnect and GetAutoConnString are expected
    ''' to return, and it is also used to connect.
    ''' </summary>
    Private Const ConnString As String = "Provider=SQLOLEDB.1;Persist Security Info=True;Data Source=(local);Initial Catalog=fenix;User ID=fenix;Password=fenix"

    ''' <summary>
    ''' xUnit runs this before every test. It clears ids 4501–4599 and TEST_SK settings, then links
    ''' user 4501 through group 4501 to function CTENI of application T45A. User 4502 is an admin
    ''' with no group.
    ''' </summary>
    Public Sub New()
        Run("DELETE FROM uzivatel WHERE id_uziv BETWEEN 4501 AND 4599",
            "DELETE FROM sau_uziv_nast WHERE id_uziv BETWEEN 4501 AND 4599 OR nazev_polozky LIKE 'TEST_SK%'",
            "DELETE FROM aplikace WHERE id_apl = 4501", "DELETE FROM aplfun WHERE id_fun = 4501",
            "DELETE FROM aplskup WHERE id_skup = 4501", "DELETE FROM skupfun WHERE id_skup = 4501",
            "DELETE FROM uzivsk WHERE id_uziv BETWEEN 4501 AND 4599",
            "INSERT INTO uzivatel (id_uziv, login_uziv, admin_uziv) VALUES (4501, 'tsk_novak', 0), (4502, 'tsk_admin', 1)",
            "INSERT INTO aplikace (id_apl, prefix_apl) VALUES (4501, 'T45A')", "INSERT INTO aplfun (id_fun, kod_fun) VALUES (4501, 'CTENI')",
            "INSERT INTO aplskup (id_skup, id_apl) VALUES (4501, 4501)", "INSERT INTO skupfun (id_skup, id_fun) VALUES (4501, 4501)",
            "INSERT INTO uzivsk (id_uziv, id_skup) VALUES (4501, 4501)")
    End Sub

    ''' <summary>
    ''' Runs the statements in order on one connection, with no parameters; a failing statement
    ''' throws, and the statements after it do not run.
    ''' </summary>
    Private Shared Sub Run(ParamArray prikazy As String())
        Using cn As New OleDbConnection(ConnString)
            cn.Open()
            For Each sql As String In prikazy
                Call New OleDbCommand(sql, cn).ExecuteNonQuery()
            Next
        End Using
    End Sub

    <Fact>
    Public Sub VB6DsnConnectBecomesOleDbStringThatConnects()
        ' Each DSN part maps to an OLE DB keyword (SERVER to Data Source, DATABASE to Initial
        ' Catalog, UID and PWD to User ID and Password); the DSN and APP parts do not appear in
        ' the result.
        Dim cs As String = SpojeniDb.GetNetConstrFromDsnConnect("ODBC;DSN=FenixTest;UID=fenix;PWD=fenix;APP=Visual Basic;SERVER=(local);DATABASE=fenix")
        Assert.Equal("Provider=SQLOLEDB.1;Persist Security Info=True;Data Source=(local);Initial Catalog=fenix;User ID=fenix;Password=fenix", cs)
        Dim chyba As String = ""
        Assert.True(SpojeniDb.VerifyConnString(cs, chyba, False))
        ' A wrong password fails and leaves a non-empty error text in chyba.
        Assert.False(SpojeniDb.VerifyConnString(cs.Replace("Password=fenix", "Password=spatne"), chyba, False))
        Assert.NotEqual("", chyba)
    End Sub

    <Fact>
    Public Sub AutoRunConnectionComesFromTheExecutorRegistryKeyAsTheSettingsFormWritesIt()
        Dim app As String = "SpolecneKlientTest"
        ' These are the values that the settings form writes under the Executor key for an
        ' application. Provider "0" leads to the SQLOLEDB.1 provider in the expected string.
        Registr.PisReg(app, "Provider", "0", Microsoft.Win32.RegistryValueKind.String, "Executor")
        Registr.PisReg(app, "Server", "(local)", Microsoft.Win32.RegistryValueKind.String, "Executor")
        Registr.PisReg(app, "Database", "fenix", Microsoft.Win32.RegistryValueKind.String, "Executor")
        Registr.PisReg(app, "Login", "fenix", Microsoft.Win32.RegistryValueKind.String, "Executor")
        ' The password is stored as base64 of its UTF-16 bytes, which GetAutoConnString must
        ' decode to rebuild "Password=fenix".
        Registr.PisReg(app, "PWD", Convert.ToBase64String(System.Text.Encoding.Unicode.GetBytes("fenix")), Microsoft.Win32.RegistryValueKind.String, "Executor")
        Assert.Equal(ConnString, SpojeniDb.GetAutoConnString(app))
    End Sub

    <Fact>
    Public Sub DbValuesTurnDbNullIntoEmptyDefaults()
        Assert.Equal("", DbVal.ToStr(DBNull.Value))
        Assert.Equal(0, DbVal.ToInt(DBNull.Value))
        Assert.Null(DbVal.ToNullDate(DBNull.Value))
        Assert.Null(DbVal.ToNullableInteger(DBNull.Value))
        ' A Long of 42 comes back as the Short 42S.
        Assert.Equal(42S, DbVal.ToShort(42L))
        Assert.Equal(#1/2/2020#, DbVal.ToNullDate(#1/2/2020#).Value)
    End Sub

    <Fact>
    Public Sub SettingsPerUserAndGlobalAreKeptApartInTheDatabase()
        SauUzivNastaveni.SetForUser(ConnString, "TEST_SK_Cert", 4501, "AB12")
        ' A second SetForUser for the same user and key replaces the first value instead of adding
        ' a row, so CD34 is read back.
        SauUzivNastaveni.SetForUser(ConnString, "TEST_SK_Cert", 4501, "CD34")
        SauUzivNastaveni.SetGlobal(ConnString, "TEST_SK_Cert", "GLOB")
        Assert.Equal("CD34", SauUzivNastaveni.GetForUser(ConnString, "TEST_SK_Cert", 4501))
        ' User 4502 has no value under this key, so the given default "-" is returned.
        Assert.Equal("-", SauUzivNastaveni.GetForUser(ConnString, "TEST_SK_Cert", 4502, "-"))
        Assert.Equal("GLOB", SauUzivNastaveni.GetGlobal(ConnString, "TEST_SK_Cert", ""))
    End Sub

    <Fact>
    Public Sub UserFromLoginGetsThePermissionsOf055AndTheNextFreeId()
        Dim uziv As New UzivatelFenix("tsk_novak", ConnString)
        Assert.Equal(4501, uziv.ID)
        Assert.False(uziv.JeAdmin)
        Assert.True(New UzivatelFenix(4502, ConnString).JeAdmin)
        ' An unknown login leaves ID at 0 rather than throwing.
        Assert.Equal(0, New UzivatelFenix("tsk_nikdo", ConnString).ID)

        Dim opravneni As New OpravneniFxI()
        ' The right comes from the constructor's chain: the user is in a group of application
        ' T45A, and that group holds the CTENI function.
        opravneni.Initialize(ConnString, "T45A", uziv.ID)
        Assert.True(opravneni.DejPrideleneOpravneni("CTENI"))

        Using cn As New OleDbConnection(ConnString)
            cn.Open()
            ' The next free id must be above the highest existing one, so it exceeds 4502, and no
            ' user with that id exists, which gives ID 0.
            Dim id As Long = SpojeniDb.GetNextID("uzivatel", "id_uziv", cn, Nothing)
            Assert.True(id > 4502)
            Assert.Equal(0, New UzivatelFenix(CInt(id), ConnString).ID)
        End Using
    End Sub

    <Fact>
    Public Sub MailGoesOutThroughTheSmtpServerOfTheGlobalSettings()
        ' The SMTP sink on port 25425 keeps what it receives in a temp folder, and Stop runs in
        ' Finally.
        Dim sink As New SmtpSink.SmtpServer(25425, Path.Combine(Path.GetTempPath(), "sk-mail"))
        Try
            ' The connection is registered only if none is set yet, before the SMTP server, port
            ' and sender are written to the global settings that MailSender uses.
            ConnectionKeeper.SetConnStringIfEmpty(ConnString, SpojeniDb.ESupportedProviders.Klient_SQLServer)
            SauUzivNastaveni.SetGlobal(ConnString, "SMTP_Server", "127.0.0.1")
            SauUzivNastaveni.SetGlobal(ConnString, "SMTP_Port", "25425")
            SauUzivNastaveni.SetGlobal(ConnString, "SMTP_Odesilatel", "ire@fenix.test")
            Dim chyba As String = ""
            Dim odesilatel As New MailSender With {.IsMessageBodyHtml = True}
            ' The first argument holds two addresses separated by "; ", and with the third
            ' argument's address the recorded message has three recipients.
            Assert.True(odesilatel.SendMail("a@fenix.test; b@fenix.test", "", "c@fenix.test", "Změny v ISIR", "<b>3 subjekty</b>", chyba), chyba)
            Assert.Single(sink.Messages)
            Assert.Equal(3, sink.Messages(0).To.Count)
            ' An address whose domain has no dot is refused.
            Assert.False(Mailer.VerifyEmailAddress("a@fenix"))
        Finally
            sink.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub LicenceCheckRefusesWithoutAndWithAnUnverifiableRecord()
        Run("DELETE FROM sau_licence")
        Dim bezZaznamu As New LicenceChecker()
        ' With no licence row, loading fails but the state stays OK.
        Assert.False(bezZaznamu.LoadFromDBFull(ConnString))
        Assert.Equal(LicenceChecker.eLicenceRecordState.OK, bezZaznamu.State)
        Try
            Run("INSERT INTO sau_licence (zaznam) VALUES ('QUJDRA==')")
            Dim seZaznamem As New LicenceChecker()
            Assert.False(seZaznamem.LoadFromDBFull(ConnString))
            ' A row whose content cannot be verified also fails to load, does not reach Valid, and
            ' licenses neither the feature nor the sub-feature.
            Assert.NotEqual(LicenceChecker.eLicenceRecordState.Valid, seZaznamem.State)
            Assert.False(seZaznamem.IsFeatureLicensed("IRE"))
            Assert.False(seZaznamem.IsSubFeatureLicensed("IRE"))
        Finally
            ' The table is emptied again even when an assert fails.
            Run("DELETE FROM sau_licence")
        End Try
    End Sub

    <Fact>
    Public Sub LoginDialogStaysOpenWhileTheFenixUserIsEmpty()
        ' The server fields are filled but the Fenix user is not. The OK click must show the
        ' prompt and leave DialogResult at None, so the dialog stays open.
        Using dlg As New frmPrihlaseni()
            dlg.txtServer.Text = "(local)"
            dlg.txtDatabase.Text = "fenix"
            dlg.txtLogin.Text = "fenix"
            dlg.txtHeslo.Text = "fenix"
            dlg.Show()
            dlg.btnOK.PerformClick()
            Assert.Equal("Zadejte uživatele Fenix.", dlg.lblChyba.Text)
            Assert.Equal(DialogResult.None, dlg.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub LauncherSessionConnectsQuietlyWithTheVerificationItCarries()
        Dim vault As New SessionVaultClientCom()
        ' The file in the temp folder serializes vault use between test processes. Lock(0, 1)
        ' throws IOException while another process holds byte 0, so this retries every 100 ms, and
        ' disposing the stream releases the lock.
        Using turn As New FileStream(Path.Combine(Path.GetTempPath(), "Syvafen.Fenix.Vault.tests"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
            Do
                Try
                    turn.Lock(0, 1)
                    Exit Do
                Catch ex As IOException
                    Thread.Sleep(100)
                End Try
            Loop
            Try
                ' The session carries the database string plus the Fenix user and the way that
                ' user was verified, which PripojitQuietlyOrWithDialog should take over.
                Dim id As String = vault.CreateSession(ConnString & ";Fenix User=tsk_novak;Fenix Auth=OsobniCertifikat", 60, "")
                ' The process arguments are set to carry the session id, so SessionExists and the
                ' quiet connection read them as if started from the launcher.
                Starter.CommandLine.SetProcessArguments(New ReadOnlyCollection(Of String)({"-px5000", id, "EditaceAl"}))
                Assert.True(Starter.QuietConnectionArguments.SessionExists())
                Dim ci As SpojeniDb.ConnectionInfo = New SpojeniDb().PripojitQuietlyOrWithDialog()
                Assert.True(ci.JeSpojeniOK)
                Assert.Equal(SpojeniDb.EUzivatelOveren.OsobniCertifikat, ci.UzivatelOveren)
                Assert.Equal(4501, ci.IdUziv)
                ' The rebuilt string equals ConnString, so the Fenix User and Fenix Auth parts are
                ' not part of it.
                Assert.Equal(ConnString, ci.BuildConnectionString())
            Finally
                ' Clearing the arguments and shutting the vault down prevents later tests from
                ' finding this session.
                Starter.CommandLine.SetProcessArguments(Nothing)
                vault.ShutdownServer()
            End Try
        End Using
    End Sub
End Class
