using System;
using System.Collections.Generic;
using System.Security.Cryptography;
using System.Threading.Tasks;

namespace Syvafen.Fenix.Security
{
    /// <summary>
    /// Log-in and log-out, password checks, changes, the administrator's initial password, clean-up of
    /// password records, and the conversion of passwords of the old format (sec_user.old_pwd) into the store.
    /// </summary>
    public class UserPasswordSecurity
    {
        private static string loggedInLogin;
        private static int? sessionId;

        public bool PasswordFound { get; private set; }

        public UserPasswordSecurity()
        {
            new Connection();
        }

        public bool LogIn(string login, string password)
        {
            if (!VerifyPassword(login, password)) return false;
            Db.Execute("INSERT INTO sec_session (login, module, login_time) VALUES (?, ?, ?)", login, Connection.ModuleShortcut, DateTime.Now);
            sessionId = Convert.ToInt32(Db.Scalar("SELECT MAX(id) FROM sec_session WHERE login = ?", login));
            loggedInLogin = login;
            return true;
        }

        public void LogOut()
        {
            if (sessionId.HasValue)
                Db.Execute("UPDATE sec_session SET logout_time = ? WHERE id = ?", DateTime.Now, sessionId.Value);
            sessionId = null;
            loggedInLogin = null;
        }

        public bool VerifyPassword(string login, string password)
        {
            var row = Db.PasswordRecord(login);
            PasswordFound = row != null;
            return row != null && PasswordHash.Verify(password, (string)row["pwd_hash"]);
        }

        public bool PasswordExists(string login)
        {
            return Db.PasswordRecord(login) != null;
        }

        public void DeleteUserPasswordData(string login)
        {
            Db.Execute("DELETE FROM sec_pwd WHERE login = ?", login);
            PasswordFound = false;
        }

        /// <summary>Deletes the password records whose login is no longer a user of the application.</summary>
        public void RemoveOrphanedPasswords()
        {
            Db.Execute("DELETE FROM sec_pwd WHERE login NOT IN (SELECT login FROM sec_user)");
        }

        /// <summary>
        /// A random password of the chosen character classes, at least one character of each; classes
        /// given none: letters and digits.
        /// </summary>
        public static string GenerateRandomPassword(int length, bool useUpper, bool useLower, bool useDigits, bool useSpecial)
        {
            var classes = new List<string>();
            if (useUpper) classes.Add("ABCDEFGHJKLMNPQRSTUVWXYZ");
            if (useLower) classes.Add("abcdefghijkmnopqrstuvwxyz");
            if (useDigits) classes.Add("23456789");
            if (useSpecial) classes.Add("!#$%&*+-=?@_");
            if (classes.Count == 0) classes.AddRange(new[] { "ABCDEFGHJKLMNPQRSTUVWXYZ", "abcdefghijkmnopqrstuvwxyz", "23456789" });
            length = Math.Max(length, classes.Count);
            var chars = new char[length];
            using (var rng = RandomNumberGenerator.Create())
            {
                string all = string.Concat(classes);
                for (int i = 0; i < length; i++)
                {
                    string from = i < classes.Count ? classes[i] : all;
                    chars[i] = from[Next(rng, from.Length)];
                }
                for (int i = length - 1; i > 0; i--)
                {
                    int j = Next(rng, i + 1);
                    var c = chars[i]; chars[i] = chars[j]; chars[j] = c;
                }
            }
            return new string(chars);
        }

        private static int Next(RandomNumberGenerator rng, int max)
        {
            var b = new byte[4];
            rng.GetBytes(b);
            return (int)(BitConverter.ToUInt32(b, 0) % (uint)max);
        }

