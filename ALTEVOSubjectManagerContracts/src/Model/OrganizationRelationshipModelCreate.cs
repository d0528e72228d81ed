/*
 * Create input for an organization relationship: nullable parent, child and relation-type
 * references on top of the inherited update fields, plus create-shape data payloads.
 */
#nullable enable
using System.Collections.Generic;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    public class OrganizationRelationshipModelCreate : OrganizationRelationshipModelUpdate
    {
        public string? ParentOrganizationId { get; set; }

        public string? ChildOrganizationId { get; set; }

        public string? ChildOrganizationCode { get; set; }

        public string? RelationTypeId { get; set; }

        public string? RelationTypeCode { get; set; }

        public List<OrganizationRelationshipDataModelCreate>? Data { get; set; }
    }
}
