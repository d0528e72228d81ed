/*
 * Links a person to an organization for a time window from ValidFrom to an optional ValidTo,
 * carrying the relation type both as an id and as a separate string.
 */
using System;
using ALTEVO.SubjectManager.Contracts.Enums;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    public class PersonRelationModel
    {
        /// <summary>
        /// primary key
        /// </summary>
        public string Id { get; set; }

        /// <summary>
        /// FK organization
        /// </summary>
        public string OrganizationId { get; set; } = null!;

        public DateTime ValidFrom { get; set; }

        public DateTime? ValidTo { get; set; }

        public string RelationTypeId { get; set; } = null!;

        public string RelationType { get; set; } = null!;
    }
}
