/*
 * Code-list item for bank account types; the constructor starts Code as an empty string rather
 * than null.
 */
using ALTEVO.Core.Domain;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    /// <summary>
    /// Typy bankovních spojení.
    /// </summary>
    public class BankAccountType : CodeListItem
    {
        #region Constructors
        public BankAccountType()
        {
            Code = string.Empty;
        }
        #endregion
    }
}
