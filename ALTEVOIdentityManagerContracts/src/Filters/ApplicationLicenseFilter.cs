namespace ALTEVO.IdentityManager.Contracts.Filters
{
    /// <summary>
    /// Default false returns licences with and without an OrderNumber.
    /// </summary>
    public class ApplicationLicenseFilter
    {
        /// <summary>
        /// Defines if license should have OrderNumber property filled.
        /// </summary>
        public bool IncludeOnlyWithOrderNumber { get; set; }
    }
}
