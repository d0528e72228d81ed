/*
 * Pairs one Permission with application and right-object codes, both null until set.
 */
namespace ALTEVO.Core.Identity.Authorization
{
    public class RightObjectAuthorizationRequirement
    {
        public Permission Permission { get; set; }

        public string ApplicationCode { get; set; } = null;
        public string RightObjectCode { get; set; } = null;
    }
}
