using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Threading.Tasks;

namespace Syvafen.Fenix.Security
{
    /// <summary>
    /// Emergency reset of a password without an administrator: CreateRequest writes a request file
    /// (login, request ID, validity) for the support, which answers with a confirmation file whose code is
    /// HMAC-SHA256 under the key set in sec_setting "EmergencyKey" over "login|request|valid-to";
    /// ResetUserPassword checks it within the validity and sets the new password.
    /// </summary>
    public class EmergencyResetRequest
    {
        private string login;
        private string requestId;
        private DateTime validTo;

        public EmergencyResetRequest()
        {
            new Connection();
        }

        /// <summary>path: the request file to write.</summary>
        public Task CreateRequest(string login, string path, int minutesValid)
        {
            return Task.Run(() =>
            {
                if (Db.PasswordRecord(login) == null && Db.Scalar("SELECT login FROM sec_user WHERE login = ?", login) == null)
                    throw new InvalidOperationException("Uživatel " + login + " neexistuje.");
                this.login = login;
                requestId = Guid.NewGuid().ToString("N").ToUpperInvariant();
                validTo = DateTime.Now.AddMinutes(minutesValid);
                File.WriteAllLines(path, new[] { "Login=" + login, "Request=" + requestId, "ValidTo=" + ValidToText });
            });
        }

        private string ValidToText => validTo.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture);

        /// <summary>The time left as m:ss, 0:00 once the request has expired.</summary>
        public string getRemainingTime()
        {
            if (requestId == null) return string.Empty;
            var left = validTo - DateTime.Now;
            if (left < TimeSpan.Zero) left = TimeSpan.Zero;
            return ((int)left.TotalMinutes).ToString(CultureInfo.InvariantCulture) + ":" + left.Seconds.ToString("00", CultureInfo.InvariantCulture);
        }

        /// <summary>The confirmation code the support computes for a request.</summary>
        public static string ConfirmationCode(string key, string login, string requestId, string validTo)
        {
            using (var hmac = new HMACSHA256(Encoding.UTF8.GetBytes(key)))
                return Convert.ToBase64String(hmac.ComputeHash(Encoding.UTF8.GetBytes(login + "|" + requestId + "|" + validTo)));
        }

        public Task<(bool result, string msgErr)> ResetUserPassword(string password, string confirmResponseFilePath)
        {
            return Task.Run(() =>
            {
                if (requestId == null) return (false, "Požadavek na potvrzení změny nebyl vytvořen\u00A0!");
                if (DateTime.Now > validTo) return (false, "Platnost požadavku vypršela.");
                if (!File.Exists(confirmResponseFilePath)) return (false, "Soubor s potvrzením nebyl nalezen.");
                var values = File.ReadAllLines(confirmResponseFilePath).Select(l => l.Split(new[] { '=' }, 2)).Where(p => p.Length == 2)
                    .ToDictionary(p => p[0].Trim(), p => p[1].Trim(), StringComparer.OrdinalIgnoreCase);
                string key = Db.Setting("EmergencyKey");
                if (string.IsNullOrEmpty(key)) return (false, "Nouzová obnova hesla není nastavena.");
                if (!values.TryGetValue("Request", out var request) || request != requestId || !values.TryGetValue("Confirm", out var code)
                    || code != ConfirmationCode(key, login, requestId, ValidToText))
                    return (false, "Potvrzení nepatří k požadavku.");
                string policy = UserPasswordRoutines.PolicyError(password, Db.IntSetting("PwdPolicyLevel"));
                if (policy != null) return (false, policy);
                Db.SavePassword(login, password, UserPasswordState.Default, false, Db.NormalExpiry());
                requestId = null;
                return (true, string.Empty);
            });
        }
    }
}
