using System.Text.Json;
using System.Text.Json.Serialization;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using Newtonsoft.Json.Serialization;

namespace ALTEVO.Core.Serialization.Configuration;

/// <summary>
/// The platform's JSON settings, for System.Text.Json and for Newtonsoft.Json alike:
/// camelCase names, names read case-insensitively, enums as their names, nulls left out;
/// dictionary keys stay as given.
/// </summary>
public class JsonSerializationConfiguration
{
    public JsonSerializerOptions GetDefaultJsonSerializerOptions()
    {
        var options = new JsonSerializerOptions(JsonSerializerDefaults.Web)
        {
            DefaultIgnoreCondition = JsonIgnoreCondition.WhenWritingNull
        };
        options.Converters.Add(new JsonStringEnumConverter());
        return options;
    }

    public JsonSerializerSettings GetDefaultJsonSerializerSettings()
    {
        var settings = new JsonSerializerSettings
        {
            ContractResolver = new DefaultContractResolver { NamingStrategy = new CamelCaseNamingStrategy(processDictionaryKeys: false, overrideSpecifiedNames: true) },
            NullValueHandling = NullValueHandling.Ignore
        };
        settings.Converters.Add(new StringEnumConverter());
        return settings;
    }
}
