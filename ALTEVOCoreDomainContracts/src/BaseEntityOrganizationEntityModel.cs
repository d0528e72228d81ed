/*
 * Adds a non-nullable OrganizationId and a nullable OrganizationUnitId to BaseEntityModel.
 */
namespace ALTEVO.Core.Domain.Contracts;

public class BaseEntityOrganizationEntityModel<TKey> : BaseEntityModel<TKey>
{
    public string OrganizationId
    {
        get;
        set;
    }

    public string? OrganizationUnitId
    {
        get;
        set;
    }
}
