/*
 * Security module storage over OLE DB. SetDbConnection checks a connection string by opening it,
 * then keeps it in static properties. Db opens a fresh connection from that string for each
 * statement and passes all values as positional parameters. PasswordHash turns passwords into
 * salted PBKDF2 strings before SavePassword writes them. Settings are read from sec_setting as
 * text and turned into numbers or flags.
 */
using System;
using System.Collections.Generic;
using System.Data.OleDb;
using System.Security.Cryptography;

namespace Syvafen.Fenix.Security
{
    /// <summary>
    /// The database of the security module. SetDbConnection keeps the connection for the whole process, so
    /// every later instance of the library's classes works on it.
    /// </summary>
    public class Connection
    {
        /// <summary>
        /// These are static, so there is one value for the whole process; it stays null until
        /// SetDbConnection succeeds.
        /// </summary>
        internal static string ConnectString { get; private set; }
        internal static string ModuleShortcut { get; private set; }

        public Connection(bool skipInitialization = false)
        {
            // skipInitialization lets an instance be made before any connection is set, which is
            // the only way to reach SetDbConnection the first time.
            if (!skipInitialization && ConnectString == null)
                throw new InvalidOperationException("Spojení s databází modulu zabezpečení není nastaveno.");
        }

        /// <summary>
        /// provider: the OLE DB provider (SQLOLEDB for SQL Server, OraOLEDB.Oracle for Oracle).
        /// </summary>
        public void SetDbConnection(string provider, string server, string database, string dbLogin, string dbLoginPWD, string moduleShortcut)
        {
            string connectString = "Provider=" + provider + ";Data Source=" + server + ";Initial Catalog=" + database + ";User ID=" + dbLogin + ";Password=" + dbLoginPWD;
            // The connection is opened once as a test. If that fails, the exception leaves the
            // previous values in place.
            using (var cn = new OleDbConnection(connectString))
                cn.Open();
            ConnectString = connectString;
            ModuleShortcut = moduleShortcut;
        }
    }

    /// <summary>
    /// The statements of the library, all with parameters.
    /// </summary>
    internal static class Db
    {
        internal static OleDbConnection Open()
        {
            if (Connection.ConnectString == null)
                throw new InvalidOperationException("Spojení s databází modulu zabezpečení není nastaveno.");
            // The caller owns the opened connection and disposes it.
            var cn = new OleDbConnection(Connection.ConnectString);
            cn.Open();
            return cn;
        }

        internal static OleDbCommand Command(OleDbConnection cn, string sql, params object[] values)
        {
            var cmd = new OleDbCommand(sql, cn);
            foreach (var v in values)
                cmd.Parameters.Add(new OleDbParameter { Value = v ?? DBNull.Value });
            return cmd;
        }

        internal static int Execute(string sql, params object[] values)
        {
            using (var cn = Open())
            using (var cmd = Command(cn, sql, values))
                return cmd.ExecuteNonQuery();
        }

        internal static object Scalar(string sql, params object[] values)
        {
            using (var cn = Open())
            using (var cmd = Command(cn, sql, values))
            {
                var v = cmd.ExecuteScalar();
                // A database NULL and a query with no row both come back as null.
                return v == DBNull.Value ? null : v;
            }
        }

        /// <summary>The password record of a login as column → value, or null when there is none.</summary>
        internal static Dictionary<string, object> PasswordRecord(string login)
        {
            using (var cn = Open())
            using (var cmd = Command(cn, "SELECT * FROM sec_pwd WHERE login = ?", login))
            using (var r = cmd.ExecuteReader())
            {
                if (!r.Read()) return null;
                // Column names match regardless of case, so callers need not know the provider's
                // casing.
                var row = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
                for (int i = 0; i < r.FieldCount; i++)
                    row[r.GetName(i)] = r.IsDBNull(i) ? null : r.GetValue(i);
                return row;
            }
        }

        internal static string Setting(string name)
        {
            // A value that is not a string, or a missing row, yields null.
            return Scalar("SELECT value FROM sec_setting WHERE name = ?", name) as string;
        }

