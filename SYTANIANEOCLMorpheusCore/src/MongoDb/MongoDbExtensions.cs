using ALTEVO.Core.Domain;
using ALTEVO.Core.Domain.Contracts;

using MongoDB.Bson;
using MongoDB.Bson.Serialization;
using MongoDB.Driver;

using System.Linq.Expressions;
using System.Reflection;

namespace SYTANIA.NEO.CL.Morpheus.Core.MongoDb;

public static class MongoDbExtensions
{
    public static async Task TryDropOneAsync<TDocument>(this IMongoIndexManager<TDocument> indexes, string name,
                                                        CancellationToken cancellationToken = default)
    {
        try
        {
            await indexes.DropOneAsync(name, cancellationToken);
        }
        catch (MongoCommandException ex)
        {
            // ignore IndexNotFound (27) exceptions
            if (ex.Code != 27)
            {
                throw;
            }
        }
    }

    public static bool AddOrSetProperty(this BsonDocument bsonDocument, string propertyName, BsonValue propertyValue)
    {
        var r = false;
        if (!bsonDocument.Contains(propertyName))
        {
            bsonDocument.Add(propertyName, propertyValue);
            r = true;
        }
        else if (bsonDocument[propertyName].IsBsonNull)
        {
            bsonDocument[propertyName] = propertyValue;
            r = true;
        }

        return r;
    }

    public static FilterDefinition<TEntity> ApplyBaseEntityFilter<TEntity>(this FilterDefinition<TEntity> filter, BaseEntityFilter entityFilter) where TEntity : IBaseEntity
    {
        if (filter == null || entityFilter.IsAnything())
        {
            return filter;
        }

        var filters = new List<FilterDefinition<TEntity>>
        {
            filter
        };

        // Deleted + Undeleted = Everything, thus it has no effect on result (same as default)
        // Released + Unreleased = Everything, thus it has no effect on result (same as default)

        if (entityFilter.Released && !entityFilter.Unreleased)
        {
            filters.Add(Builders<TEntity>.Filter.Where(r => (r as IBaseEntity).Released));
        }

        if (!entityFilter.Released && entityFilter.Unreleased)
        {
            filters.Add(Builders<TEntity>.Filter.Where(r => !(r as IBaseEntity).Released));
        }

        if (entityFilter.Deleted && !entityFilter.Undeleted)
        {
            filters.Add(Builders<TEntity>.Filter.Where(r => (r as IBaseEntity).Deleted));
        }

        if (!entityFilter.Deleted && entityFilter.Undeleted)
        {
            filters.Add(Builders<TEntity>.Filter.Where(r => !(r as IBaseEntity).Deleted));
        }

        return Builders<TEntity>.Filter.And(filters);
    }

    public static FilterDefinition<TEntity> ApplyOrganizationFilter<TEntity>(this FilterDefinition<TEntity> filter, IReadOnlyCollection<string> selectedOrganizationIds) where TEntity : IEntity
    {
        var filters = new List<FilterDefinition<TEntity>>
        {
            filter
        };

        switch (selectedOrganizationIds.Count)
        {
            case 0:
                filters.Add(Builders<TEntity>.Filter.Type("OrganizationId", BsonType.Null));
                break;

            case 1:
                var orgId = selectedOrganizationIds.First();
                filters.Add(Builders<TEntity>.Filter.Or(Builders<TEntity>.Filter.Type("OrganizationId", BsonType.Null),
                                                        Builders<TEntity>.Filter.Eq("OrganizationId", orgId)));
                break;

            default:
                throw new NotSupportedException("Multiple selected organizations are not supported.");
        }

        return Builders<TEntity>.Filter.And(filters);
    }

    public static string GetMongoDbLanguageCode(this string avaLanguageCode)
    {
        return avaLanguageCode switch
        {
            "cs-CZ" => "cs",
            "sk-SK" => "sk",
            _ => "en"
        };
    }

    public static PipelineStageDefinition<T, D> SetAttributeValue<T, D>(string newAttributeName, string originalAttributeName)
        => $"{{$set: {{ {newAttributeName}: '${originalAttributeName}' }} }}";

    public static PipelineStageDefinition<T, D> SetAttributeToBoolIfExistsArray<T, D>(string resultAttributeName, string arrayAttributeName) =>
        $"{{$set: {{ {resultAttributeName}: {{$anyElementTrue: ['${arrayAttributeName}'] }} }} }}";

    public static PipelineStageDefinition<T, D> SetAttributeValueFromLanguageCode<T, D>(string newAttributeName, string languageAttributeName, string languageCode)
        => $"{{$set: {{ {newAttributeName}: {{$let: {{ vars: {{ 'name': {{ $ifNull: [" +
           $"  {{$arrayElemAt: [{{ $filter: {{ input: '${languageAttributeName}.Values', cond: {{ $eq: ['$$this.Locale', '{languageCode}'] }} }} }}, 0] }}" +
           $", {{$arrayElemAt: [{{ $filter: {{ input: '${languageAttributeName}.Values', cond: {{ $eq: ['$$this.Locale', 'en-US'] }} }} }}, 0] }}" +
           $"] }} }}, in: '$$name.Value' }} }} }} }}";

    public static UpdateDefinition<T> CreateUpdateDefinition<T>(T updatedObject, List<PropertyInfo> propertyInfos = null)
    {
        var builder = Builders<T>.Update;
        var definitions = new List<UpdateDefinition<T>>();
        var classMap = BsonClassMap.LookupClassMap(typeof(T));

        foreach (var property in typeof(T).GetProperties())
        {
            if (propertyInfos == null || propertyInfos.Contains(property))
            {
                var classMapProperty = classMap.GetMemberMap(property.Name) ?? classMap.AllMemberMaps.FirstOrDefault(p => p.MemberName.Equals(property.Name));

                if (classMapProperty != null)
                {
                    if (classMapProperty.ShouldSerializeMethod == null || classMapProperty.ShouldSerializeMethod(updatedObject))
                    {
                        var value = property.GetValue(updatedObject);
                        if (value != null)
                        {
                            var propertyName = classMapProperty.ElementName;
                            definitions.Add(builder.Set(propertyName, value));
                        }
                    }
                }
            }
        }

        return builder.Combine(definitions);
    }
}
