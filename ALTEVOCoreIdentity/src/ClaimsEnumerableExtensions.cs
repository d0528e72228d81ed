using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Claims;
using ALTEVO.Core.Identity.Exceptions;
using ALTEVO.Core.Identity.Resources;

namespace ALTEVO.Core.Identity;

/// <summary>
/// Helper methods for dealing with claims
/// </summary>
public static class ClaimsEnumerableExtensions
{
    /// <summary>
    /// Looks for claim with specified type.
    /// </summary>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    public static Claim? FindClaim(this IEnumerable<Claim> claims, string claimType)
    {
        // Whitespace-only claim types are rejected too, although the documented exception mentions
        // only null.
        if (string.IsNullOrWhiteSpace(claimType))
        {
            throw new ArgumentNullException(nameof(claimType), Messages.ClaimTypeCantBeNull);
        }

        // Claim types match case-insensitively; when several match, the first in enumeration order
        // is returned.
        Claim? c = claims.FirstOrDefault(r => r.Type.Equals(claimType, StringComparison.OrdinalIgnoreCase));
        return c;
    }

    /// <summary>
    /// Looks for claim with specified type.
    /// </summary>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    /// <exception cref="InsufficientIdentityException">Required claim type is missing.</exception>
    public static Claim GetClaim(this IEnumerable<Claim> claims, string claimType)
    {
        var res = FindClaim(claims, claimType);
        if (res == null)
        {
            throw new InsufficientIdentityException(claimType);
        }

        return res;
    }

    /// <summary>
    /// Looks for a value of claim with specified type.
    /// </summary>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    public static string? FindClaimValue(this IEnumerable<Claim> claims, string claimType)
    {
        if (string.IsNullOrWhiteSpace(claimType))
        {
            throw new ArgumentNullException(nameof(claimType), Messages.ClaimTypeCantBeNull);
        }

        // The claimType check above duplicates the one in FindClaim; the result is null when the
        // claim is absent.
        var claim = FindClaim(claims, claimType);
        return claim?.Value;
    }

    /// <summary>
    /// Reads a value of claim with specified type.
    /// </summary>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    /// <exception cref="InsufficientIdentityException">Required claim type is missing.</exception>
    public static string GetClaimValue(this IEnumerable<Claim> claims, string claimType)
    {
        if (string.IsNullOrWhiteSpace(claimType))
        {
            throw new ArgumentNullException(nameof(claimType), Messages.ClaimTypeCantBeNull);
        }

        var claim = FindClaim(claims, claimType);
        if (claim == null)
        {
            throw new InsufficientIdentityException(claimType);
        }

        return claim.Value;
    }

    /// <summary>
    /// Returns enumerable value of claims with specified type
    /// </summary>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    public static IEnumerable<string> GetClaimsValue(this IEnumerable<Claim> claims, string claimType)
    {
        if (string.IsNullOrWhiteSpace(claimType))
        {
            throw new ArgumentNullException(nameof(claimType), Messages.ClaimTypeCantBeNull);
        }

        // Deferred: the returned sequence re-reads the claims each time it is enumerated.
        var claimValues = claims.FindAllClaims(claimType).Select(r => r.Value);
        return claimValues;
    }

    /// <summary>
    /// Returns array of strings with value of claims with specified type. The value of claim is treated as comma separated values (lists).
    /// Therefore providing array of values from multiple claims with the same type.
    /// </summary>
    /// <param name="claims">The claims.</param>
    /// <param name="claimType">Type of the claim.</param>
    /// <param name="valueDelimiter">The value delimiter separating values in claim's value.</param>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    public static IEnumerable<string> GetClaimEnumerableValue(this IEnumerable<Claim> claims, string claimType, string valueDelimiter = ",")
    {
        // Because this is an iterator, the argument check runs only when enumeration starts, not
        // at the call.
        if (string.IsNullOrWhiteSpace(claimType))
        {
            throw new ArgumentNullException(nameof(claimType), Messages.ClaimTypeCantBeNull);
        }

        // Values are snapshotted at first enumeration; empty segments such as in "a,,b" are
        // skipped, so that value yields "a" and "b".
        var claimValues = claims.FindAllClaims(claimType).Select(r => r.Value).ToArray();
        foreach (var claimValue in claimValues)
        {
            foreach (var value in claimValue.Split(new[] { valueDelimiter }, StringSplitOptions.RemoveEmptyEntries))
            {
                yield return value;
            }
        }
    }

    /// <summary>
    /// Finds all claim with specified type.
    /// </summary>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    public static IEnumerable<Claim> FindAllClaims(this IEnumerable<Claim> claims, string claimType)
    {
        if (string.IsNullOrWhiteSpace(claimType))
        {
            throw new ArgumentNullException(nameof(claimType), Messages.ClaimTypeCantBeNull);
        }

        return claims.Where(r => r.Type.Equals(claimType, StringComparison.OrdinalIgnoreCase));
    }

    /// <summary>
    /// Quick access to property, which indicates that full-identity impersonation is active
    /// </summary>
    public static bool HasImpersonated(this IEnumerable<Claim> claims)
    {
        // Any value counts as impersonated, including "0"; only an absent claim means not
        // impersonated.
        return claims.FindClaimValue(KnownClaimTypes.Impersonated) != null;
    }

    /// <summary>
    /// Quick access to property, which indicates that federated authentication is active
    /// </summary>
    public static bool HasFederated(this IEnumerable<Claim> claims)
    {
        return claims.FindClaimValue(KnownClaimTypes.Federated) != null;
    }

    /// <summary>
    /// Returns a helper for manipulating with a collection of claims. This method should return working copy for set of claims
    /// that were impersonated (or not, as the case may be) in the as-is state.
    /// </summary>
    public static ClaimsHelper GetOriginIdentityClaims(this IEnumerable<Claim> claims)
    {
        // In-place on a fresh list, so the caller's claims are never modified; throws when no
        // impersonation claim exists.
        var helper = new ClaimsHelper(claims.ToList(), true);
        return helper.GetOriginIdentityClaims();
    }
}
