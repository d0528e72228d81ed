/*
 * Create payload for a role authorization. The Id and IsBuiltIn of the read model are absent, so
 * callers supply only the role, the rights object and the permission.
 */
using ALTEVO.Core.Identity.Authorization;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts;

public class RoleAuthorizationModelCreate
{
    [Required]
    public string RoleId { get; set; }

    [Required]
    public string RightObjectId { get; set; }

    [Required]
    [EnumDataType(typeof(Permission))]
    [JsonConverter(typeof(StringEnumConverter))]
    public Permission Permission { get; set; }
}
