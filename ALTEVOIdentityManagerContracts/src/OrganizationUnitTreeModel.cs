/*
 * A recursive unit node; each node nests its child units in Children, which may be null.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System.Collections.Generic;

    public class OrganizationUnitTreeModel
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public IList<OrganizationUnitTreeModel> Children { get; set; }
    }
}
