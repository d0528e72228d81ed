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
public class ClaimsHelper
{
    /// <summary>
    /// Default delimiter separating values in claim's value
    /// </summary>
    public const string DefaultValueDelimiter = ",";

    /// <summary>
    /// Instantiates a new instance of <see cref="ClaimsHelper" /> with an empty set of claims
    /// </summary>
    public ClaimsHelper() : this(null, false)
    {
    }

    /// <summary>
    /// Instantiates a new instance of <see cref="ClaimsHelper" /> with a pre-defined value set of claims
    /// </summary>
    /// <param name="claims">Set of claims.</param>
    /// <param name="useInPlace">This belongs to high-end usage when the claim set should be manipulated in-place (without creating of defense copy of given claims)</param>
    public ClaimsHelper(ICollection<Claim>? claims, bool useInPlace)
    {
        // With a null input a new empty list is always used, whatever useInPlace says.
        if (claims == null)
        {
            Claims = new List<Claim>();
        }
        else
        {
            if (useInPlace)
            {
                // In-place mode shares the caller's collection, so every edit through this helper
                // changes it directly.
                Claims = claims;
            }
            else
            {
                Claims = new List<Claim>(claims);
            }
        }
    }

    /// <summary>
    /// List of claims current under operation
    /// </summary>
    public ICollection<Claim> Claims { get; }

    /// <summary>
    /// Sets the claim with the specified value. If there is no claim of such type exists, then one is added.
    /// If there are multiple claims of the same type, then last occurrence of claim is updated. Others in the set are remove.
    /// </summary>
    /// <param name="claimType">Type of the claim.</param>
    /// <param name="claimValue">The claim value.</param>
    /// <param name="issuer">The claim issuer.</param>
    /// <returns><c>TRUE</c> if claim has been changed as a result of <c>this</c> call; otherwise <c>FALSE</c> (if a claim already existed).</returns>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    /// <exception cref="ArgumentNullException"><paramref name="claimValue" /> is <c>NULL</c></exception>
    public bool SetClaimValue(string claimType, string claimValue, string? issuer = null)
    {
        if (string.IsNullOrWhiteSpace(claimType))
        {
            throw new ArgumentNullException(nameof(claimType), Messages.ClaimTypeCantBeNull);
        }

        if (claimValue == null)
        {
            throw new ArgumentNullException(nameof(claimValue), string.Format(Messages.ClaimValueCantBeNull, claimType));
        }

        var claim = new Claim(claimType, claimValue, null, issuer);
        return SetClaim(claim);
    }

    /// <summary>
    /// Sets the claim with the specified value. If there is no claim of such type and issuer exists, then one is added.
    /// If there are multiple claims of the same type and issuer, then last occurrence of claim is updated. Others in the set are remove.
    /// </summary>
    /// <param name="claim">The claim to set.</param>
    /// <returns><c>TRUE</c> if claim has been changed as a result of <c>this</c> call; otherwise <c>FALSE</c> (if a claim already existed).</returns>
    /// <exception cref="ArgumentNullException"><paramref name="claim" /> is <c>NULL</c></exception>
    public bool SetClaim(Claim claim)
    {
        if (claim == null)
        {
            throw new ArgumentNullException(nameof(claim), Messages.ClaimCantBeNull);
        }

        Claim? result = null;
        // The matches are snapshotted with ToArray before any removal so the collection is not
        // modified while it is enumerated.
        foreach (var itm in Claims.Where(r => r.Type.Equals(claim.Type, StringComparison.OrdinalIgnoreCase)).ToArray())
        {
            // remove any claims with same type but incorrect value or issuer
            if (itm.Value == claim.Value && itm.Issuer == claim.Issuer)
            {
                // An identical claim (same value and issuer) is kept, so every identical duplicate
                // also survives; returning false means nothing new was added.
                result = itm;
                continue;
            }

            Claims.Remove(itm);
        }

        if (result != null)
        {
            return false;
        }

        // The new claim is appended at the end, not put where the removed ones were.
        Claims.Add(claim);
        return true;
    }

