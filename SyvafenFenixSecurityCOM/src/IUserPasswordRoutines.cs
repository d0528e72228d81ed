/*
 * Declares the COM contract for password state, policy settings and authentication, plus the two
 * enums its methods return. The interface is dual, so scripts reach it late-bound and compiled
 * clients through the vtable, which makes member order part of the contract. Values typed object
 * travel as VARIANTs and can be empty when the implementation returns null.
 */
using System;
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.Security.COM
{
    [ComVisible(true)]
    [Guid("5E2F8858-1A20-4122-991C-39C7EC3BBD53")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface
        IUserPasswordRoutines
    {
        bool PwdIsValid { get; }
        bool JeDomenovyUcet { get; }
        bool OneShotPwd { get; }
        bool TimeLimitedPwd { get; }
        object PwdExpirTime { get; }
        object PwdIsLockedTo { get; }
        int RemainingDays { get; }
        string ExpirationDay { get; }
        bool PwdIsExpired { get; }
        bool PwdIsReseted { get; }
        bool PwdErrorState { get; }
        bool PwdIsTemporarilyBlocked { get; }
        int LimitedPwdLifetimeSetting { get; }
        int TempPwdLifetimeSetting { get; }
        bool UseTempPwdSetting { get; }
        bool UseMFA { get; }
        bool UseTimeLimitedPwdSetting { get; }
        int LoginAttemptCounter { get; }
        int PwdPolicyLevelSetting { get; }
        object LoginLastAttempt { get; }
        void SetLoginLastAttempt();
        string TotpEncryptedKey { get; }
        string TotpAlgorithm { get; }
        bool PasswordEmailParamsConfigured { get; }
        bool PasswordFound { get; }

        /// <summary>
        /// operationToken comes back opaque and must be handed back unchanged to SendTempPwd or
        /// SendNewTempPwd.
        /// </summary>
        eUserAuthenticationState AuthenticateUser(string login, string password, out object operationToken);
        eUserPasswordState GetUserPasswordState(string login, out object pwdExpirTime);
        eUserAuthenticationState ValidatePassword(string login, string password);
        bool ChangePassword(string login, string oldPassword, string newPassword, out string msgErr);
        /// <summary>
        /// ErrorFlag is optional, so COM clients may omit it and get false.
        /// </summary>
        bool InvalidatePassword(string admin, string password, string login, out string msgErr, bool ErrorFlag = false);
        bool RenameUserPassword(string admin, string password, string login, string newLogin, out string msgErr);
        bool SendTempPwd(object operationToken, string login);
        bool SendNewTempPwd(object operationToken, string login);
    }
    /// <summary>
    /// COM clients see only the raw integers, so these explicit values must not be renumbered.
    /// </summary>
    [ComVisible(true)]
    [Guid("1FD080EC-5353-4F79-9E7B-78BC59A92F31")]
    public enum eUserAuthenticationState
    {
        Validated = 0,
        NotExists = 1,
        PasswordIncorrect = 2,
        Unverified = 3,
        PasswordIsReseted = 4,
        OneShotPassword = 5,
        PasswordIsExpired = 6,
        OneShotPasswordExpired = 7,
        TemporarilyBlocked = 8,
        AuthenticationError = 9
    }
    /// <summary>
    /// Returned by GetUserPasswordState; Default is also what the implementation returns when
    /// uninitialized.
    /// </summary>
    [ComVisible(true)]
    [Guid("18086E3A-7880-44A0-B0E0-B0F93F7DBA0B")]
    public enum eUserPasswordState
    {
        Default = 0,
        TempPwdActivated = 1,
        Reseted = 2,
        ErrorFlag = 3,
    }
}
