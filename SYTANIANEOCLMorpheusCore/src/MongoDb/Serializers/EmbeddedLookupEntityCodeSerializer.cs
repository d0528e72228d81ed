/*
 * Stores an embedded lookup code in BSON as a bare string holding only its Code. When reading, it
 * rebuilds an object with just that Code set.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Entities;

using MongoDB.Bson.Serialization;
using MongoDB.Bson.Serialization.Serializers;

namespace SYTANIA.NEO.CL.Morpheus.Core.MongoDb.Serializers;

public class EmbeddedLookupEntityCodeSerializer : SerializerBase<EmbeddedLookupEntityCode>
{
    public override void Serialize(BsonSerializationContext context, BsonSerializationArgs args, EmbeddedLookupEntityCode value)
    {
        context.Writer.WriteString(value.Code);
    }

    public override EmbeddedLookupEntityCode Deserialize(BsonDeserializationContext context, BsonDeserializationArgs args)
    {
        // ReadString expects a string element, so a stored value of another BSON type makes
        // deserialization throw.
        var stringValue = context.Reader.ReadString();

        return new EmbeddedLookupEntityCode
        {
            Code = stringValue
        };
    }
}