    /// <summary>
    /// Sets the claim with the specified enumerable value. If there is no claim of such type exists, then one is added.
    /// If there are multiple claims of the same type, then last occurrence of claim is updated. Others in the set are remove.
    /// </summary>
    /// <param name="claimType">Type of the claim.</param>
    /// <param name="claimValues">The value collection.</param>
    /// <param name="valueDelimiter">The value delimiter separating values in claim's value.</param>
    /// <param name="issuer">The claim issuer.</param>
    /// <returns><c>TRUE</c> if claim has been changed as a result of <c>this</c> call; otherwise <c>FALSE</c> (if a claim already existed).</returns>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    /// <exception cref="ArgumentNullException"><paramref name="claimValues" /> is <c>NULL</c></exception>
    public bool SetClaimEnumerableValue(string claimType, IEnumerable<string> claimValues, string? valueDelimiter = ",", string? issuer = null)
    {
        if (string.IsNullOrWhiteSpace(claimType))
        {
            throw new ArgumentNullException(nameof(claimType), Messages.ClaimTypeCantBeNull);
        }

        if (claimValues == null || claimValues.Any(r => r == null))
        {
            throw new ArgumentNullException(nameof(claimValues), string.Format(Messages.ClaimValueCantBeNull, claimType));
        }

        // Values containing the delimiter are rejected because they could not be split back apart
        // by GetClaimEnumerableValue.
        if (claimValues.Any(r => r.Contains(valueDelimiter)))
        {
            throw new ArgumentNullException(nameof(claimValues), string.Format(Messages.ClaimValueContainsValueDelimiter, claimType, valueDelimiter));
        }

        // Example: ["a","b"] with "," stores the single value "a,b"; an empty list stores an empty
        // string.
        var claimValue = string.Join(valueDelimiter, claimValues);
        return SetClaimValue(claimType, claimValue, issuer);
    }

    /// <summary>
    /// Adds the value of the claim specified type. If there is no claim of such type exists, then one is added.
    /// </summary>
    /// <param name="claimType">Type of the claim.</param>
    /// <param name="claimValue">The claim value.</param>
    /// <param name="issuer">The claim issuer.</param>
    /// <returns><c>TRUE</c> if claim has been changed as a result of <c>this</c> call; otherwise <c>FALSE</c> (represented value was already added before as either the same type or value or both).</returns>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    /// <exception cref="ArgumentNullException"><paramref name="claimValue" /> is <c>NULL</c></exception>
    public bool AddClaimValue(string claimType, string claimValue, string issuer = null)
    {
        if (string.IsNullOrWhiteSpace(claimType))
        {
            throw new ArgumentNullException(nameof(claimType), Messages.ClaimTypeCantBeNull);
        }

        if (claimValue == null)
        {
            throw new ArgumentNullException(nameof(claimValue), string.Format(Messages.ClaimValueCantBeNull, claimType));
        }

        var claim = new Claim(claimType, claimValue, null, issuer);
        return AddClaim(claim);
    }

    /// <summary>
    /// Adds the claim with the specified value. If there is no claim of such type and issuer exists, then one is added.
    /// </summary>
    /// <param name="claim">The claim to set.</param>
    /// <returns><c>TRUE</c> if claim has been changed as a result of <c>this</c> call; otherwise <c>FALSE</c> (represented claim was already added before as either the same type or value or both).</returns>
    /// <exception cref="ArgumentNullException"><paramref name="claim" /> is <c>NULL</c></exception>
    public bool AddClaim(Claim claim)
    {
        if (claim == null)
        {
            throw new ArgumentNullException(nameof(claim), Messages.ClaimCantBeNull);
        }

        // Duplicates are judged by case-insensitive type but ordinal value and issuer; other
        // claims of the same type are left in place.
        if (Claims.Any(r => r.Type.Equals(claim.Type, StringComparison.OrdinalIgnoreCase) && r.Value == claim.Value && r.Issuer == claim.Issuer))
        {
            return false;
        }

        Claims.Add(claim);
        return true;
    }

