/*
 * Model form of BankAccount with the same IBAN, BBAN and SWIFT strings, but with the account type
 * nested as a BankAccountTypeModel instead of a TypeId string.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Localization;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    /// <summary>
    /// Bankovní spojení.
    /// </summary>
    public class BankAccountModel : BaseEntityModel<string>
    {
        #region Properties
        public string IBAN { get; set; }

        public string BBAN { get; set; }

        public string SWIFT { get; set; }

        public BankAccountTypeModel Type { get; set; }
        #endregion
    }
}
