/*
 * Adapts the library UserPasswordSecurity to COM. Every call except GenerateRandomPassword builds
 * a fresh inner instance, some on a thread-pool thread via Task.Run and some directly, with each
 * task waited by message pumping, so no inner instance outlives a call. The one value kept between
 * calls is pwdFound: LogIn and VerifyPassword copy it from the inner instance, ChangePassword and
 * the singular convert method set it after their outcome, and LogOut and DeleteUserPasswordData
 * clear it.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading.Tasks;

namespace Syvafen.Fenix.Security.COM
{
    [ComVisible(true)]
    [Guid("C5D691FC-3E45-4CBA-956B-32401B4848A2")]
    [ClassInterface(ClassInterfaceType.None)]
    public class UserPasswordSecurity
        : IUserPasswordSecurity
    {
        /// <summary>
        /// Other methods, including PasswordExists, the plural convert method and
        /// SetInitialPassword, leave it unchanged.
        /// </summary>
        private bool pwdFound;
        public bool PasswordFound { get { return pwdFound; } private set { pwdFound = value; } }

        public bool LogIn(string login, string password)
        {
            // The inner instance lives only in the lambda, so PasswordFound is read there and
            // returned with the login result as a tuple.
            var temp = Task.Run(() => { var ups = new Syvafen.Fenix.Security.UserPasswordSecurity(); var v = ups.LogIn(login, password); bool pf = ups.PasswordFound; return (v, pf); }).WaitWithMessagePump();
            var result = temp.v;
            pwdFound = temp.pf;
            return result;
        }
        public void LogOut()
        {
            // Runs directly on the caller's thread; pwdFound is cleared whatever the inner call
            // does, unless it throws.
            var ups = new Syvafen.Fenix.Security.UserPasswordSecurity();
            ups.LogOut();
            pwdFound = false;
        }
        public bool VerifyPassword(string login, string password)
        {
            var temp = Task.Run(() => { var ups = new Syvafen.Fenix.Security.UserPasswordSecurity(); var v = ups.VerifyPassword(login, password); bool pf = ups.PasswordFound; return (v, pf); }).WaitWithMessagePump();
            var result = temp.v;
            pwdFound = temp.pf;
            return result;
        }
        public bool PasswordExists(string login)
        {
            return Task.Run(() => { var ups = new Syvafen.Fenix.Security.UserPasswordSecurity(); return ups.PasswordExists(login); }).WaitWithMessagePump();
        }
        public string GenerateRandomPassword(int length, bool useUpper, bool useLower, bool useDigits, bool useSpecial)
        {
            // Static library call; no instance is created.
            return Task.Run(() => Syvafen.Fenix.Security.UserPasswordSecurity.GenerateRandomPassword(length, useUpper, useLower, useDigits, useSpecial)).WaitWithMessagePump();
        }
        public void DeleteUserPasswordData(string login)
        {
            Task.Run(() =>
            {
                var ups = new Syvafen.Fenix.Security.UserPasswordSecurity();
                ups.DeleteUserPasswordData(login);
            }).WaitWithMessagePump();
            // Reached only after the task completes; if deletion throws, the exception propagates
            // first and pwdFound keeps its previous value.
            pwdFound = false;

        }
        /// <summary>
        /// Not part of IUserPasswordSecurity, and the class exposes no class interface, so only
        /// .NET callers reach it; pwdFound is untouched.
        /// </summary>
        public bool ChangeUserLogin(string login, string newLogin, string oldPassword, string newPassword, out string msgErr)
        {
            var ups = new Syvafen.Fenix.Security.UserPasswordSecurity();
            var temp = ups.ChangeUserLogin(login, newLogin, oldPassword, newPassword).WaitWithMessagePump();
            bool result = temp.result;
            msgErr = temp.msgErr;
            return result;
        }

        public bool ConvertAndSaveOldUserPassword(string login, string password, out string msgErr, bool checkPwdFormat = false, bool deleteOldPwds = false)
        {
            msgErr = string.Empty;
            var ups = new Syvafen.Fenix.Security.UserPasswordSecurity();
            // Called on the caller's thread, not via Task.Run, with the returned task waited by
            // pumping.
            var temp = ups.ConvertAndSaveOldUserPassword(login, password, checkPwdFormat, deleteOldPwds).WaitWithMessagePump();
            bool result = temp.result;
            if (!result)
            {
                msgErr = temp.msgErr;
                // pwdFound follows the outcome, not the inner PasswordFound: false on failure,
                // true on success.
                pwdFound = false;
                return false;
            }
            pwdFound = true;
            return result;
        }

        public bool ConvertAndSaveOldUserPasswords(string login, string password, out string msgErr, bool checkPwdFormat = false, bool deleteOldPwds = false)
        {
            msgErr = string.Empty;
            var ups = new Syvafen.Fenix.Security.UserPasswordSecurity();
            var temp = ups.ConvertAndSaveOldUserPasswords(login, password, checkPwdFormat, deleteOldPwds).WaitWithMessagePump();
            bool result = temp.result;
            if (!result)
            {
                msgErr = temp.msgErr;
                return false;
            }
            // Unlike the singular form, pwdFound is not updated.
            return result;
        }
        public void RemoveOrphanedPasswords()
        {
            Task.Run(() =>
            {
                var ups = new Syvafen.Fenix.Security.UserPasswordSecurity();
                ups.RemoveOrphanedPasswords();
            }).WaitWithMessagePump();
        }
        public bool ChangePassword(string login, string oldPassword, string newPassword, out string msgErr)
        {
            msgErr = string.Empty;
            var ups = new Syvafen.Fenix.Security.UserPasswordSecurity();
            var temp = ups.ChangePassword(login, oldPassword, newPassword).WaitWithMessagePump();
            bool result = temp.result;
            if (!result)
            {
                msgErr = temp.msgErr;
                // On failure pwdFound comes from the instance used for this attempt; on success it
                // is forced to true.
                pwdFound = ups.PasswordFound;
                return false;
            }
            pwdFound = true;
            return result;
        }
        public bool SetInitialPassword(string admin, string adminPwd, string login, string initPwd, out string msgErr)
        {
            msgErr = string.Empty;
            try
            {
                Task.Run(() =>
                {
                    var ups = new Syvafen.Fenix.Security.UserPasswordSecurity();
                    ups.SetInitialPassword(admin, adminPwd, login, initPwd);
                }).WaitWithMessagePump();

                // Success means only that the task finished without an exception.
                return true;
            }
            catch (Exception eee)
            {
                // msgErr is still empty here, so it ends up as just the exception message, which
                // GetAwaiter().GetResult() rethrows unwrapped.
                msgErr = msgErr + eee.Message;
                return false;
            }            
        }        
    }
}
