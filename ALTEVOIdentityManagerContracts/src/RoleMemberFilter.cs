namespace ALTEVO.IdentityManager.Contracts
{
    public class RoleMemberFilter   
    {

        /// <summary>
        /// The defaults return all member kinds, take direct members only, and do not limit results
        /// to the selected organization.
        /// </summary>
        public RoleMemberFilter()
        {
            this.Kind = RoleMemberFilterKind.All; // default
            this.OnlySelectedOrganizationMembers = false;
            this.IncludeIndirectAccounts = false;
        }

        /// <summary>
        /// Gets or sets kind of role member.
        /// </summary>
        /// 
        public RoleMemberFilterKind Kind { get; set; }
        /// <summary>
        /// Mean includes indirekt accounts
        /// </summary>
        public bool IncludeIndirectAccounts { get; set; }

        /// <summary>
        /// Mean only account and person in .It's value is target organization
        /// </summary>
        public bool OnlySelectedOrganizationMembers { get; set; }
        /// <summary>
        /// Gets or sets name of the person.
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// Gets or sets email of the person.
        /// </summary>
        public string Email { get; set; }
    }

}
