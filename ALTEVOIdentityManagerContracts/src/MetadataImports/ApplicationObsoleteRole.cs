/*
 * Marks a role code obsolete, with an optional successor code and a behavior.
 */
namespace ALTEVO.IdentityManager.Contracts.MetadataImports
{
    public class ApplicationObsoleteRole
    {
        public string Code { get; set; }

        public string? SuccessorCode { get; set; }
        public ApplicationObsoleteRoleBehavior Behavior { get; set; }
    }
}
