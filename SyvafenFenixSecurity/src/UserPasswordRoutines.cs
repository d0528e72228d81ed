/*
 * Authenticates a login against its stored password record and exposes that record's state through
 * the properties. Check loads the record through Load, which fills the properties, then verifies
 * the hash and, when recording, updates the attempt counter and lock in sec_pwd. AuthenticateUser
 * also returns an ILoginState snapshot, and SendTempPwd and SendNewTempPwd only e-mail a one-shot
 * password when that snapshot names the same login in an allowed state. The static password
 * change, policy check and administrator check are also called from EmergencyResetRequest and
 * UserPasswordSecurity. The properties always describe whichever login was loaded last.
 */
using System;
using System.Globalization;
using System.Net.Mail;
using System.Threading.Tasks;
using Syvafen.Fenix.Security.COM;

namespace Syvafen.Fenix.Security
{
    /// <summary>
    /// What AuthenticateUser found, handed back by the caller to SendTempPwd / SendNewTempPwd.
    /// </summary>
    public interface ILoginState
    {
        string Login { get; }
        eUserAuthenticationState State { get; }
        DateTime Time { get; }
    }

    /// <summary>
    /// Only AuthenticateUser creates these. Callers see them through ILoginState, so code outside
    /// the assembly cannot set the properties.
    /// </summary>
    internal class LoginState : ILoginState
    {
        public string Login { get; set; }
        public eUserAuthenticationState State { get; set; }
        public DateTime Time { get; set; }
    }

    /// <summary>
    /// Authentication with the full state of a user's password: expiry, one-shot (temporary) passwords,
    /// the lock after failed attempts, reset and error flags, the MFA key; password changes, the
    /// administrator's reset and rename, and temporary passwords sent by e-mail.
    /// </summary>
    public class UserPasswordRoutines
    {
        /// <summary>
        /// Holds the login passed to the last Check, even one without a record. SetLoginLastAttempt
        /// writes to this login.
        /// </summary>
        private string lastLogin;

        public bool PwdIsValid { get; private set; }
        public bool JeDomenovyUcet { get; private set; }
        public bool OneShotPwd { get; private set; }
        public bool TimeLimitedPwd { get; private set; }
        public DateTime? PwdExpirTime { get; private set; }
        public DateTime? PwdIsLockedTo { get; private set; }
        /// <summary>
        /// Load also gives Int16.MaxValue when the record has no expiry date, so this value reads
        /// as no expiry.
        /// </summary>
        public int RemainingDays { get; private set; } = Int16.MaxValue;
        public string ExpirationDay { get; private set; } = string.Empty;
        public bool PwdIsExpired { get; private set; }
        public bool PwdIsReseted { get; private set; }
        public bool PwdErrorState { get; private set; }
        public bool PwdIsTemporarilyBlocked { get; private set; }
        public int LoginAttemptCounter { get; private set; }
        public DateTime? LoginLastAttempt { get; private set; }
        public string TotpEncryptedKey { get; private set; } = string.Empty;
        public string TotpAlgorithm { get; private set; } = string.Empty;
        public bool PasswordFound { get; private set; }

        /// <summary>
        /// These settings call Db on each access, and nothing is cached here.
        /// </summary>
        public int LimitedPwdLifetimeSetting => Db.IntSetting("LimitedPwdLifetime");
        public int TempPwdLifetimeSetting => Db.IntSetting("TempPwdLifetime");
        public bool UseTempPwdSetting => Db.BoolSetting("UseTempPwd");
        public bool UseMFA => Db.BoolSetting("UseMFA");
        public bool UseTimeLimitedPwdSetting => Db.BoolSetting("UseTimeLimitedPwd");
        public int PwdPolicyLevelSetting => Db.IntSetting("PwdPolicyLevel");
        /// <summary>
        /// Both SmtpHost and SmtpFrom must be non-empty. SmtpPort may be left unset, because
        /// SendTemporary then uses port 25.
        /// </summary>
        public bool PasswordEmailParamsConfigured => !string.IsNullOrEmpty(Db.Setting("SmtpHost")) && !string.IsNullOrEmpty(Db.Setting("SmtpFrom"));

        public UserPasswordRoutines()
        {
            new Connection();
        }

        /// <summary>
        /// Checks the password and records the attempt: a wrong password raises the counter, and at
        /// MaxLoginAttempts the account is locked for LockMinutes; a right one clears the counter.
        /// withDialog: the caller shows its own dialogs for the state returned.
        /// </summary>
        public eUserAuthenticationState AuthenticateUser(string login, string password, bool withDialog, out ILoginState loginState)
        {
            var state = Check(login, password, true);
            // The snapshot keeps the login and the resulting state, which SendTemporary later
            // compares against its allowed states.
            loginState = new LoginState { Login = login, State = state, Time = DateTime.Now };
            return state;
        }

