/*
 * Obsolete role handling: assign the successor code or remove membership.
 */
namespace ALTEVO.IdentityManager.Contracts.MetadataImports
{
    public enum ApplicationObsoleteRoleBehavior
    {
        AssignSuccessorCode = 1,
        RemoveMembership = 2
    }
}
