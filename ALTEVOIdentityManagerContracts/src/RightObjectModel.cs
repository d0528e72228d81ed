/*
 * Read model of a rights object. It carries an identity from BaseEntityModel<string>, an optional
 * parent, a required group and code, localized texts and an icon.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Localization;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts
{
    public class RightObjectModel : BaseEntityModel<string>
    {
        public string ParentId { get; set; }

        [Required]
        public string GroupId { get; set; }

        [Required]
        public string Code { get; set; }

        public LocalizedValue<string> Name { get; set; }
        public LocalizedValue<string> Description { get; set; }
        public string Icon { get; set; }
        /// <summary>
        /// Elements use the abstract options type, and the JsonConverter attribute on that type
        /// governs how each element is read and written.
        /// </summary>
        public ICollection<RightsObjectOptionsModel> Options { get; set; }
    }
}
