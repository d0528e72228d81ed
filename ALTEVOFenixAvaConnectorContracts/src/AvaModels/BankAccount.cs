/*
 * String-keyed bank account entity holding IBAN, BBAN and SWIFT as plain strings; its type is
 * referenced only through TypeId, which the constructor presets to a fixed default string.
 */
using ALTEVO.Core.Domain;
using ALTEVO.Core.Localization;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    /// <summary>
    /// Bankovní spojení.
    /// </summary>
    public class BankAccount : BaseEntity<string>
    {
        #region Constructors
        public BankAccount()
        {
            TypeId = "Main.BankAccountType.00000000-0000-0000-0000-000000000000";
        }
        #endregion

        #region Properties
        public string IBAN { get; set; }

        public string BBAN { get; set; }

        public string SWIFT { get; set; }

        public string TypeId { get; set; }
        #endregion
    }
}
