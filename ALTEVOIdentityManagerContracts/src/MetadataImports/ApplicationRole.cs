/*
 * Imported role: required code, optional parent and child codes, optional localized name and
 * description.
 */
using ALTEVO.Core.Localization;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts.MetadataImports
{
    public class ApplicationRole
    {
        /// <summary>
        /// Required is enforced only where data-annotations validation runs.
        /// </summary>
        [Required]
        public string Code { get; set; }
        public ICollection<string>? ParentCodes { get; set; }
        public ICollection<string>? ChildrenCodes { get; set; }
        public LocalizedValue<string>? Name { get; set; }
        public LocalizedValue<string>? Description { get; set; }
    }
}