        /// <summary>The user renames the login and sets a new password in one step.</summary>
        public Task<(bool result, string msgErr)> ChangeUserLogin(string login, string newLogin, string oldPassword, string newPassword)
        {
            return Task.Run(() =>
            {
                if (!VerifyPassword(login, oldPassword)) return (false, "Původní heslo není správné.");
                if (Db.PasswordRecord(newLogin) != null) return (false, "Uživatel " + newLogin + " už heslo má.");
                string policy = UserPasswordRoutines.PolicyError(newPassword, Db.IntSetting("PwdPolicyLevel"));
                if (policy != null) return (false, policy);
                Db.Execute("UPDATE sec_pwd SET login = ? WHERE login = ?", newLogin, login);
                Db.SavePassword(newLogin, newPassword, UserPasswordState.Default, false, Db.NormalExpiry());
                return (true, string.Empty);
            });
        }

        /// <summary>
        /// The user's password of the old format must match the one given; it is then saved in the store
        /// (checkPwdFormat: only when it meets the policy; deleteOldPwds: the old one is cleared).
        /// </summary>
        public Task<(bool result, string msgErr)> ConvertAndSaveOldUserPassword(string login, string password, bool checkPwdFormat, bool deleteOldPwds)
        {
            return Task.Run(() =>
            {
                string old = Db.Scalar("SELECT old_pwd FROM sec_user WHERE login = ?", login) as string;
                if (old == null) return (false, "Uživatel " + login + " nemá heslo původního formátu.");
                if (old != password) return (false, "Heslo není správné.");
                return SaveConverted(login, password, checkPwdFormat, deleteOldPwds);
            });
        }

        /// <summary>
        /// The administrator (login, password) converts the passwords of the old format of every user; users
        /// whose password fails the policy (checkPwdFormat) are left and named in msgErr.
        /// </summary>
        public Task<(bool result, string msgErr)> ConvertAndSaveOldUserPasswords(string login, string password, bool checkPwdFormat, bool deleteOldPwds)
        {
            return Task.Run(() =>
            {
                try
                {
                    UserPasswordRoutines.CheckAdmin(login, password);
                }
                catch (Exception ex)
                {
                    return (false, ex.Message);
                }
                var users = new List<(string login, string pwd)>();
                using (var cn = Db.Open())
                using (var cmd = Db.Command(cn, "SELECT login, old_pwd FROM sec_user WHERE old_pwd IS NOT NULL"))
                using (var r = cmd.ExecuteReader())
                    while (r.Read()) users.Add((r.GetString(0), r.GetString(1)));
                var failed = new List<string>();
                foreach (var u in users)
                    if (!SaveConverted(u.login, u.pwd, checkPwdFormat, deleteOldPwds).result) failed.Add(u.login);
                return failed.Count == 0 ? (true, string.Empty) : (false, "Nepřevedena hesla uživatelů: " + string.Join(", ", failed));
            });
        }

        private (bool result, string msgErr) SaveConverted(string login, string password, bool checkPwdFormat, bool deleteOldPwds)
        {
            if (checkPwdFormat)
            {
                string policy = UserPasswordRoutines.PolicyError(password, Db.IntSetting("PwdPolicyLevel"));
                if (policy != null) return (false, policy);
            }
            Db.SavePassword(login, password, UserPasswordState.Default, false, Db.NormalExpiry());
            if (deleteOldPwds) Db.Execute("UPDATE sec_user SET old_pwd = NULL WHERE login = ?", login);
            PasswordFound = true;
            return (true, string.Empty);
        }

        public Task<(bool result, string msgErr)> ChangePassword(string login, string oldPassword, string newPassword)
        {
            return Task.Run(() =>
            {
                var result = UserPasswordRoutines.ChangePasswordNow(login, oldPassword, newPassword);
                PasswordFound = Db.PasswordRecord(login) != null;
                return result;
            });
        }

        /// <summary>The administrator sets the user's first password; the user has to change it at the first log-in.</summary>
        public void SetInitialPassword(string admin, string adminPwd, string login, string initPwd)
        {
            UserPasswordRoutines.CheckAdmin(admin, adminPwd);
            Db.SavePassword(login, initPwd, UserPasswordState.Reseted, false, null);
        }
    }
}
