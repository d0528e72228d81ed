/*
 * Abstract base for group options, with a required id and options type.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.IdentityManager.Contracts.Serialization;
    using Newtonsoft.Json;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;

    /// <summary>
    /// An abstract type cannot be instantiated, so Newtonsoft.Json reads it through this converter;
    /// KnownType lists the navigation subtype for data contract serialization.
    /// </summary>
    [JsonConverter(typeof(RightsObjectGroupOptionsModelJsonConverter))]
    [KnownType(typeof(RightsObjectGroupNavigationOptionsModel))]
    public abstract class RightsObjectGroupOptionsModel
    {
        [Required]
        public string Id { get; set; }
        [Required]
        public string OptionsType { get; set; }
    }
}
