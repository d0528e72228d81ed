namespace SYTANIA.NEO.CL.Morpheus.Core.Entities;

/// <summary>
/// An observable entity that belongs to an organization and, optionally, one of its units.
/// </summary>
public interface IObservableEntityOrganization<TKey> : IObservableEntity<TKey>, IOrganizationEntity {
}
