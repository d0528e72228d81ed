/*
 * Immutable result of resolving a tenant, holding an optional id and an optional identifier.
 */
namespace ALTEVO.Core.Multitenancy.Strategies;

public class TenantResolveStrategyResult
{
    public TenantResolveStrategyResult(string? id = null, string? identifier = null)
    {
        Id = id;
        Identifier = identifier;
    }

    public string? Id { get; }
    public string? Identifier { get; }

    /// <summary>
    /// One shared instance with both values null; sharing it works because both properties are
    /// get-only.
    /// </summary>
    public static TenantResolveStrategyResult UnresolvedResult { get; } = new TenantResolveStrategyResult(default(string), default(string));
}
