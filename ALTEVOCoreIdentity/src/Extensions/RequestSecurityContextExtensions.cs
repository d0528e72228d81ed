/*
 * Returns the one organization selected in the user's claims. It throws NotSupportedException when
 * there is no user, no selection, or more than one selection.
 */
namespace ALTEVO.Core.Identity.Extensions;

public static class RequestSecurityContextExtensions
{
    public static string GetSelectedOrganization(this IRequestSecurityContext context)
    {
        if (context.User == null)
        {
            throw new NotSupportedException("User must have been provided");
        }

        var selectedOrgs = context.User.GetSelectedOrganizations();

        // Example: two selected organizations throw here, and exactly one reaches the return.
        if (selectedOrgs.Length > 1)
        {
            throw new NotSupportedException("Multiple organizations selected at once are not supported.");
        }
        else if (selectedOrgs.Length == 0)
        {
            throw new NotSupportedException("The organization must be selected if settings for the 'Organization' level are to be created.");
        }

        return selectedOrgs[0];
    }
}
