/*
 * Read shape of an organization relationship type: code, localized name and description, and an
 * optional well-known type, which stays null when unset.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Localization;
using ALTEVO.SubjectManager.Contracts.Enums;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    public class OrganizationRelationshipTypeModel : BaseEntityModel<string>
    {
        public string Code { get; set; }

        public LocalizedValue<string> Name { get; set; } = null!;

        public LocalizedValue<string> Description { get; set; } = null!;

        public WellKnownOrganizationRelationshipType? RelationType { get; set; }
    }
}
