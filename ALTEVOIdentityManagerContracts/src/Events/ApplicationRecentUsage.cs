namespace ALTEVO.IdentityManager.Contracts.Events
{
    /// <summary>
    /// Raised when an application is used, to update recent usage.
    /// </summary>
    public interface ApplicationRecentUsage
    {
        /// <summary>
        /// Code of application that is recently used.
        /// </summary>
        public string ApplicationCode { get; set; }
    }
}
