/*
 * Pairs a code with a Permission value from the core authorization library.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.Core.Identity.Authorization;

    public class AuthorizationFlattenedItemModel
    {
        public string Code { get; set; }
        public Permission Permission { get; set; }
    }
}
