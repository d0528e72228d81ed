/*
 * Read model granting one Permission on one rights object to one role, flagged IsBuiltIn.
 */
using ALTEVO.Core.Identity.Authorization;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts;

public class RoleAuthorizationModel
{
    [Required]
    public string Id { get; set; }

    [Required]
    public string RoleId { get; set; }

    [Required]
    public string RightObjectId { get; set; }

    /// <summary>
    /// EnumDataType rejects values outside the Permission members, and StringEnumConverter writes
    /// the value as its member name.
    /// </summary>
    [Required]
    [EnumDataType(typeof(Permission))]
    [JsonConverter(typeof(StringEnumConverter))]
    public Permission Permission { get; set; }

    public bool IsBuiltIn { get; set; }
}