        /// <summary>As AuthenticateUser, without recording the attempt.</summary>
        public eUserAuthenticationState ValidatePassword(string login, string password)
        {
            return Check(login, password, false);
        }

        private eUserAuthenticationState Check(string login, string password, bool record)
        {
            try
            {
                // This is set before the lookup, so SetLoginLastAttempt targets this login even
                // when the record is missing or the check throws.
                lastLogin = login;
                var row = Load(login);
                if (row == null) return eUserAuthenticationState.NotExists;
                // A lock still in force ends the check before the hash is verified, so attempts
                // made while locked are not counted. Once locked_to has passed, the check goes on
                // normally.
                if (PwdIsTemporarilyBlocked) return eUserAuthenticationState.TemporarilyBlocked;
                if (!PasswordHash.Verify(password, (string)row["pwd_hash"]))
                {
                    PwdIsValid = false;
                    if (record)
                    {
                        LoginAttemptCounter++;
                        LoginLastAttempt = DateTime.Now;
                        int max = Db.IntSetting("MaxLoginAttempts");
                        // Example: with MaxLoginAttempts 3 and LockMinutes 15, the third wrong
                        // password sets the counter to 3 and locks the account for 15 minutes. Any
                        // later wrong password locks it again, because the counter stays at or
                        // above 3 until a right password clears it. A MaxLoginAttempts of 0
                        // disables locking, and a count below max writes NULL to locked_to.
                        PwdIsLockedTo = max > 0 && LoginAttemptCounter >= max ? DateTime.Now.AddMinutes(Db.IntSetting("LockMinutes")) : (DateTime?)null;
                        PwdIsTemporarilyBlocked = PwdIsLockedTo.HasValue;
                        // The counter, the time and the lock (or NULL) are written in one
                        // statement.
                        Db.Execute("UPDATE sec_pwd SET attempt_counter = ?, last_attempt = ?, locked_to = ? WHERE login = ?", LoginAttemptCounter, LoginLastAttempt, PwdIsLockedTo, login);
                    }
                    return eUserAuthenticationState.PasswordIncorrect;
                }
                PwdIsValid = true;
                if (record)
                {
                    LoginAttemptCounter = 0;
                    // A right password clears the counter and the lock, but last_attempt keeps its
                    // old value.
                    Db.Execute("UPDATE sec_pwd SET attempt_counter = 0, locked_to = NULL WHERE login = ?", login);
                }
                // The order sets precedence: a reset or error flag wins over a one-shot password,
                // and a one-shot password wins over plain expiry. So an expired one-shot password
                // gives OneShotPasswordExpired, not PasswordIsExpired.
                if (PwdIsReseted || PwdErrorState) return eUserAuthenticationState.PasswordIsReseted;
                if (OneShotPwd) return PwdIsExpired ? eUserAuthenticationState.OneShotPasswordExpired : eUserAuthenticationState.OneShotPassword;
                if (PwdIsExpired) return eUserAuthenticationState.PasswordIsExpired;
                return eUserAuthenticationState.Validated;
            }
            catch (Exception)
            {
                // Any exception, such as a database or cast failure, becomes AuthenticationError.
                // The properties may then hold a partly loaded state.
                return eUserAuthenticationState.AuthenticationError;
            }
        }

        /// <summary>Reads the password record into the state properties; null when the login has none.</summary>
        private System.Collections.Generic.Dictionary<string, object> Load(string login)
        {
            var row = Db.PasswordRecord(login);
            PasswordFound = row != null;
            // These two values are set before the null return, so they are current even for a
            // login without a record. A null scalar, meaning no sec_user row, counts as not a
            // domain account. The remaining properties are only set when a record exists.
            JeDomenovyUcet = Convert.ToInt32(Db.Scalar("SELECT domain_account FROM sec_user WHERE login = ?", login) ?? 0) != 0;
            if (row == null) return null;
            var state = (UserPasswordState)Convert.ToInt16(row["pwd_state"]);
            OneShotPwd = Convert.ToInt32(row["one_shot"]) != 0;
            TimeLimitedPwd = Convert.ToInt32(row["time_limited"]) != 0;
            PwdExpirTime = row["pwd_expir"] as DateTime?;
            // An expiry time equal to now already counts as expired.
            PwdIsExpired = PwdExpirTime.HasValue && PwdExpirTime.Value <= DateTime.Now;
            // The days are rounded up: an expiry 1.2 days away gives 2, and a past expiry gives 0.
            RemainingDays = PwdExpirTime.HasValue ? Math.Max(0, (int)Math.Ceiling((PwdExpirTime.Value - DateTime.Now).TotalDays)) : Int16.MaxValue;
            ExpirationDay = PwdExpirTime.HasValue ? PwdExpirTime.Value.ToString("d.M.yyyy", CultureInfo.InvariantCulture) : string.Empty;
            PwdIsReseted = state == UserPasswordState.Reseted;
            PwdErrorState = state == UserPasswordState.ErrorFlag;
            LoginAttemptCounter = Convert.ToInt32(row["attempt_counter"]);
            LoginLastAttempt = row["last_attempt"] as DateTime?;
            PwdIsLockedTo = row["locked_to"] as DateTime?;
            // locked_to stays in the record after it passes, until a right password clears it.
            // Only a time still in the future blocks the login.
            PwdIsTemporarilyBlocked = PwdIsLockedTo.HasValue && PwdIsLockedTo.Value > DateTime.Now;
            // With MFA off, both values are empty whatever the record stores.
            TotpEncryptedKey = UseMFA ? row["totp_key"] as string ?? string.Empty : string.Empty;
            TotpAlgorithm = UseMFA ? row["totp_alg"] as string ?? string.Empty : string.Empty;
            return row;
        }

