/*
 * Editable part of a relationship type: localized name and description, both starting out null.
 */
using ALTEVO.Core.Localization;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    public class OrganizationRelationshipTypeModelUpdate
    {
        public LocalizedValue<string> Name { get; set; } = null!;

        public LocalizedValue<string> Description { get; set; } = null!;
    }
}
