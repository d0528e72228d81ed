using System;
using ALTEVO.Core.Identity.Authentication;

namespace ALTEVO.Core.Identity;

/// <summary>
/// Represents the identification of user or service account
/// </summary>
public class AccountId : IEquatable<AccountId>
{
    /// <summary>
    /// Specifies that account id is of an user account
    /// </summary>
    public const string UserAccountSuffix = "UserName";

    /// <summary>
    /// Specifies that account id is of an service account
    /// </summary>
    public const string ServiceAccountSuffix = "ServiceId";

    /// <summary>
    /// Delimiter used to delimit components in <see cref="AccountId" />
    /// </summary>
    public const string Delimiter = "|";

    /// <summary>
    /// Constructs a new instance of <see cref="AccountId" /> from its string representation
    /// </summary>
    /// <param name="id">Account identification as string</param>
    /// <exception cref="FormatException">Specified value can't be converted into <see cref="AccountId" /></exception>
    public AccountId(string id)
    {
        // An empty string is rejected with ArgumentNullException here, before TryParse is reached,
        // so callers never see a FormatException for it.
        if (string.IsNullOrEmpty(id))
        {
            throw new ArgumentNullException(nameof(id));
        }

        // Parsing goes through TryParse so the public constructor and TryParse always agree on
        // format and upper-casing; the fields are copied from the temporary instance.
        if (TryParse(id, out var newValue) && newValue != null)
        {
            UserName = newValue.UserName;
            ServiceId = newValue.ServiceId;
            IsUserAccount = newValue.IsUserAccount;
            IsServiceAccount = newValue.IsServiceAccount;
            Id = newValue.Id;
        }
        else
        {
            throw new FormatException("Invalid account identification");
        }
    }


    /// <summary>
    /// Exactly one of userName and serviceId must be non-empty; both set or both empty throws
    /// InvalidOperationException.
    /// </summary>
    private AccountId(string userName, string serviceId)
    {
        if (!string.IsNullOrEmpty(userName) && !string.IsNullOrEmpty(serviceId))
        {
            throw new InvalidOperationException("userName and serviceId can't be specified both. Only one of them may be.");
        }

        if (!string.IsNullOrEmpty(userName))
        {
            // Names are upper-cased with the current culture before building Id, so "alice" and
            // "ALICE" yield the same Id "ALICE|UserName" and compare equal.
            UserName = userName.ToUpper();
            IsUserAccount = true;
            Id = UserName + Delimiter + UserAccountSuffix;
        }
        else if (!string.IsNullOrEmpty(serviceId))
        {
            ServiceId = serviceId.ToUpper();
            IsServiceAccount = true;
            // Example: service id "svc1" gives Id "SVC1|ServiceId".
            Id = ServiceId + Delimiter + ServiceAccountSuffix;
        }
        else
        {
            throw new InvalidOperationException("userName and serviceId can't be null both. One of them must be specified.");
        }
    }

    /// <summary>
    /// Account Id as string
    /// </summary>
    public string Id { get; }

    /// <summary>
    /// User name (or <c>NULL</c>) if <see cref="IsUserAccount" /> is <c>FALSE</c>
    /// </summary>
    public string? UserName { get; }

    /// <summary>
    /// Service identifier (or <c>NULL</c>) if <see cref="IsUserAccount" /> is <c>TRUE</c>
    /// </summary>
    public string? ServiceId { get; }

    /// <summary>
    /// <c>TRUE</c> if it concerns service account, otherwise <c>FALSE</c>
    /// </summary>
    public bool IsServiceAccount { get; }

    /// <summary>
    /// <c>TRUE</c> if it concerns user account, otherwise <c>FALSE</c>
    /// </summary>
    public bool IsUserAccount { get; }


    /// <summary>
    /// Creates the account identification from specified user name
    /// </summary>
    /// <param name="userName">User name.</param>
    /// <returns><see cref="AccountId" /> instance created from provided user name</returns>
    /// <exception cref="ArgumentNullException"><paramref name="userName" /> is <c>NULL</c>.</exception>
    public static AccountId CreateFromUserName(string userName)
    {
        // Empty strings are rejected here as well, so the private constructor's both-empty branch
        // is reached only through TryParse.
        if (string.IsNullOrEmpty(userName))
        {
            throw new ArgumentNullException(nameof(userName));
        }

        return new AccountId(userName, null);
    }

    /// <summary>
    /// Creates the account identification from specified service id
    /// </summary>
    /// <param name="serviceId">Service id.</param>
    /// <returns><see cref="AccountId" /> instance created from provided service id</returns>
    /// <exception cref="ArgumentNullException"><paramref name="serviceId" /> is <c>NULL</c>.</exception>
    public static AccountId CreateFromService(string serviceId)
    {
        if (string.IsNullOrEmpty(serviceId))
        {
            throw new ArgumentNullException(nameof(serviceId));
        }

        return new AccountId(null, serviceId);
    }

    /// <summary>
    /// Creates the account identification based on specified runtime context
    /// </summary>
    /// <param name="runtimeContext">The runtime context.</param>
    /// <returns>Account identification.</returns>
    public static AccountId CreateFromRuntimeContext(IRuntimeContext runtimeContext)
    {
        return CreateFromRuntimeContext(runtimeContext.Security);
    }

    /// <summary>
    /// Creates the account identification based on specified security context
    /// </summary>
    /// <param name="securityContext">The security context.</param>
    public static AccountId CreateFromRuntimeContext(IRequestSecurityContext securityContext)
    {
        // A request with a user context is identified by the user's name; otherwise it falls back
        // to the client id as a service account.
        if (securityContext.HasUserContext)
        {
            var userName = securityContext.User.GetName();
            return CreateFromUserName(userName);
        }

        // An empty ClientId makes CreateFromService throw ArgumentNullException.
        return CreateFromService(securityContext.ClientId);
    }

