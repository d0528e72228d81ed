/*
 * Carries the application code, rights object code and permission checked by the authorization
 * handler. It round-trips through JSON so it can travel inside a policy name.
 */
using ALTEVO.Core.Identity.Authorization;
using Microsoft.AspNetCore.Authorization;
using System.Text.Json;
using System.Text.Json.Serialization;

namespace ALTEVO.IdentityManager.AspNetCore.Authorization;

public class RightObjectRequirement : IAuthorizationRequirement
{
    public string ApplicationCode { get; set; }

    public string RightObjectCode { get; set; }

    public Permission Permission { get; set; }

    /// <summary>
    /// JsonSerializer.Deserialize uses this constructor and then fills the settable properties.
    /// </summary>
    public RightObjectRequirement() { }

    public RightObjectRequirement(string applicationCode, string rightObjectCode, Permission permission)
    {
        ApplicationCode = applicationCode;
        RightObjectCode = rightObjectCode;
        Permission = permission;
    }

    public string ToJson()
    {
        // ToJson and FromJson use the same options, so Permission is written and read by name,
        // e.g. "Permission":"APICall", and property names match on both sides.
        JsonSerializerOptions options = new JsonSerializerOptions()
        {
            Converters = { new JsonStringEnumConverter() }
        };
        string json = JsonSerializer.Serialize(this, options);

        return json;
    }

    public static RightObjectRequirement FromJson(string objectJson)
    {
        JsonSerializerOptions options = new JsonSerializerOptions()
        {
            Converters = { new JsonStringEnumConverter() }
        };
        return JsonSerializer.Deserialize<RightObjectRequirement>(objectJson, options);
    }
}
