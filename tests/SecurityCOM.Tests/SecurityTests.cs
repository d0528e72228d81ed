/*
 * Tests the password routines of the COM security layer against a SQL Server database reached
 * through OLE DB, with outgoing mail captured by an SMTP sink on port 2526. SecurityFixture runs
 * once for the class: it deletes earlier test users, points the SMTP port setting at the sink,
 * sets the emergency key and creates an administrator and three users. It then configures
 * Connection and converts the administrator's old password into a stored one. Tests give their
 * user an initial password through that administrator before anything else, so the administrator's
 * credentials must stay valid for the whole class.
 */
using System;
using System.Data.OleDb;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using Syvafen.Fenix.Security.COM;
using Xunit;

// The database is db/start.sh's (tables of db/044_security.sql); e-mail goes to the SMTP sink stand-in.
public class SecurityFixture : IDisposable
{
    public const string Db = "Provider=SQLOLEDB;Data Source=fenix-db;Initial Catalog=fenix;User ID=fenix;Password=fenix";
    public readonly SmtpSink.SmtpServer Mail = new SmtpSink.SmtpServer(2526, Path.Combine(Path.GetTempPath(), "fenix-mail"));

    public SecurityFixture()
    {
        // Rows left by earlier runs are removed first, so every run starts from the same users.
        Sql("DELETE FROM sec_pwd WHERE login LIKE 'test%'");
        Sql("DELETE FROM sec_user WHERE login LIKE 'test%'");
        // The port must match the sink's 2526, or the temporary-password mail would not reach
        // Mail.
        Sql("UPDATE sec_setting SET value = ? WHERE name = 'SmtpPort'", "2526");
        // This key is the one the emergency-reset test passes to ConfirmationCode.
        Sql("UPDATE sec_setting SET value = ? WHERE name = 'EmergencyKey'", "klic-podpory");
        Sql("INSERT INTO sec_user (login, email, is_admin, old_pwd) VALUES ('testadmin', 'admin@example.cz', 1, 'Spravce123')");
        foreach (var u in new[] { "testjana", "testpetr", "testkarel" })
            Sql("INSERT INTO sec_user (login, email) VALUES (?, ?)", u, u + "@example.cz");
        new Connection().SetDbConnection("SQLOLEDB", "fenix-db", "fenix", "fenix", "fenix", "TST");
        string err;
        Assert.True(new UserPasswordSecurity().ConvertAndSaveOldUserPassword("testadmin", "Spravce123", out err, true, true), err);
    }

    /// <summary>
    /// OLE DB parameters are positional, so each ? is bound in order from values; every statement
    /// uses its own connection.
    /// </summary>
    public static void Sql(string sql, params object[] values)
    {
        using (var cn = new OleDbConnection(Db))
        using (var cmd = new OleDbCommand(sql, cn))
        {
            cn.Open();
            foreach (var v in values) cmd.Parameters.Add(new OleDbParameter { Value = v });
            cmd.ExecuteNonQuery();
        }
    }

    public void Dispose() { Mail.Stop(); }
}

public class SecurityTests : IClassFixture<SecurityFixture>
{
    private readonly SecurityFixture fixture;
    public SecurityTests(SecurityFixture fixture) { this.fixture = fixture; }

    /// <summary>
    /// Has the administrator set an initial password for login, and fails the test with the
    /// returned error otherwise.
    /// </summary>
    private static void Initial(string login, string pwd)
    {
        string err;
        Assert.True(new UserPasswordSecurity().SetInitialPassword("testadmin", "Spravce123", login, pwd, out err), err);
    }

    [Fact]
    public void Converted_old_password_logs_in_and_out()
    {
        var ups = new UserPasswordSecurity();
        Assert.True(ups.PasswordExists("testadmin"));
        Assert.False(ups.LogIn("testadmin", "spatne"));
        Assert.True(ups.LogIn("testadmin", "Spravce123"));
        Assert.True(ups.PasswordFound);
        ups.LogOut();
    }

    [Fact]
    public void Initial_password_must_be_changed_to_one_meeting_the_policy()
    {
        Initial("testjana", "Start123");
        var upr = new UserPasswordRoutines();
        object token;
        Assert.Equal(eUserAuthenticationState.PasswordIsReseted, upr.AuthenticateUser("testjana", "Start123", out token));

        string err;
        // A six-character password is refused with a message naming the 8-character minimum; a
        // valid change then validates and reports 90 remaining days.
        Assert.False(upr.ChangePassword("testjana", "Start123", "kratke", out err));
        Assert.Contains("8 znaků", err);
        Assert.True(upr.ChangePassword("testjana", "Start123", "NoveHeslo42", out err), err);

        Assert.Equal(eUserAuthenticationState.Validated, upr.AuthenticateUser("testjana", "NoveHeslo42", out token));
        Assert.Equal(90, upr.RemainingDays);
    }

