/*
 * Plain options summary with a required id and type, without a custom converter or known types.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System.ComponentModel.DataAnnotations;

    public class RightsObjectGroupOptionsModelSummary
    {
        [Required]
        public string Id { get; set; }
        [Required]
        public string OptionsType { get; set; }
    }
}
