/*
 * Code-list item for address types; the constructor starts Code as an empty string rather than
 * null.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    /// <summary>
    /// Typy adres.
    /// </summary>
    public class AddressType : CodeListItem
    {
        #region Constructors
        public AddressType()
        {
            Code = string.Empty;
        }
        #endregion
    }
}