    [Fact]
    public void Fifth_wrong_password_blocks_the_account()
    {
        Initial("testpetr", "Start123");
        var upr = new UserPasswordRoutines();
        object token;
        // Five wrong attempts in all each return PasswordIncorrect.
        for (int i = 1; i <= 4; i++)
            Assert.Equal(eUserAuthenticationState.PasswordIncorrect, upr.AuthenticateUser("testpetr", "spatne", out token));
        Assert.Equal(eUserAuthenticationState.PasswordIncorrect, upr.AuthenticateUser("testpetr", "spatne", out token));

        // After them even the right password reports TemporarilyBlocked.
        Assert.Equal(eUserAuthenticationState.TemporarilyBlocked, upr.AuthenticateUser("testpetr", "Start123", out token));
        Assert.True(upr.PwdIsTemporarilyBlocked);
    }

    [Fact]
    public void Forgotten_password_gets_a_temporary_one_by_email()
    {
        Initial("testkarel", "Start123");
        var upr = new UserPasswordRoutines();
        object token;
        // The failed attempt fills token, which SendTempPwd takes.
        Assert.Equal(eUserAuthenticationState.PasswordIncorrect, upr.AuthenticateUser("testkarel", "zapomenute", out token));

        Assert.True(upr.SendTempPwd(token, "testkarel"));

        var mail = fixture.Mail.Messages.Last(m => m.To.Contains("testkarel@example.cz"));
        // The body follows the first blank line (CRLF CRLF) and is Base64 of UTF-8 text; the
        // temporary password is the non-space run after "je: ".
        string body = System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(mail.Data.Substring(mail.Data.IndexOf("\r\n\r\n") + 4)));
        string temp = Regex.Match(body, @"je: (\S+)").Groups[1].Value;
        // The temporary password logs in once as OneShotPassword and leaves the state
        // TempPwdActivated.
        Assert.Equal(eUserAuthenticationState.OneShotPassword, upr.AuthenticateUser("testkarel", temp, out token));
        Assert.Equal(eUserPasswordState.TempPwdActivated, upr.GetUserPasswordState("testkarel", out object expir));
    }

    [Fact]
    public void Emergency_reset_takes_the_supports_confirmation()
    {
        Initial("testjana", "Start123");
        string dir = Path.Combine(Path.GetTempPath(), "fenix-reset");
        Directory.CreateDirectory(dir);
        var request = new EmergencyResetRequest();
        request.CreateRequest("testjana", Path.Combine(dir, "zadost.txt"), 10);
        // A 10-minute request shows m:ss, so 10:00 or 9:59 depending on timing.
        Assert.Matches(@"^(9|10):\d\d$", request.getRemainingTime());

        // the support's side: the code over the request with the key set in the database
        var fields = File.ReadAllLines(Path.Combine(dir, "zadost.txt")).Select(l => l.Split(new[] { '=' }, 2)).ToDictionary(p => p[0], p => p[1]);
        string code = Syvafen.Fenix.Security.EmergencyResetRequest.ConfirmationCode("klic-podpory", "testjana", fields["Request"], fields["ValidTo"]);
        // Appending "x" spoils the code, so the first reset is refused and the exact code then
        // succeeds.
        File.WriteAllLines(Path.Combine(dir, "potvrzeni.txt"), new[] { "Request=" + fields["Request"], "Confirm=" + code + "x" });
        string err;
        Assert.False(request.ResetUserPassword("Obnovene77", Path.Combine(dir, "potvrzeni.txt"), out err));
        File.WriteAllLines(Path.Combine(dir, "potvrzeni.txt"), new[] { "Request=" + fields["Request"], "Confirm=" + code });
        Assert.True(request.ResetUserPassword("Obnovene77", Path.Combine(dir, "potvrzeni.txt"), out err), err);

        Assert.True(new UserPasswordSecurity().VerifyPassword("testjana", "Obnovene77"));
    }

    [Fact]
    public void Administrator_resets_renames_and_removes_passwords()
    {
        Initial("testpetr", "Start123");
        var upr = new UserPasswordRoutines();
        string err;
        // A non-administrator cannot invalidate another user's password; the administrator can,
        // leaving ErrorFlag.
        Assert.False(upr.InvalidatePassword("testpetr", "Start123", "testjana", out err));
        Assert.True(upr.InvalidatePassword("testadmin", "Spravce123", "testpetr", out err, true), err);
        Assert.Equal(eUserPasswordState.ErrorFlag, upr.GetUserPasswordState("testpetr", out object expir));

        // testsirotek has no sec_user row, so the renamed password is orphaned and
        // RemoveOrphanedPasswords deletes it.
        Assert.True(upr.RenameUserPassword("testadmin", "Spravce123", "testpetr", "testsirotek", out err), err);
        var ups = new UserPasswordSecurity();
        ups.RemoveOrphanedPasswords();
        Assert.False(ups.PasswordExists("testsirotek"));
    }

    [Fact]
    public void Random_password_has_every_class_asked_for()
    {
        // Asks for 12 characters with upper case, lower case, digits and other characters, and
        // checks each class appears.
        string pwd = new UserPasswordSecurity().GenerateRandomPassword(12, true, true, true, true);
        Assert.Equal(12, pwd.Length);
        Assert.Matches("[A-Z]", pwd); Assert.Matches("[a-z]", pwd); Assert.Matches("[0-9]", pwd); Assert.Matches("[^A-Za-z0-9]", pwd);
    }
}
