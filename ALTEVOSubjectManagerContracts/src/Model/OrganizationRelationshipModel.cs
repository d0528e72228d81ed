using ALTEVO.Core.Domain.Contracts;
#nullable enable
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    /// <summary>
    /// Read model of a relationship between a parent organization that sets it up and a child
    /// organization that holds the listed properties.
    /// </summary>
    public class OrganizationRelationshipModel : BaseEntityModel<string>
    {
        /// <summary>
        /// ID parent organizace - ten, kdo zřizuje daný vztah
        /// </summary>
        [Required]
        public string ParentOrganizationId { get; set; }

        /// <summary>
        /// Identifikace parent organizace - ten, kdo zřizuje daný vztah
        /// </summary>
        [Required]
        public OrganizationIdentificationModel ParentOrganizationIdentification { get; set; } = null!;

        /// <summary>
        /// Kód parent organizace - ten, kdo zřizuje daný vztah
        /// </summary>
        [Required]
        public string ParentOrganizationCode { get; set; } = null!;

        /// <summary>
        /// ID child organizace - ten, který má uvedené vlastnosti
        /// </summary>
        public string? ChildOrganizationId { get; set; }

        /// <summary>
        /// Identifikace child organizace - ten, který má uvedené vlastnosti
        /// </summary>
        public OrganizationIdentificationModel ChildOrganizationIdentification { get; set; } = null!;

        /// <summary>
        /// The child code is required while ChildOrganizationId may be null, so the child can be
        /// named by code alone.
        /// </summary>
        [Required]
        public string ChildOrganizationCode { get; set; } = null!;

        /// <summary>
        /// When true, ChildOrganizationCode is meant to be read as an expression rather than a
        /// literal code.
        /// </summary>
        public bool ChildOrganizationAsExpression { get; set; }

        public DateTime ValidFrom { get; set; }

        /// <summary>
        /// Null means the relationship has no end date.
        /// </summary>
        public DateTime? ValidTo { get; set; }

        /// <summary>
        /// Kód vztahu k partnerovi.
        /// </summary>
        [Required]
        public string RelationTypeCode { get; set; } = null!;

        /// <summary>
        /// Holds the typed payloads, such as supplier, solution partner or federation, through
        /// their common base type.
        /// </summary>
        public ICollection<OrganizationRelationshipDataModel>? Data { get; set; }
    }
}