        internal static int IntSetting(string name)
        {
            int v;
            // A missing or non-numeric value counts as 0, which BoolSetting reads as off.
            return int.TryParse(Setting(name), out v) ? v : 0;
        }

        internal static bool BoolSetting(string name)
        {
            return IntSetting(name) != 0;
        }

        /// <summary>Writes a new password for the login (insert or replace), with its kind and expiry.</summary>
        internal static void SavePassword(string login, string password, UserPasswordState state, bool oneShot, DateTime? expir)
        {
            // A one-shot password is never marked time-limited, even when an expiry is given; the
            // expiry is still stored.
            bool timeLimited = expir.HasValue && !oneShot;
            // An update that touches no row means the login has no record yet, so a new record is
            // inserted instead. Both paths write attempt_counter 0, and each PasswordHash.Create
            // call draws a new salt.
            if (Execute("UPDATE sec_pwd SET pwd_hash = ?, pwd_state = ?, one_shot = ?, time_limited = ?, pwd_changed = ?, pwd_expir = ?, attempt_counter = 0, locked_to = NULL WHERE login = ?",
                    PasswordHash.Create(password), (short)state, oneShot ? 1 : 0, timeLimited ? 1 : 0, DateTime.Now, expir, login) == 0)
                Execute("INSERT INTO sec_pwd (login, pwd_hash, pwd_state, one_shot, time_limited, pwd_changed, pwd_expir, attempt_counter) VALUES (?, ?, ?, ?, ?, ?, ?, 0)",
                    login, PasswordHash.Create(password), (short)state, oneShot ? 1 : 0, timeLimited ? 1 : 0, DateTime.Now, expir);
        }

        /// <summary>The expiry of a normal password: now + LimitedPwdLifetime days where time-limited passwords are on.</summary>
        internal static DateTime? NormalExpiry()
        {
            // Example: UseTimeLimitedPwd "1" with LimitedPwdLifetime "90" gives now plus 90 days,
            // while a flag or lifetime of 0 gives no expiry.
            return BoolSetting("UseTimeLimitedPwd") && IntSetting("LimitedPwdLifetime") > 0 ? DateTime.Now.AddDays(IntSetting("LimitedPwdLifetime")) : (DateTime?)null;
        }
    }

    /// <summary>The stored password states (column pwd_state), numbered as eUserPasswordState.</summary>
    internal enum UserPasswordState : short { Default = 0, TempPwdActivated = 1, Reseted = 2, ErrorFlag = 3 }

    /// <summary>
    /// Passwords are kept as PBKDF2 (HMAC-SHA1, 10000 rounds, 16-byte salt): "pbkdf2$rounds$salt$hash".
    /// </summary>
    internal static class PasswordHash
    {
        internal static string Create(string password)
        {
            // Each password gets 16 random bytes of salt, so equal passwords are stored as
            // different strings.
            var salt = new byte[16];
            using (var rng = RandomNumberGenerator.Create()) rng.GetBytes(salt);
            // The 32-byte key and the salt are stored Base64-encoded, together with the round
            // count, separated by $.
            using (var kdf = new Rfc2898DeriveBytes(password ?? "", salt, 10000))
                return "pbkdf2$10000$" + Convert.ToBase64String(salt) + "$" + Convert.ToBase64String(kdf.GetBytes(32));
        }

        internal static bool Verify(string password, string stored)
        {
            var parts = (stored ?? "").Split('$');
            // Anything other than four $-separated parts starting with pbkdf2 fails.
            if (parts.Length != 4 || parts[0] != "pbkdf2") return false;
            byte[] expected = Convert.FromBase64String(parts[3]);
            // The salt and the round count come from the stored string, so a hash made with
            // another round count still verifies.
            using (var kdf = new Rfc2898DeriveBytes(password ?? "", Convert.FromBase64String(parts[2]), int.Parse(parts[1])))
            {
                byte[] actual = kdf.GetBytes(expected.Length);
                int diff = 0;
                // Every byte is compared and the differences are ORed, so the loop takes the same
                // time wherever the first mismatch lies.
                for (int i = 0; i < expected.Length; i++) diff |= expected[i] ^ actual[i];
                return diff == 0;
            }
        }
    }
}
