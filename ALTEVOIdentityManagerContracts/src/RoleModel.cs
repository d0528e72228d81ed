/*
 * Read model of a role. It has a required Id, Code and localized Name, an optional group and
 * description, built-in markers, an optional validity window and a list of parents.
 */
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Localization;
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts
{
    public class RoleModel
    {
        [Required]
        public string Id { get; set; }

        [Required]
        public string Code { get; set; }
        public string GroupId { get; set; }

        [Required]
        public LocalizedValue<string> Name { get; set; }

        public LocalizedValue<string> Description { get; set; }
        public bool IsBuiltIn { get; set; }
        public string BuiltInFeatureCode { get; set; }
        /// <summary>
        /// Both bounds are nullable and may each be absent.
        /// </summary>
        public DateTime? ValidFrom { get; set; }
        public DateTime? ValidTo { get; set; }

        public IList<string> Parents { get; set; }
    }
}
