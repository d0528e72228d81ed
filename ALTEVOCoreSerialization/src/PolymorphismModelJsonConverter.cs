using System.Reflection;
using System.Runtime.Serialization;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace ALTEVO.Core.Serialization;

/// <summary>
/// Reads a polymorphic model: the subtype is chosen by the value of a discriminator property.
/// A value is looked up first among the given known types (by key), then among those types and
/// the [KnownType] types of TBase by class name, either whole or without one of the type-name
/// suffixes (so "Xyz" finds XyzModel for the suffix "Model"). Writing is left to the serializer.
/// </summary>
public class PolymorphismModelJsonConverter<TBase> : JsonConverter
{
    private readonly string discriminatorProperty;
    private readonly string[] typeNameSuffixes;
    private readonly KeyValuePair<string, Type>[] knownTypes;

    public PolymorphismModelJsonConverter(string[] typeNameSuffixes)
        : this("$type", typeNameSuffixes, Array.Empty<KeyValuePair<string, Type>>())
    {
    }

    public PolymorphismModelJsonConverter(string discriminatorProperty, string[] typeNameSuffixes, KeyValuePair<string, Type>[] knownTypes)
    {
        this.discriminatorProperty = discriminatorProperty;
        this.typeNameSuffixes = typeNameSuffixes ?? Array.Empty<string>();
        this.knownTypes = knownTypes ?? Array.Empty<KeyValuePair<string, Type>>();
    }

    public override bool CanWrite => false;

    public override bool CanConvert(Type objectType) => typeof(TBase).IsAssignableFrom(objectType);

    public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
    {
        if (reader.TokenType == JsonToken.Null) return null;

        var json = JObject.Load(reader);
        var discriminator = json.Properties()
            .FirstOrDefault(p => string.Equals(p.Name, discriminatorProperty, StringComparison.OrdinalIgnoreCase))?.Value;
        var targetType = ResolveType(discriminator?.Type == JTokenType.String ? (string)discriminator : null, objectType);

        var target = Activator.CreateInstance(targetType, nonPublic: true);
        using (var jsonReader = json.CreateReader())
        {
            serializer.Populate(jsonReader, target);
        }
        return target;
    }

    public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer)
        => throw new NotSupportedException();

    private Type ResolveType(string discriminator, Type objectType)
    {
        if (!string.IsNullOrEmpty(discriminator))
        {
            foreach (var known in knownTypes)
            {
                if (string.Equals(known.Key, discriminator, StringComparison.OrdinalIgnoreCase)) return known.Value;
            }

            var candidates = knownTypes.Select(k => k.Value)
                .Concat(typeof(TBase).GetCustomAttributes<KnownTypeAttribute>().Select(a => a.Type))
                .Where(t => t != null && objectType.IsAssignableFrom(t));
            foreach (var type in candidates)
            {
                if (string.Equals(type.Name, discriminator, StringComparison.OrdinalIgnoreCase)
                    || typeNameSuffixes.Any(s => string.Equals(type.Name, discriminator + s, StringComparison.OrdinalIgnoreCase)))
                {
                    return type;
                }
            }
        }

        if (objectType.IsAbstract || objectType.IsInterface)
        {
            throw new JsonSerializationException($"Cannot resolve the type of {typeof(TBase).Name} from {discriminatorProperty} '{discriminator}'.");
        }
        return objectType;
    }
}