    /// <summary>
    /// Adds each of the specified values as a claim of the specified type, unless an identical claim already exists.
    /// </summary>
    /// <param name="claimType">Type of the claim.</param>
    /// <param name="claimValues">The value collection.</param>
    /// <param name="issuer">The claim issuer.</param>
    /// <returns><c>TRUE</c> if claim has been changed as a result of <c>this</c> call; otherwise <c>FALSE</c> (if a claim already existed).</returns>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    /// <exception cref="ArgumentNullException"><paramref name="claimValues" /> is <c>NULL</c></exception>
    public bool AddClaimEnumerableValue(string claimType, IEnumerable<string> claimValues, string? issuer = null)
    {
        if (string.IsNullOrWhiteSpace(claimType))
        {
            throw new ArgumentNullException(nameof(claimType), Messages.ClaimTypeCantBeNull);
        }

        if (claimValues == null || claimValues.Any(r => r == null))
        {
            throw new ArgumentNullException(nameof(claimValues), string.Format(Messages.ClaimValueCantBeNull, claimType));
        }

        bool result = false;
        foreach (var val in claimValues)
        {
            // AddClaimValue is called first so that every value is still added after result has
            // become true.
            result = AddClaimValue(claimType, val, issuer) || result;
        }

        return result;
    }

    /// <summary>
    /// Removes the claims with specified type
    /// </summary>
    /// <param name="claimType">Type of the claim.</param>
    /// <returns><c>TRUE</c> if claim has been changed as a result of <c>this</c> call; otherwise <c>FALSE</c> (no claim found).</returns>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    public bool RemoveClaims(string claimType)
    {
        if (string.IsNullOrWhiteSpace(claimType))
        {
            throw new ArgumentNullException(nameof(claimType), Messages.ClaimTypeCantBeNull);
        }

        // Snapshotted before removing, for the same reason as in SetClaim.
        var claimsToRemove = Claims.Where(r => r.Type.Equals(claimType, StringComparison.OrdinalIgnoreCase)).ToArray();
        foreach (var itm in claimsToRemove)
        {
            Claims.Remove(itm);
        }

        return claimsToRemove.Length != 0;
    }

    /// <summary>
    /// Removes the claims with specified type and value.
    /// </summary>
    /// <param name="claimType">Type of the claim.</param>
    /// <param name="claimValue">The claim value (if a claim exists).</param>
    /// <returns><c>TRUE</c> if claim has been changed as a result of <c>this</c> call; otherwise <c>FALSE</c> (no claim found).</returns>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    /// <exception cref="ArgumentNullException"><paramref name="claimValue" /> is <c>NULL</c></exception>
    public bool RemoveClaims(string claimType, string claimValue)
    {
        if (string.IsNullOrWhiteSpace(claimType))
        {
            throw new ArgumentNullException(nameof(claimType), Messages.ClaimTypeCantBeNull);
        }

        if (claimValue == null)
        {
            throw new ArgumentNullException(nameof(claimValue), string.Format(Messages.ClaimValueCantBeNull, claimType));
        }

        var claimsToRemove = Claims.Where(r => r.Type.Equals(claimType, StringComparison.OrdinalIgnoreCase) && r.Value == claimValue).ToArray();
        foreach (var itm in claimsToRemove)
        {
            Claims.Remove(itm);
        }

        return claimsToRemove.Length != 0;
    }

    /// <summary>
    /// Looks for claim with specified type.
    /// </summary>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    public Claim? FindClaim(string claimType)
    {
        return Claims.FindClaim(claimType);
    }

    /// <summary>
    /// Reads a value of claim with specified type.
    /// </summary>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    /// <exception cref="InsufficientIdentityException">Required claim type is missing.</exception>
    public string GetClaimValue(string claimType)
    {
        return Claims.GetClaimValue(claimType);
    }

    /// <summary>
    /// Looks for a value of claim with specified type.
    /// </summary>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    public string? FindClaimValue(string claimType)
    {
        return Claims.FindClaimValue(claimType);
    }

    /// <summary>
    /// Returns enumerable value of claims with specified type
    /// </summary>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    public IEnumerable<string> GetClaimsValue(string claimType)
    {
        return Claims.GetClaimsValue(claimType);
    }

    /// <summary>
    /// Returns array of strings with value of claims with specified type. The value of claim is treated as comma separated values (lists).
    /// Therefore providing array of values from multiple claims with the same type.
    /// </summary>
    /// <param name="claimType">Type of the claim.</param>
    /// <param name="valueDelimiter">The value delimiter separating values in claim's value.</param>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    public IEnumerable<string> GetClaimEnumerableValue(string claimType, string? valueDelimiter = ",")
    {
        return Claims.GetClaimEnumerableValue(claimType, valueDelimiter);
    }

