/*
 * Input for creating a rights object. It has the read model's fields without Id or options, with
 * GroupId and Code validated as required while ParentId may stay null.
 */
using ALTEVO.Core.Localization;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts
{
    public class RightObjectModelCreate
    {
        public string ParentId { get; set; }

        [Required]
        public string GroupId { get; set; }

        [Required]
        public string Code { get; set; }

        public LocalizedValue<string> Name { get; set; }
        public LocalizedValue<string> Description { get; set; }
        public string Icon { get; set; }
    }
}
