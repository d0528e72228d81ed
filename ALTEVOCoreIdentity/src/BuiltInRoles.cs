/*
 * Holds each built-in role name as a string equal to its own field name, and checks whether a role
 * code names the space owner role.
 */
namespace ALTEVO.Core.Identity;

public static class BuiltInRoles
{
    public static bool IsSpaceOwner(string roleCode)
    {
        // The string == operator compares ordinally and case-sensitively, so "spaceowner" or null
        // returns false.
        return roleCode == SpaceOwner;
    }

    public static readonly string TenantUser = nameof(TenantUser);
    public static readonly string TenantAdmin = nameof(TenantAdmin);
    public static readonly string SolutionAdmin = nameof(SolutionAdmin);
    public static readonly string SolutionOwner = nameof(SolutionOwner);
    public static readonly string SalesAdmin = nameof(SalesAdmin);
    public static readonly string SalesOwner = nameof(SalesOwner);
    public static readonly string LicenseAdmin = nameof(LicenseAdmin);
    public static readonly string LicenseOwner = nameof(LicenseOwner);
    public static readonly string TenantOwner = nameof(TenantOwner);
    public static readonly string SpaceOwner = nameof(SpaceOwner);
}