    /// <summary>
    /// Returns claims with specified type.
    /// </summary>
    /// <exception cref="ArgumentNullException"><paramref name="claimType" /> is <c>NULL</c></exception>
    public IEnumerable<Claim> FindAllClaims(string claimType)
    {
        return Claims.FindAllClaims(claimType);
    }

    /// <summary>
    /// Level 1 uses the bare origin prefix and levels 2 and up add the number, e.g. level 3 gives
    /// the prefix followed by "3_"; 0 gives no prefix and negatives throw.
    /// </summary>
    private static string GetImpersonationTypePrefix(int impersonationLevel)
    {
        string impersonatedTypePrefix = impersonationLevel switch
        {
            0 => string.Empty,
            1 => KnownClaimTypes.OriginClaimTypePrefix,
            _ => impersonationLevel >= 2
                ? $"{KnownClaimTypes.OriginClaimTypePrefix}{impersonationLevel}_"
                : throw new InvalidOperationException(Messages.ClaimsContainsImpersonationLevelOutOfRange)
        };

        return impersonatedTypePrefix;
    }

    /// <summary>
    /// Only these claim types are moved aside during impersonation; every other claim stays visible
    /// unchanged at every level.
    /// </summary>
    private static readonly string[] ImpersonationClaimTypes = new[]
    {
        KnownClaimTypes.ClientId,
        KnownClaimTypes.TenantId,
        ObsoleteClaimTypes.TenantName,
        KnownClaimTypes.UserId,
        KnownClaimTypes.PersonId,
        KnownClaimTypes.Actor,
        KnownClaimTypes.UserName,
        KnownClaimTypes.GivenName,
        KnownClaimTypes.Surname,
        KnownClaimTypes.Email,
        KnownClaimTypes.OrganizationIds,
        KnownClaimTypes.OrganizationNames,
        KnownClaimTypes.OrganizationCodes,
        ObsoleteClaimTypes.AuthorizedOrganizationIds,
        ObsoleteClaimTypes.AuthorizedOrganizations,
    };

    /// <summary>
    /// Increases the level of impersonation.
    /// </summary>
    public void IncreaseImpersonationLevel()
    {
        var oldImpersonationLevelString = FindClaimValue(KnownClaimTypes.Impersonated);
        // int.Parse throws FormatException if the stored level is not an integer.
        var oldImpersonationLevel = oldImpersonationLevelString == null ? 0 : int.Parse(oldImpersonationLevelString);

        var newImpersonationLevel = oldImpersonationLevel + 1;

        // The level is written before the claims are moved; if a move throws, the level is already
        // raised.
        SetClaimValue(KnownClaimTypes.Impersonated, newImpersonationLevel.ToString());

        var impersonatedTypePrefix = GetImpersonationTypePrefix(newImpersonationLevel);

        foreach (var currentClaimType in ImpersonationClaimTypes)
        {
            // Each current claim is renamed with the new level's prefix and the unprefixed one
            // removed, freeing the slot for the impersonated identity. Every claim of each type
            // is kept.
            ImpersonateClaims(currentClaimType, impersonatedTypePrefix);
        }
    }

    /// <summary>
    /// Decreases the level of impersonation.
    /// </summary>
    public void DecreaseImpersonationLevel()
    {
        var oldImpersonationLevelString = FindClaimValue(KnownClaimTypes.Impersonated);
        var oldImpersonationLevel = oldImpersonationLevelString == null ? 0 : int.Parse(oldImpersonationLevelString);

        // Unwinding when not impersonated is an error, not a no-op.
        if (oldImpersonationLevel == 0)
        {
            throw new InvalidOperationException(Messages.ClaimsMissingImpersonationInfo);
        }

        var oldImpersonatedTypePrefix = GetImpersonationTypePrefix(oldImpersonationLevel);

        foreach (var currentClaimType in ImpersonationClaimTypes)
        {
            // Restores claims saved under the current level's prefix, overwriting whatever the
            // impersonated identity set for those types.
            ReturnToOriginClaims(currentClaimType, oldImpersonatedTypePrefix);
        }

        var newImpersonationLevel = oldImpersonationLevel - 1;

        if (newImpersonationLevel == 0)
        {
            // no longer is impersonated
            RemoveClaims(KnownClaimTypes.Impersonated);
            // Federation is cleared only once the last level is unwound.
            RemoveClaims(KnownClaimTypes.Federated);
        }
        else
        {
            SetClaimValue(KnownClaimTypes.Impersonated, newImpersonationLevel.ToString());
        }
    }

