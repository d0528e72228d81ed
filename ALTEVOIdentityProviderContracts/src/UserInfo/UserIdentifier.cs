/*
 * Keeps the user, tenant and mandant parts and their joined Identifier string in step. Each setter
 * checks its input, stores one part and rebuilds Identifier. Parse works the other way, splitting
 * a delimited string into the parts. A mandant can only be set once a tenant is present.
 */
using System.Text;

namespace ALTEVO.IdentityProvider.Contracts.UserInfo;

/// <summary>
/// Class builds and parses user identifier based on one, two or three parts.
/// First part represents either user identifier(mapped to the profile.user_id) or user email address(mapped to the asp_net_user.email property)
/// Second part represents tenant(mapped to the profile.tenant_id property)
/// Third part represent mandant(mapped to the profile.organization_code property)
/// Examples:
///     UserIdOrName|TenantId|MandantCode
///     UserIdOrName|TenantId
///     UserEmail|TenantId
/// </summary>
public class UserIdentifier
{
    /// <summary>
    /// Separates the parts both when Identifier is built and when it is parsed.
    /// </summary>
    private const char PartDelimiter = '|';

    #region Properties

    public string UserIdOrUserName { get; private set; }

    public string UserEmail { get; private set; }

    public string TenantId { get; private set; }

    public string MandantCode { get; private set; }

    /// <summary>
    /// It is concatenated property which contains ALL provided data in the format
    /// XX[|YY][|ZZ]
    /// </summary>
    public string Identifier { get; private set; }

    #endregion Properties

    #region Public methods

    public void SetUserIdOrName(string userIdOrName)
    {
        if (string.IsNullOrEmpty(userIdOrName))
        {
            throw new ArgumentException($"'{nameof(userIdOrName)}' cannot be null or empty", nameof(userIdOrName));
        }

        UserIdOrUserName = userIdOrName;
        // Rebuilding right after each set means Identifier matches the parts after any setter
        // call.
        BuildIdentifier();
    }

    public void SetUserEmail(string userEmail)
    {
        if (string.IsNullOrEmpty(userEmail))
        {
            throw new ArgumentException($"'{nameof(userEmail)}' cannot be null or empty", nameof(userEmail));
        }

        UserEmail = userEmail;
        BuildIdentifier();
    }

    public void SetTenant(string tenantId)
    {
        TenantId = tenantId;
        BuildIdentifier();
    }

    public void SetMandantCode(string mandantCode)
    {
        // Without a tenant, the mandant would follow the user part directly and Parse would read
        // it back as the tenant.
        if (string.IsNullOrEmpty(TenantId))
        {
            throw new ArgumentException("TenantId must be setup first.", nameof(TenantId));
        }

        MandantCode = mandantCode;
        BuildIdentifier();
    }

    #endregion Public methods

    #region Private methods

    private void BuildIdentifier()
    {
        StringBuilder identifier = new();
        // The user id or name takes precedence over the email. For example, user u1, tenant t1 and
        // mandant m1 give u1|t1|m1.
        identifier.Append($"{UserIdOrUserName ?? UserEmail ?? string.Empty}");

        if (identifier.Length == 0)
        {
            this.Identifier = identifier.ToString();
        }

        // Null or empty parts are skipped, so no empty segment is written between delimiters.
        if (!string.IsNullOrEmpty(TenantId))
        {
            identifier.Append($"{PartDelimiter}{TenantId}");
        }

        if (!string.IsNullOrEmpty(MandantCode))
        {
            identifier.Append($"{PartDelimiter}{MandantCode}");
        }

        this.Identifier = identifier.ToString();
    }

    public static UserIdentifier Parse(string userIdentifier)
    {
        if (string.IsNullOrEmpty(userIdentifier))
        {
            throw new ArgumentException($"'{nameof(userIdentifier)}' cannot be null or empty", nameof(userIdentifier));
        }

        // Identifier keeps the input exactly as given instead of being rebuilt from the parts.
        UserIdentifier userIdentifierObj = new()
        {
            Identifier = userIdentifier
        };
        // The limit of three keeps any further delimiters inside the last part, so a|b|c|d yields
        // the mandant c|d.
        string[] splitedIdentifier = userIdentifier.Split(new[] { PartDelimiter }, 3);

        if (splitedIdentifier.Length > 0)
        {
            // A first part containing @ fills both UserEmail and UserIdOrUserName, so a later
            // rebuild writes the same text.
            if (splitedIdentifier[0].Contains("@"))
            {
                userIdentifierObj.UserEmail = splitedIdentifier[0];
                userIdentifierObj.UserIdOrUserName = splitedIdentifier[0];
            }
            else
            {
                userIdentifierObj.UserIdOrUserName = splitedIdentifier[0];
            }
        }

        if (splitedIdentifier.Length > 1)
        {
            userIdentifierObj.TenantId = splitedIdentifier[1];
        }

        if (splitedIdentifier.Length > 2)
        {
            userIdentifierObj.MandantCode = splitedIdentifier[2];
        }

        if (splitedIdentifier.Length == 0 || splitedIdentifier.Length > 3)
        {
            throw new FormatException("Unknown user identifier format");
        }

        return userIdentifierObj;
    }

    #endregion Private methods
}
