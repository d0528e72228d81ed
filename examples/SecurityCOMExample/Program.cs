/*
 * Sets up a test user in the database, then drives the password COM classes the way a legacy host
 * would: it sets the connection, converts the old password, logs in and authenticates, changes the
 * password and requests a temporary one by e-mail. Each run first deletes and re-inserts the user,
 * so it always starts from the old-format password. A local SMTP sink receives the e-mail, and the
 * sink is stopped at the end.
 */
using System;
using System.Data.OleDb;
using System.IO;
using Syvafen.Fenix.Security.COM;

// Does the legacy host's part for 044: the application's user "priklad" (old-format password) is in its
// users table; the host creates the COM classes by their ProgIds, sets the database, converts the old
// password, logs in, changes the password, asks for a temporary password by e-mail (to the SMTP sink
// stand-in, started here on 127.0.0.1:2527) and creates an emergency reset request.
// Needs the database of db/start.sh.
static class Program
{
    const string Db = "Provider=SQLOLEDB;Data Source=fenix-db;Initial Catalog=fenix;User ID=fenix;Password=fenix";

    /// <summary>
    /// Opens a fresh connection for each statement. Each value is added as an OLE DB parameter in
    /// order, filling the ? placeholders by position. With no values, no parameters are added.
    /// </summary>
    static void Sql(string sql, params object[] values)
    {
        using (var cn = new OleDbConnection(Db))
        using (var cmd = new OleDbCommand(sql, cn))
        {
            cn.Open();
            foreach (var v in values) cmd.Parameters.Add(new OleDbParameter { Value = v });
            cmd.ExecuteNonQuery();
        }
    }

    static int Main()
    {
        // The sink must be listening before SendTempPwd runs. It keeps received messages in memory
        // for the check after SendTempPwd.
        var mail = new SmtpSink.SmtpServer(2527, Path.Combine(Path.GetTempPath(), "fenix-mail-example"));
        // The password row is removed before the user row, so a rerun starts without a converted
        // password.
        Sql("DELETE FROM sec_pwd WHERE login = 'priklad'");
        Sql("DELETE FROM sec_user WHERE login = 'priklad'");
        Sql("INSERT INTO sec_user (login, email, old_pwd) VALUES ('priklad', 'priklad@example.cz', 'Puvodni2000')");
        // Points the application's mail setting at the sink's port 2527.
        Sql("UPDATE sec_setting SET value = ? WHERE name = 'SmtpPort'", "2527");

        var connection = (IConnection)ComActivator.CreateObject("Syvafen.Fenix.Security.COM.Connection");
        // The database is set on the Connection object before the password classes are created and
        // used.
        connection.SetDbConnection("SQLOLEDB", "fenix-db", "fenix", "fenix", "fenix", "EXM");
        var ups = (IUserPasswordSecurity)ComActivator.CreateObject("Syvafen.Fenix.Security.COM.UserPasswordSecurity");
        var upr = (IUserPasswordRoutines)ComActivator.CreateObject("Syvafen.Fenix.Security.COM.UserPasswordRoutines");

        string err;
        Console.WriteLine("PasswordExists: " + ups.PasswordExists("priklad"));
        // The old password is converted and saved before LogIn, which then uses the same password.
        Console.WriteLine("ConvertAndSaveOldUserPassword: " + ups.ConvertAndSaveOldUserPassword("priklad", "Puvodni2000", out err, true, true) + " " + err);
        Console.WriteLine("LogIn: " + ups.LogIn("priklad", "Puvodni2000"));
        ups.LogOut();
        // The token filled by AuthenticateUser is the one SendTempPwd takes later.
        object token;
        Console.WriteLine("AuthenticateUser: " + upr.AuthenticateUser("priklad", "Puvodni2000", out token) + ", remaining days " + upr.RemainingDays + ", expires " + upr.ExpirationDay + ", MFA " + upr.UseMFA + ", policy level " + upr.PwdPolicyLevelSetting);
        Console.WriteLine("ChangePassword (weak): " + upr.ChangePassword("priklad", "Puvodni2000", "heslo", out err) + " " + err);
        string novy = ups.GenerateRandomPassword(12, true, true, true, false);
        Console.WriteLine("GenerateRandomPassword: " + novy);
        Console.WriteLine("ChangePassword: " + upr.ChangePassword("priklad", "Puvodni2000", novy, out err) + " " + err);
        // After the change, authenticating with the old password counts as an attempt and
        // refreshes token for SendTempPwd.
        Console.WriteLine("AuthenticateUser (old password): " + upr.AuthenticateUser("priklad", "Puvodni2000", out token) + ", attempts " + upr.LoginAttemptCounter);
        // mail.Messages[0] throws if no message reached the sink.
        Console.WriteLine("SendTempPwd: " + upr.SendTempPwd(token, "priklad") + ", mails in sink: " + mail.Messages.Count + " to " + string.Join(",", mail.Messages[0].To));
        Console.WriteLine("GetUserPasswordState: " + upr.GetUserPasswordState("priklad", out object expir) + " until " + expir);

        var reset = (IEmergencyResetRequest)ComActivator.CreateObject("Syvafen.Fenix.Security.COM.EmergencyResetRequest");
        string request = Path.Combine(Path.GetTempPath(), "priklad-zadost.txt");
        // CreateRequest writes the request file, which the next line reads back.
        reset.CreateRequest("priklad", request, 15);
        Console.WriteLine("CreateRequest: " + File.ReadAllText(request).Replace(Environment.NewLine, "; ") + " remaining " + reset.getRemainingTime());
        // The confirmation file the reset reads is not created here, so this call runs without
        // one.
        Console.WriteLine("ResetUserPassword (no confirmation): " + reset.ResetUserPassword("Obnova1234", request + ".potvrzeni", out err) + " " + err);
        mail.Stop();
        return 0;
    }
}
