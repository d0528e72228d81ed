namespace ALTEVO.IdentityManager.Contracts
{
    /// <summary>
    /// Switches for license maintenance runs; both are false unless set.
    /// </summary>
    public class LicenseMaintenanceModel
    {
        public bool ForceDeleteMissingRole { get; set; }
        public bool ForceUpdateSolutionPackageDefitinion { get; set; }
    }
}
