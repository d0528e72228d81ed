/*
 * Adapts the library UserPasswordRoutines to COM: one inner instance is created per COM object and
 * every property and method reads or calls it. Each member first checks the inner instance and, if
 * it is null, returns a neutral default, an empty string or a fixed message, or throws in the two
 * send methods. The state flags are read directly on the caller's thread, while policy settings
 * and most operations run on a thread-pool thread via Task.Run and are waited with message
 * pumping. Out values cannot be set inside a lambda, so each such task returns a tuple that is
 * unpacked afterwards.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading.Tasks;

namespace Syvafen.Fenix.Security.COM
{
    [ComVisible(true)]
    [Guid("14B9F1BE-11BB-4F20-9E7C-AAF6ED5D4D6F")]
    [ClassInterface(ClassInterfaceType.None)]
    public class UserPasswordRoutines
        : IUserPasswordRoutines
    {
        /// <summary>
        /// Fixed message put in msgErr, or thrown, when the inner instance is missing; the
        /// non-breaking space keeps the exclamation mark on the same line as the last word.
        /// </summary>
        private const string classNotInitializedErrorMessage = "Třída pro práci s uživatelskými přístupovými údaji není inicializována\u00A0!";
        /// <summary>
        /// Set only by the constructor; all members of this COM object share it, so every flag and
        /// setting read comes from this one instance.
        /// </summary>
        private Syvafen.Fenix.Security.UserPasswordRoutines userPasswordRoutines { get; set; }
        public UserPasswordRoutines()
        {
            // COM activation needs this public parameterless constructor; it creates the single
            // inner instance.
            userPasswordRoutines = new Syvafen.Fenix.Security.UserPasswordRoutines();
        }
        public bool PwdIsValid
        {
            get
            {
                // Flag properties return false when uninitialized, which looks the same to a
                // caller as a genuinely false flag.
                if (userPasswordRoutines == null)
                    return false;
                return userPasswordRoutines.PwdIsValid;
            }
        }
        public bool JeDomenovyUcet
        {
            get
            {
                if (userPasswordRoutines == null)
                    return false;
                return userPasswordRoutines.JeDomenovyUcet;
            }
        }
        public bool OneShotPwd
        {
            get
            {
                if (userPasswordRoutines == null)
                    return false;
                return userPasswordRoutines.OneShotPwd;
            }
        }
        public bool TimeLimitedPwd
        {
            get
            {
                if (userPasswordRoutines == null)
                    return false;
                return userPasswordRoutines.TimeLimitedPwd;
            }
        }
        public object PwdExpirTime
        {
            get
            {
                // Date-like values are typed object so they can be null here and reach COM as an
                // empty VARIANT.
                if (userPasswordRoutines == null)
                    return null;
                return userPasswordRoutines.PwdExpirTime;
            }
        }
        public object PwdIsLockedTo
        {
            get
            {
                if (userPasswordRoutines == null)
                    return null;
                return userPasswordRoutines.PwdIsLockedTo;
            }
        }
        public int RemainingDays
        {
            get
            {
                // Falls back to 32767 (Int16.MaxValue widened to int) rather than 0, so an
                // uninitialized object reports a long time remaining, not an imminent expiry.
                if (userPasswordRoutines == null)
                    return Int16.MaxValue;
                return userPasswordRoutines.RemainingDays;
            }
        }

        public string ExpirationDay {
            get {
                if (userPasswordRoutines == null)
                    return string.Empty;
                return userPasswordRoutines.ExpirationDay;
            }
        }

        public bool PwdIsExpired
        {
            get
            {
                if (userPasswordRoutines == null)
                    return false;
                return userPasswordRoutines.PwdIsExpired;
            }
        }
        public bool PwdIsReseted
        {
            get
            {
                if (userPasswordRoutines == null)
                    return false;
                return userPasswordRoutines.PwdIsReseted;
            }
        }
        public bool PwdErrorState
        {
            get
            {
                if (userPasswordRoutines == null)
                    return false;
                return userPasswordRoutines.PwdErrorState;
            }
        }
        public bool PwdIsTemporarilyBlocked {
            get {
                if (userPasswordRoutines == null)
                    return false;
                return userPasswordRoutines.PwdIsTemporarilyBlocked;
            }
        }
        public int LimitedPwdLifetimeSetting
        {
            get
            {
                // The int settings fall back to 0 when uninitialized.
                if (userPasswordRoutines == null)
                    return default(int);
                // Unlike the flag properties above, the policy settings are read on a thread-pool
                // thread and waited with message pumping; any exception from the getter is
                // rethrown here.
                return Task.Run(() => userPasswordRoutines.LimitedPwdLifetimeSetting).WaitWithMessagePump();
            }
        }

        public int TempPwdLifetimeSetting {
            get {
                if (userPasswordRoutines == null)
                    return default(int);
                return Task.Run(() => userPasswordRoutines.TempPwdLifetimeSetting).WaitWithMessagePump();
            }
        }

        public bool UseTempPwdSetting {
            get {
                if (userPasswordRoutines == null)
                    return false;
                return Task.Run(() => userPasswordRoutines.UseTempPwdSetting).WaitWithMessagePump();
            }
        }

        public bool UseMFA
        {
            get
            {
                if (userPasswordRoutines == null)
                    return false;
                return Task.Run(() => userPasswordRoutines.UseMFA).WaitWithMessagePump();
            }
        }

        public bool UseTimeLimitedPwdSetting
        {
            get
            {
                if (userPasswordRoutines == null)
                    return false;
                return Task.Run(() => userPasswordRoutines.UseTimeLimitedPwdSetting).WaitWithMessagePump();
            }
        }
        public int PwdPolicyLevelSetting
        {
            get
            {
                if (userPasswordRoutines == null)
                    return default(int);
                return Task.Run(() => userPasswordRoutines.PwdPolicyLevelSetting).WaitWithMessagePump();
            }
        }
        public int LoginAttemptCounter
        {
            get
            {
                if (userPasswordRoutines == null)
                    return default(int);
                // Counter and last-attempt values are read directly, without Task.Run.
                return userPasswordRoutines.LoginAttemptCounter;
            }
        }

        public object LoginLastAttempt
        {
            get
            {
                if (userPasswordRoutines == null)
                    return null;
                return userPasswordRoutines.LoginLastAttempt;
            }
        }

        public void SetLoginLastAttempt ()
        {
            // Does nothing when uninitialized, so the call gives no sign of failure.
            if (userPasswordRoutines != null)
                userPasswordRoutines.SetLoginLastAttempt();
        }

        public string TotpEncryptedKey
        {
            get
            {
                if (userPasswordRoutines == null)
                    return string.Empty;
                return userPasswordRoutines.TotpEncryptedKey;
            }
        }

        public string TotpAlgorithm
        {
            get
            {
                if (userPasswordRoutines == null)
                    return string.Empty;
                return userPasswordRoutines.TotpAlgorithm;
            }
        }

        public bool PasswordEmailParamsConfigured
        {
            get
            {
                if (userPasswordRoutines == null)
                    return false;
                return userPasswordRoutines.PasswordEmailParamsConfigured;
            }
        }
        public bool PasswordFound
        {
            get
            {
                if (userPasswordRoutines == null)
                    return false;
                return userPasswordRoutines.PasswordFound;
            }
        }

        public eUserAuthenticationState AuthenticateUser(string login, string password, out object operationToken)
        {
            if (userPasswordRoutines == null)
            {
                operationToken = null;
                return eUserAuthenticationState.Unverified;
            }

            // COM callers always authenticate with the dialog flag on; the interface offers no way
            // to turn it off.
            var withDialog = true;
            // Out parameters cannot be assigned inside the lambda, so the state and token come
            // back as a tuple.
            var tuple = Task.Run(() =>
            {
                var authenticationState = userPasswordRoutines.AuthenticateUser(login, password, withDialog, out var ts);
                return (authenticationState, ts);
            }).WaitWithMessagePump();

            // The token is passed out as object; SendTempPwd and SendNewTempPwd cast it back to
            // ILoginState, so it must be returned unchanged.
            operationToken = tuple.ts;
            return tuple.authenticationState;
        }

        public eUserPasswordState GetUserPasswordState(string login, out object pwdExpirTime)
        {
            if (userPasswordRoutines == null)
            {
                pwdExpirTime = null;
                return eUserPasswordState.Default;
            }
            var tuple = Task.Run(() =>
            {
                // A DateTime? with no value boxes to null, so pwdExpirTime then reaches COM as
                // null; otherwise it holds the boxed DateTime.
                var pwdState = userPasswordRoutines.GetUserPasswordState(login, out DateTime? pET);
                return (pwdState, pET);
            }).WaitWithMessagePump();
            {
                pwdExpirTime = tuple.pET;
                return tuple.pwdState;
            }
        }

        public eUserAuthenticationState ValidatePassword(string login, string password)
        {
            // Unverified is the uninitialized result here as in AuthenticateUser, distinct from
            // NotExists or PasswordIncorrect.
            if (userPasswordRoutines == null)
                return eUserAuthenticationState.Unverified;
            return Task.Run(() => userPasswordRoutines.ValidatePassword(login, password)).WaitWithMessagePump();
        }
        public bool ChangePassword(string login, string oldPassword, string newPassword, out string msgErr)
        {
            // msgErr starts empty, so a successful change returns an empty message.
            msgErr = string.Empty;
            if (userPasswordRoutines == null)
            {
                msgErr = classNotInitializedErrorMessage;
                return false;
            }
            // The library method is called directly on the caller's thread, not via Task.Run, and
            // the task it returns is waited with pumping; its message is copied only on failure.
            var chngPwdResult = userPasswordRoutines.ChangePassword(login, oldPassword, newPassword).WaitWithMessagePump();
            if (!chngPwdResult.result)
            { msgErr = chngPwdResult.msgErr; return false; }
            return true;
        }
        public bool InvalidatePassword(string admin, string password, string login, out string msgErr, bool ErrorFlag = false)
        {
            msgErr = string.Empty;
            if (userPasswordRoutines == null)
            {
                msgErr = classNotInitializedErrorMessage;
                return false;
            }
            try
            {
                // Success means only that no exception was thrown; GetAwaiter().GetResult()
                // rethrows the original exception, so msgErr gets its own message rather than an
                // AggregateException wrapper.
                Task.Run(() => { userPasswordRoutines.InvalidatePassword(admin, password, login, ErrorFlag); }).WaitWithMessagePump();
                return true;
            }
            catch (Exception ex)
            {
                msgErr = ex.Message;
                return false;
            }
        }
        public bool RenameUserPassword(string admin, string password, string login, string newLogin, out string msgErr)
        {
            // result starts false and only the task's result can set it true.
            bool result = false;
            msgErr = string.Empty;
            if (userPasswordRoutines == null)
            {
                msgErr = classNotInitializedErrorMessage;
                return result;
            }
            try
            {
                // Unlike ChangePassword, the library's message is copied on success too, so msgErr
                // may be non-empty when result is true.
                var temp = Task.Run(() => { var v = userPasswordRoutines.RenameUserPassword(admin, password, login, newLogin); return (v.result, v.msgErr); }).WaitWithMessagePump();
                result = temp.result;
                msgErr = temp.msgErr;
                return result;
            }
            catch (Exception ex)
            {
                // After an exception result is still false.
                msgErr = ex.Message;
                return result;
            }
        }
        public bool SendTempPwd(object operationToken, string login)
        {
            // Throws instead of returning false; a COM caller sees this as a failed call rather
            // than a false result.
            if (userPasswordRoutines == null)
                throw new Exception(classNotInitializedErrorMessage);
            // A token not created by AuthenticateUser fails the cast with InvalidCastException
            // inside the task, which is rethrown to the caller.
            return Task.Run(() => userPasswordRoutines.SendTempPwd((ILoginState)operationToken, login)).WaitWithMessagePump();
        }

        public bool SendNewTempPwd(object operationToken, string login)
        {
            // Same guard and token rules as SendTempPwd.
            if (userPasswordRoutines == null)
                throw new Exception(classNotInitializedErrorMessage);
            return Task.Run(() => userPasswordRoutines.SendNewTempPwd((ILoginState)operationToken, login)).WaitWithMessagePump();
        }
    }
}
