/*
 * Wraps the library emergency reset request for COM: CreateRequest builds and stores the inner
 * request, and getRemainingTime and ResetUserPassword then work on that stored instance. Each
 * library task is waited with message pumping, so the COM caller's thread keeps dispatching window
 * messages until it finishes, and any exception from the task is rethrown to the caller.
 */
using Syvafen.Fenix.Security;
using System;
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.Security.COM
{
    [ComVisible(true)]
    [Guid("696EAA85-6511-4A05-BA98-C0E9E4826AAA")]
    [ClassInterface(ClassInterfaceType.None)]
    public class EmergencyResetRequest : IEmergencyResetRequest
    {
        private Syvafen.Fenix.Security.EmergencyResetRequest emergencyResetRequest;

        public void CreateRequest(string login, string path, int minutesValid)
        {
            // Replaces any earlier request, so later calls always work on the latest one.
            emergencyResetRequest = new Syvafen.Fenix.Security.EmergencyResetRequest();
            emergencyResetRequest.CreateRequest(login, path, minutesValid).WaitWithMessagePump();
        }

        public string getRemainingTime()
        {
            if (emergencyResetRequest == null)
                return string.Empty;
            return emergencyResetRequest.getRemainingTime();
        }

        public bool ResetUserPassword(string password, string confirmResponseFilePath, out string msgErr)
        {
            // Without a prior CreateRequest this fails with a fixed message instead of throwing.
            if (emergencyResetRequest == null)
            {
                msgErr = "Požadavek na potvrzení změny nebyl vytvořen\u00A0!";
                return false;
            }

            var result = emergencyResetRequest.ResetUserPassword(password, confirmResponseFilePath).WaitWithMessagePump();
            msgErr = result.msgErr;
            return result.result;
        }
    }
}
