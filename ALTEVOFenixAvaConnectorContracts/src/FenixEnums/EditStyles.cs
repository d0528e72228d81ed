namespace ALTEVO.FenixAvaConnector.Contracts.FenixEnums
{
    /// <summary>
    /// Styly editu v Altused-u
    /// </summary>
    public sealed class EditStyles
    {
        #region Constructors
        /// <summary>
        /// Empty constructor; the class currently holds no members.
        /// </summary>
        public EditStyles()
        {

        }
        #endregion
    }
}
