namespace ALTEVO.IdentityManager.Contracts.Events
{
    /// <summary>
    /// Raised when an application's recent usage entry changes.
    /// </summary>
    public interface ApplicationRecentChanged
    {
        /// <summary>
        /// Code of application that recent usage changed.
        /// </summary>
        public string ApplicationCode { get; set; }
    }
}
