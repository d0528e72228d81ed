using ALTEVO.Core.Localization;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    /// <summary>
    /// Vložka kódníku.
    /// </summary>
    public class CodeListItemModel
    {
        #region Properties
        /// <summary>
        /// Kód.
        /// </summary>
        public string Code { get; set; }

        /// <summary>
        /// Název.
        /// </summary>
        public LocalizedValue<string> Name { get; set; }

        /// <summary>
        /// Popis.
        /// </summary>
        public LocalizedValue<string> Description { get; set; }
        #endregion
    }
}
