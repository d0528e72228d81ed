/*
 * Dual COM interface for login, password verification, random password generation and migration of
 * old passwords. PasswordFound is its only state, and the implementing class updates it from some
 * of these calls. ChangeUserLogin on that class is not listed here, so COM clients cannot reach
 * it.
 */
using Syvafen.Fenix.Security.COM;
using System;
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.Security.COM
{
    [ComVisible(true)]
    [Guid("1096A230-87FC-4857-B790-0361A535C61D")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IUserPasswordSecurity
    {
        bool PasswordFound { get; }

        bool LogIn(string login, string password);
        void LogOut();
        bool VerifyPassword(string login, string password);
        bool PasswordExists(string login);
        string GenerateRandomPassword(int length, bool useUpper, bool useLower, bool useDigits, bool useSpecial);
        void DeleteUserPasswordData(string login);
        /// <summary>
        /// The singular and plural convert methods share a signature; only the singular one updates
        /// PasswordFound.
        /// </summary>
        bool ConvertAndSaveOldUserPassword(string login, string password, out string msgErr, bool checkPwdFormat = false, bool deleteOldPwds = false);
        bool ConvertAndSaveOldUserPasswords(string login, string password, out string msgErr, bool checkPwdFormat = false, bool deleteOldPwds = false);
        void RemoveOrphanedPasswords();
        bool ChangePassword(string login, string oldPassword, string newPassword, out string msgErr);
        bool SetInitialPassword(string admin, string adminPwd, string login, string initPwd, out string msgErr);
    }
}