        /// <summary>Records now as the last attempt of the login last authenticated.</summary>
        public void SetLoginLastAttempt()
        {
            // Nothing is written before any Check has run.
            if (lastLogin == null) return;
            LoginLastAttempt = DateTime.Now;
            Db.Execute("UPDATE sec_pwd SET last_attempt = ? WHERE login = ?", LoginLastAttempt, lastLogin);
        }

        public eUserPasswordState GetUserPasswordState(string login, out DateTime? pwdExpirTime)
        {
            var row = Load(login);
            pwdExpirTime = PwdExpirTime;
            // A missing record reports Default. A one-shot flag overrides the stored state, and
            // otherwise the stored pwd_state number is read directly as eUserPasswordState.
            if (row == null) return eUserPasswordState.Default;
            if (OneShotPwd) return eUserPasswordState.TempPwdActivated;
            return (eUserPasswordState)Convert.ToInt16(row["pwd_state"]);
        }

        /// <summary>
        /// The old password must be right (a one-shot, reset or expired one is accepted, that is why it is
        /// being changed); the new one must meet the policy and differ from the old.
        /// </summary>
        public Task<(bool result, string msgErr)> ChangePassword(string login, string oldPassword, string newPassword)
        {
            return Task.Run(() => ChangePasswordNow(login, oldPassword, newPassword));
        }

        internal static (bool result, string msgErr) ChangePasswordNow(string login, string oldPassword, string newPassword)
        {
            var row = Db.PasswordRecord(login);
            if (row == null) return (false, "Uživatel " + login + " nemá uložené heslo.");
            // Only the hash is checked here, so a reset, expired or one-shot old password is
            // accepted.
            if (!PasswordHash.Verify(oldPassword, (string)row["pwd_hash"])) return (false, "Původní heslo není správné.");
            // The comparison is exact and case-sensitive, so a new password differing only in
            // letter case passes.
            if (newPassword == oldPassword) return (false, "Nové heslo musí být jiné než původní.");
            string policy = PolicyError(newPassword, Db.IntSetting("PwdPolicyLevel"));
            if (policy != null) return (false, policy);
            // Saving with Default state and one_shot false replaces any reset or temporary state
            // and sets the normal expiry.
            Db.SavePassword(login, newPassword, UserPasswordState.Default, false, Db.NormalExpiry());
            return (true, string.Empty);
        }

        /// <summary>
        /// Level 0: any password; 1: at least 8 characters; 2: also upper and lower case letters and a digit;
        /// 3: also a special character.
        /// </summary>
        internal static string PolicyError(string password, int level)
        {
            // A null password is treated as empty, so it fails from level 1 on and passes at level
            // 0.
            password = password ?? "";
            if (level >= 1 && password.Length < 8) return "Heslo musí mít alespoň 8 znaků.";
            if (level >= 2 && !(HasAny(password, char.IsUpper) && HasAny(password, char.IsLower) && HasAny(password, char.IsDigit)))
                return "Heslo musí obsahovat velké a malé písmeno a číslici.";
            // Example: "Abcdefg1" passes level 2 but fails level 3. Any character that is not a
            // letter or digit counts as special, spaces included. Levels above 3 behave like 3.
            if (level >= 3 && !HasAny(password, c => !char.IsLetterOrDigit(c))) return "Heslo musí obsahovat zvláštní znak.";
            return null;
        }

        private static bool HasAny(string s, Func<char, bool> test)
        {
            foreach (char c in s) if (test(c)) return true;
            return false;
        }

