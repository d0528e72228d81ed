/*
 * Bank account type model whose Code starts as an empty string rather than null.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    /// <summary>
    /// Typy bankovních spojení.
    /// </summary>
    public class BankAccountTypeModel : CodeListItemModel
    {
        #region Constructors
        public BankAccountTypeModel()
        {
            Code = string.Empty;
        }
        #endregion

        #region Properties
        /// <summary>
        /// ExternalId appears only on this model form, not on BankAccountType.
        /// </summary>
        public string ExternalId { get; set; }
        #endregion
    }
}
