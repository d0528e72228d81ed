/*
 * Keyed entity contract adding who created the entity and when.
 */
using ALTEVO.Core.Domain;

namespace SYTANIA.NEO.CL.Morpheus.Core.Entities;

public interface IDomainEntity<TKey> : IEntity<TKey> {
    string CreatedBy { get; }

    DateTime CreatedOn { get; }
}