    private bool ImpersonateClaims(string currentClaimType, string impersonationPrefix)
    {
        var currentClaims = FindAllClaims(currentClaimType).ToArray();
        if (currentClaims.Length != 0)
        {
            RemoveClaims(impersonationPrefix + currentClaimType);
            foreach (var currentClaim in currentClaims)
            {
                // AddClaimValue drops the Claim's ValueType and properties; only type, value and
                // issuer carry over.
                AddClaimValue(impersonationPrefix + currentClaim.Type, currentClaim.Value, currentClaim.Issuer);
            }

            // Removes every claim of this type, now that all of them were saved.
            RemoveClaims(currentClaimType);
            return true;
        }

        return false;
    }

    private bool ReturnToOriginClaims(string originClaimType, string impersonationPrefix)
    {
        var impersonatedClaims = FindAllClaims(impersonationPrefix + originClaimType).ToArray();
        if (impersonatedClaims.Length != 0)
        {
            // The impersonated value for this type is replaced; if nothing was saved at this
            // level, the current claim is left as it is.
            RemoveClaims(originClaimType);
            foreach (var impersonatedClaim in impersonatedClaims)
            {
                AddClaimValue(originClaimType, impersonatedClaim.Value, impersonatedClaim.Issuer);
            }

            RemoveClaims(impersonationPrefix + originClaimType);
            return true;
        }

        return false;
    }

    /// <summary>
    /// Indicates whether identity (or this identity claims) is impersonated.
    /// </summary>
    public bool IsImpersonated
    {
        get => Claims.HasImpersonated();
    }

    /// <summary>
    /// Marks identity (or this identity claims) as federatedly authenticated/restored.
    /// </summary>
    public bool IsFederated
    {
        get
        {
            return Claims.HasFederated();
        }
        set
        {
            if (value)
            {
                // Stored as the string "True"; HasFederated checks only that the claim is present.
                SetClaimValue(KnownClaimTypes.Federated, bool.TrueString);
            }
            else
            {
                RemoveClaims(KnownClaimTypes.Federated);
            }
        }
    }

    /// <summary>
    /// Returns a helper for manipulating with a collection of claims. This method should return working copy for set of claims
    /// that were impersonated (or not, as the case may be) in the as-is state.
    /// </summary>
    public ClaimsHelper GetOriginIdentityClaims()
    {
        var oldImpersonationLevelString = Claims.FindClaimValue(KnownClaimTypes.Impersonated);
        var oldImpersonationLevel = oldImpersonationLevelString == null ? 0 : int.Parse(oldImpersonationLevelString);
        if (oldImpersonationLevel == 0)
        {
            throw new InvalidOperationException(Messages.ClaimsMissingImpersonationInfo);
        }

        ClaimsHelper copy = new ClaimsHelper();

        // clone common claims
        foreach (Claim claim in Claims)
        {
            // The level and federation markers are left out because the copy describes the
            // original caller, who was not impersonated.
            if (claim.Type == KnownClaimTypes.Impersonated || claim.Type == KnownClaimTypes.Federated)
            {
            }
            else if (!ImpersonationClaimTypes.Contains(claim.Type))
            {
                // Claims under the swapped types are skipped because they belong to the
                // impersonated identity. Prefixed origin claims are not in the list, so they are
                // copied as they are.
                copy.AddClaimValue(claim.Type, claim.Value, claim.Issuer);
            }
        }

        // clone origin claims
        foreach (string claimType in ImpersonationClaimTypes)
        {
            // Only the level-1 prefix is read, so the copy recovers the very first caller, not the
            // level just below the current one.
            var originClaims = FindAllClaims(KnownClaimTypes.OriginClaimTypePrefix + claimType);
            foreach (var originClaim in originClaims)
            {
                copy.AddClaimValue(claimType, originClaim.Value, originClaim.Issuer);
            }
        }

        return copy;
    }
}
