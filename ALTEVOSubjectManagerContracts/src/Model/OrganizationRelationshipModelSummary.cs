/*
 * Summary of an organization relationship: parent and child id, identification and code, the
 * validity dates and the relation type code. Unlike OrganizationRelationshipModel it has no Data
 * collection or ChildOrganizationAsExpression, and every child field is marked Required.
 */
using ALTEVO.Core.Domain.Contracts;
#nullable enable
using System;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    public class OrganizationRelationshipModelSummary : BaseEntityModel<string>
    {
        /// <summary>
        /// Under DataAnnotations validation, Required rejects null and, by default, empty or
        /// whitespace-only strings.
        /// </summary>
        [Required]
        public string ParentOrganizationId { get; set; }

        [Required]
        public OrganizationIdentificationModel ParentOrganizationIdentification { get; set; } = null!;

        [Required]
        public string ParentOrganizationCode { get; set; } = null!;

        [Required]
        public string ChildOrganizationId { get; set; }

        [Required]
        public OrganizationIdentificationModel ChildOrganizationIdentification { get; set; } = null!;

        [Required]
        public string ChildOrganizationCode { get; set; } = null!;

        public DateTime ValidFrom { get; set; }

        public DateTime? ValidTo { get; set; }

        /// <summary>
        /// Kód vztahu k partnerovi ( jeden ze známých pomocí enumu )
        /// </summary>
        [Required]
        public string RelationTypeCode { get; set; } = null!;
    }
}
