/*
 * Entity contract carrying an organization id and an organization unit id.
 */
using ALTEVO.Core.Domain;

namespace SYTANIA.NEO.CL.Morpheus.Core.Entities;

public interface IOrganizationEntity : IEntity {
    string OrganizationId { get; }

    string OrganizationUnitId { get; }
}
