/*
 * A permission tree node whose string Id is built from its group id, its own id and its node type,
 * so one source id can appear under several types or groups with distinct node ids.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;

    public class PermissionTreeNodeModel
    {
        /// <summary>
        /// The separator placed between the parts of a composed node Id.
        /// </summary>
        public const string TreeNodeIdentifierDelimiter = "_";

        public PermissionTreeNodeModel(string id, PermissionTreeNodeType nodeType, string groupId)
        {
            // When the node is the group itself, the group id is not repeated: id and groupId both
            // "g1" with a type named T give "g1_T".
            if (id == groupId)
            {
                this.Id = $"{id}{TreeNodeIdentifierDelimiter}{nodeType}";
            }
            else
            {
                // Otherwise the group id comes first: group "g1", id "r7" and type T give
                // "g1_r7_T".
                this.Id = $"{groupId}{TreeNodeIdentifierDelimiter}{id}{TreeNodeIdentifierDelimiter}{nodeType}";
            }

            this.GroupId = groupId;
            this.Type = nodeType;
        }

        [Required]
        public string Id { get; set; }
        [Required]
        public PermissionTreeNodeType Type { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }

        [Required]
        public string GroupId { get; set; }

        // RightObjectId
        public string RightObjectId { get; set; }
        public string RightObjectOptionsId { get; set; }
        public string RightObjectOptionsType { get; set; }
        public string RightObjectParentId { get; set; }
        public bool IsBuiltInRightObject { get; set; }

        public bool HasChildren { get; set; }
        /// <summary>
        /// Children has no initializer and is not tied to HasChildren, so the flag can be true
        /// while the list is null.
        /// </summary>
        public IList<PermissionTreeNodeModel> Children { get; set; }
    }
}
