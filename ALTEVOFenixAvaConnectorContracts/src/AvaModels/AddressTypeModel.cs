/*
 * Address type model whose Code starts as an empty string rather than null.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    /// <summary>
    /// Typy adres.
    /// </summary>
    public class AddressTypeModel : CodeListItemModel
    {
        #region Constructors
        public AddressTypeModel()
        {
            Code = string.Empty;
        }
        #endregion

        #region Properties
        /// <summary>
        /// Only the model form carries ExternalId; AddressType has no such field, and nothing here
        /// sets it.
        /// </summary>
        public string ExternalId { get; set; }
        #endregion
    }
}