    /// <summary>
    /// Creates the account identification based on specified principal
    /// </summary>
    /// <param name="user">User or client principal.</param>
    public static AccountId CreateFromPrincipal(System.Security.Claims.ClaimsPrincipal user)
    {
        // Same rule as the security-context overload: the user name wins when a user context
        // exists, otherwise the client id is used.
        if (user.IsUserContext())
        {
            var userName = user.GetName();
            return CreateFromUserName(userName);
        }

        var serviceId = user.GetClientId();
        return CreateFromService(serviceId);
    }

    /// <summary>
    /// Creates the account identification based on specified client/server certificate
    /// </summary>
    /// <param name="certificate">The certificate.</param>
    /// <param name="suppressUserId">Fails over to service id even if SAN extension defines user id.</param>
    /// <exception cref="ArgumentNullException"><paramref name="certificate" /> is <c>NULL</c>.</exception>
    public static AccountId CreateFromCertificate(System.Security.Cryptography.X509Certificates.X509Certificate2 certificate, bool suppressUserId)
    {
        if (certificate == null)
        {
            throw new ArgumentNullException(nameof(certificate));
        }

        var reader = new ClientCertificateNameReader(certificate);
        // When suppressUserId is true the user account from the certificate is ignored and the
        // client account is always returned.
        if (!suppressUserId)
        {
            var principalId = reader.UserAccountId;
            if (principalId != null)
            {
                return principalId;
            }
        }

        // Reached when user ids are suppressed or the reader found no user account.
        return reader.ClientAccountId;
    }

    /// <summary>
    /// Returns a <see cref="System.String" /> that represents this instance.
    /// Retrieves <see cref="Id" /> property.
    /// </summary>
    /// <returns>Account id as string</returns>
    public override string ToString()
    {
        return Id;
    }

    /// <inheritdoc />
    public override int GetHashCode()
    {
        // Hashing uses Id alone, matching Equals, so instances built from different inputs with
        // the same upper-cased Id collide as intended.
        return Id.GetHashCode();
    }

    /// <inheritdoc />
    public override bool Equals(object obj)
    {
        if (ReferenceEquals(this, obj))
        {
            return true;
        }

        // The exact-type check keeps a derived type from ever equalling a base AccountId even when
        // the Ids match.
        if (obj != null && obj.GetType() == GetType() && obj is AccountId other)
        {
            return string.Equals(other.Id, Id);
        }

        return false;
    }

    /// <inheritdoc />
    public bool Equals(AccountId other)
    {
        if (other == null || other.GetType() != GetType())
        {
            return false;
        }

        return string.Equals(other.Id, Id);
    }

    /// <inheritdoc />
    public static implicit operator string(AccountId accId)
    {
        // A null AccountId throws NullReferenceException here, not null.
        return accId.Id;
    }

    /// <inheritdoc />
    public static implicit operator AccountId(string accId)
    {
        // Goes through the public constructor, so a null or empty string throws
        // ArgumentNullException and a malformed one throws FormatException.
        return new AccountId(accId);
    }

    /// <summary>
    /// Tries to interpret specified string as valid <see cref="AccountId" />
    /// </summary>
    /// <param name="id">Value in form of <see cref="AccountId.Id" />.</param>
    /// <param name="accountId">Instance of resulting <see cref="AccountId" />. Or <c>NULL</c> if specified value is not valid <see cref="AccountId.Id" /></param>
    /// <returns><c>TRUE</c> if parse was successful; otherwise <c>FALSE</c>.</returns>
    /// <exception cref="ArgumentNullException"><paramref name="id" /> is <c>NULL</c>.</exception>
    public static bool TryParse(string id, out AccountId accountId)
    {
        // Only null throws; an empty string falls through and returns false because the split
        // yields no parts.
        if (id == null)
        {
            throw new ArgumentNullException(nameof(id));
        }

        // Empty entries are dropped, so "|A|UserName" and "A||UserName" both still parse as two
        // parts; any extra "|" inside a name makes the count wrong and parsing fails.
        var colon = id.Split(new[] { Delimiter }, StringSplitOptions.RemoveEmptyEntries);
        if (colon.Length != 2)
        {
            accountId = null;
            return false;
        }

        // The suffix is compared case-sensitively, so "A|username" is rejected.
        switch (colon[1])
        {
            case UserAccountSuffix:
                accountId = new AccountId(colon[0], null);
                return true;
            case ServiceAccountSuffix:
                accountId = new AccountId(null, colon[0]);
                return true;
            default:
                accountId = null;
                return false;
        }
    }

    /// <summary>
    /// Compares two <see cref="AccountId" /> values
    /// </summary>
    /// <param name="left">Left value to compare.</param>
    /// <param name="right">Right value to compare.</param>
    /// <returns><c>TRUE</c> if both compared values are considered as equal; otherwise <c>FALSE</c>.</returns>
    public static bool operator ==(AccountId left, AccountId right)
    {
        // Equals(object, object) is used instead of == to avoid recursing into this operator.
        if (Equals(left, null))
            return Equals(right, null);

        return left.Equals(right);
    }

    /// <summary>
    /// Compares two <see cref="AccountId" /> values
    /// </summary>
    /// <param name="left">Left value to compare.</param>
    /// <param name="right">Right value to compare.</param>
    /// <returns><c>TRUE</c> if both compared values are considered as non-equal; otherwise <c>FALSE</c>.</returns>
    public static bool operator !=(AccountId left, AccountId right)
    {
        return !(left == right);
    }
}
