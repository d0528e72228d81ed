/*
 * Dual COM interface for the emergency password reset flow; CreateRequest must run first, or the
 * other two members return empty or false.
 */
using System;
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.Security.COM
{
    [ComVisible(true)]
    [Guid("05788D8B-B1C1-4721-81AB-6949328FFE75")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IEmergencyResetRequest
    {
        void CreateRequest(string login, string path, int minutesValid);

        string getRemainingTime();

        bool ResetUserPassword(string password, string confirmResponseFilePath, out string msgErr);
    }
}
