/*
 * A recursive tree of right objects: each node has a required id and code, display text, an icon,
 * a node type and options.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;

    public class RightObjectTreeModel
    {
        [Required]
        public string Id { get; set; }
        [Required]
        public string Code { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
        public string Icon { get; set; }

        public RightObjectTreeNodeType NodeType { get; set; }

        public ICollection<RightObjectTreeNodeOptionModel> Options { get; set; }

        /// <summary>
        /// There is no initializer, so a leaf node may hold null rather than an empty collection.
        /// </summary>
        public ICollection<RightObjectTreeModel> Children { get; set; }
    }
}