        /// <summary>The administrator resets the user's password (errorFlag: marks it as in error instead).</summary>
        public void InvalidatePassword(string admin, string password, string login, bool errorFlag)
        {
            CheckAdmin(admin, password);
            // Zero affected rows means the login has no record. A failed administrator check
            // throws before any update.
            if (Db.Execute("UPDATE sec_pwd SET pwd_state = ? WHERE login = ?", (short)(errorFlag ? UserPasswordState.ErrorFlag : UserPasswordState.Reseted), login) == 0)
                throw new InvalidOperationException("Uživatel " + login + " nemá uložené heslo.");
        }

        public (bool result, string msgErr) RenameUserPassword(string admin, string password, string login, string newLogin)
        {
            try
            {
                CheckAdmin(admin, password);
            }
            catch (Exception ex)
            {
                // Unlike InvalidatePassword, this method returns administrator errors as a message
                // instead of throwing.
                return (false, ex.Message);
            }
            // The new login is checked before the update, so the rename never produces two records
            // for one login.
            if (Db.PasswordRecord(newLogin) != null) return (false, "Uživatel " + newLogin + " už heslo má.");
            if (Db.Execute("UPDATE sec_pwd SET login = ? WHERE login = ?", newLogin, login) == 0) return (false, "Uživatel " + login + " nemá uložené heslo.");
            return (true, string.Empty);
        }

        internal static void CheckAdmin(string admin, string password)
        {
            var row = Db.PasswordRecord(admin);
            // An unknown administrator and a wrong password give the same message.
            if (row == null || !PasswordHash.Verify(password, (string)row["pwd_hash"]))
                throw new UnauthorizedAccessException("Jméno nebo heslo správce není správné.");
            // A missing sec_user row or a NULL is_admin counts as not an administrator.
            if (Convert.ToInt32(Db.Scalar("SELECT is_admin FROM sec_user WHERE login = ?", admin) ?? 0) == 0)
                throw new UnauthorizedAccessException("Uživatel " + admin + " není správce.");
        }

        /// <summary>
        /// A forgotten, expired or reset password: a temporary one-shot password valid TempPwdLifetime minutes
        /// goes to the user's e-mail.
        /// </summary>
        public bool SendTempPwd(ILoginState loginState, string login)
        {
            // These are the states in which AuthenticateUser found the stored password unusable or
            // rejected, or the account locked.
            return SendTemporary(loginState, login, eUserAuthenticationState.PasswordIncorrect, eUserAuthenticationState.PasswordIsExpired, eUserAuthenticationState.PasswordIsReseted, eUserAuthenticationState.TemporarilyBlocked);
        }

        /// <summary>A new temporary password in place of an expired (or unused) temporary one.</summary>
        public bool SendNewTempPwd(ILoginState loginState, string login)
        {
            return SendTemporary(loginState, login, eUserAuthenticationState.OneShotPasswordExpired, eUserAuthenticationState.OneShotPassword);
        }

        private bool SendTemporary(ILoginState loginState, string login, params eUserAuthenticationState[] allowed)
        {
            // The login is compared case-insensitively, and the state must be one of the allowed
            // states. The snapshot's Time is not examined.
            if (loginState == null || !string.Equals(loginState.Login, login, StringComparison.OrdinalIgnoreCase) || Array.IndexOf(allowed, loginState.State) < 0)
                return false;
            // When temporary passwords are off, SMTP is unconfigured or the user has no e-mail,
            // the method returns false without raising an error.
            if (!UseTempPwdSetting || !PasswordEmailParamsConfigured) return false;
            string email = Db.Scalar("SELECT email FROM sec_user WHERE login = ?", login) as string;
            if (string.IsNullOrEmpty(email)) return false;
            int minutes = TempPwdLifetimeSetting;
            // The password has 10 characters, with at least one upper case letter, one lower case
            // letter and one digit, and no special characters.
            string temp = UserPasswordSecurity.GenerateRandomPassword(10, true, true, true, false);
            // The temporary password is stored before the mail goes out. If Send throws, the
            // password stays saved and the exception reaches the caller.
            Db.SavePassword(login, temp, UserPasswordState.TempPwdActivated, true, DateTime.Now.AddMinutes(minutes));
            // A SmtpPort of 0, which includes an unset port, falls back to 25.
            using (var smtp = new SmtpClient(Db.Setting("SmtpHost"), Db.IntSetting("SmtpPort") == 0 ? 25 : Db.IntSetting("SmtpPort")))
            using (var mail = new MailMessage(Db.Setting("SmtpFrom"), email))
            {
                mail.Subject = "Fenix: dočasné heslo";
                mail.Body = "Vaše dočasné heslo pro přihlášení uživatele " + login + " je: " + temp + Environment.NewLine +
                            "Platí " + minutes + " minut a jen pro jedno přihlášení; poté si zvolte nové heslo.";
                mail.BodyEncoding = System.Text.Encoding.UTF8;
                mail.SubjectEncoding = System.Text.Encoding.UTF8;
                smtp.Send(mail);
            }
            return true;
        }
    }
}
