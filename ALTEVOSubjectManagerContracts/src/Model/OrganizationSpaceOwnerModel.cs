/*
 * An organization model extended with the space owner's tenant id.
 */
namespace ALTEVO.SubjectManager.Contracts.Model
{
    public class OrganizationSpaceOwnerModel : OrganizationModel
    {
        public string SpaceOwnerTenantId { get; set; } = null!;
    }
}
