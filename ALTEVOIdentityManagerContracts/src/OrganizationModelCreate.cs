/*
 * Input for creating an organization: name, code, tenant-owner flag and customization pairs.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System.Collections.Generic;

    public class OrganizationModelCreate
    {
        public string Name { get; set; }
        public string Code { get; set; }
        public bool IsTenantOwner { get; set; }
        /// <summary>
        /// Being a list of pairs, it keeps their order and may hold the same key more than once.
        /// </summary>
        public IList<KeyValuePair<string, string>> Customization { get; set; }
    }
}
