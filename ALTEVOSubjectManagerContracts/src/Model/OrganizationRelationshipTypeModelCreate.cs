/*
 * Create shape: the inherited localized Name and Description plus a Code and an optional
 * well-known relationship type.
 */
using ALTEVO.SubjectManager.Contracts.Enums;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    public class OrganizationRelationshipTypeModelCreate : OrganizationRelationshipTypeModelUpdate
    {
        public string Code { get; set; }

        public WellKnownOrganizationRelationshipType? RelationType { get; set; }
    }
}
