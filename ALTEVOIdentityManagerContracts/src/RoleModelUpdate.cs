/*
 * Update payload for a role, shaped exactly like the create payload. Code and Name must therefore
 * be sent again on every update, and omitted optional fields arrive as null.
 */
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Localization;
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts
{
    public class RoleModelUpdate
    {
        [Required]
        public string Code { get; set; }
        public string GroupId { get; set; }

        [Required]
        public LocalizedValue<string> Name { get; set; }

        public LocalizedValue<string> Description { get; set; }

        public DateTime? ValidFrom { get; set; }
        public DateTime? ValidTo { get; set; }

        public IList<string> Parents { get; set; }
    }
}
