namespace SYTANIA.NEO.CL.Morpheus.Core.Entities;

/// <summary>
/// A domain entity that belongs to an organization and, optionally, one of its units.
/// </summary>
public interface IDomainEntityOrganization<TKey> : IDomainEntity<TKey>, IOrganizationEntity {
}
