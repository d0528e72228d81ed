/*
 * Create-side options base with a required options type. Unlike the read base it is not abstract,
 * and Newtonsoft.Json reads it through its own converter.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.IdentityManager.Contracts.Serialization;
    using Newtonsoft.Json;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;

    [JsonConverter(typeof(RightsObjectGroupOptionsModelCreateJsonConverter))]
    [KnownType(typeof(RightsObjectGroupNavigationOptionsModelCreate))]
    public class RightsObjectGroupOptionsModelCreate
    {
        [Required]
        public string OptionsType { get; set; }
    }
}
