/*
 * A tenant record carrying two non-null strings, Id and Identifier.
 */
namespace ALTEVO.Core.Multitenancy;

public interface ITenantInfo
{
    string Id { get; }
    string Identifier { get; }
}
