namespace SYTANIA.NEO.CL.Morpheus.Core.Extensions;

using SYTANIA.NEO.CL.Morpheus.Core.Entities;
using SYTANIA.NEO.CL.Morpheus.Core.Models;
using SYTANIA.NEO.CL.Morpheus.Core.MongoDb;
using SYTANIA.NEO.CL.Morpheus.Core.MongoDb.Models;

using Microsoft.Extensions.Logging;

using MongoDB.Bson;
using MongoDB.Driver;

public static class LookupEntityCollectionExtension
{
    /// <summary>
    /// Insert or update collection lookup entity item
    /// </summary>
    public static async Task TryInsertLookupEntityAsync(
        this IMongoCollection<LookupEntity> collection,
        ILogger logger,
        LookupEntity lookupEntity,
        CancellationToken ct)
    {
        var filter = Builders<LookupEntity>.Filter.Eq(t => t.Type, lookupEntity.Type)
                    & Builders<LookupEntity>.Filter.Eq(t => t.Code, lookupEntity.Code);

        var result = await collection.FindAsync(
            filter,
            cancellationToken: ct);

        var orderFilter = Builders<LookupEntity>.Filter.Eq(t => t.Type, lookupEntity.Type)
                    & Builders<LookupEntity>.Filter.Eq(t => t.Order, lookupEntity.Order)
                    & Builders<LookupEntity>.Filter.Ne(t => t.Code, lookupEntity.Code);

        var orderResult = await collection.FindAsync(
            orderFilter,
            cancellationToken: ct);

        var existedEntity = await orderResult.FirstOrDefaultAsync();
        if (existedEntity is not null)
        {
            logger.LogError(
                $"Enum: {lookupEntity.Type.ToString()} with code: {lookupEntity.Code} has not unique order ({lookupEntity.Order}). Same order has: {existedEntity.Code}."
                );
        }

        if (await result.AnyAsync())
        {
            var update = Builders<LookupEntity>
                .Update
                 .Set("Code", lookupEntity.Code)
                 .Set("Name", lookupEntity.Name)
                 .Set("Shortname", lookupEntity.Shortname)
                 .Set("Order", lookupEntity.Order)
                 .Set("IsActive", lookupEntity.IsActive)
                 .Set("ModifiedBy", lookupEntity.ModifiedBy)
                 .Set("ModifiedOn", lookupEntity.ModifiedOn);

            await collection.UpdateOneAsync(filter, update, cancellationToken: ct);
            return;
        }

        await collection.InsertOneAsync(lookupEntity, cancellationToken: ct);
    }

    public static async Task<LookupEntity?> FindLookupEntityAsync(
        this IMongoCollection<LookupEntity> collection,
        int lookupType,
        string entityCode,
        CancellationToken ct)
    {
        var filter = Builders<LookupEntity>.Filter.Eq(t => t.Type, lookupType)
                    & Builders<LookupEntity>.Filter.Eq(t => t.Code, entityCode);

        return (await collection.FindAsync(
            filter,
            cancellationToken: ct)).FirstOrDefault();
    }

    public static PipelineStageDefinition<T, D>? SetLookupAttributesFromMatched<T, D>(string lookupAttribute, int lookupType)
    {
        return $"{{ $set: {{ {lookupAttribute}LookupEntity: {{ $arrayElemAt: [{{ $filter: {{ input: '$Matched', as:'lookup' ,cond: {{ $eq: ['$$lookup.Type', {lookupType}] }} }} }}, 0] }} }} }} ";
    }

    public static PipelineStageDefinition<T, D>? SetLookupManyAttributesFromMatched<T, D>(string lookupAttribute, int lookupType)
    {
        return $"{{ $set: {{ '{lookupAttribute}': {{ $map: {{ input: {{ $filter: {{ input: '$Matched', as:'lookup' ,cond: {{ $eq: ['$$lookup.Type', {lookupType}] }} }} }}, as: 'lookups', in: {{ Code: '$$lookups.Code', Name: '$$lookups.Name', Order: '$$lookups.Order' }} }} }} }} }} ";
    }

    public static PipelineStageDefinition<T, D>? SetAttributeValue<T, D>(string newAttributeName, string originalAttributeName)
    {
        return $"{{$set: {{ {newAttributeName}: '${originalAttributeName}' }} }}";
    }


    public static IAggregateFluent<D> AppendLookupStage<D>(this IAggregateFluent<D> stage, string lookupAttribute, int lookupType)
    {
        stage = stage.AppendStage(SetLookupAttributesFromMatched<D, D>(lookupAttribute, lookupType)!);
        stage = stage.AppendStage(SetAttributeValue<D, D>(lookupAttribute + "Code", lookupAttribute + "LookupEntity.Code")!);
        stage = stage.AppendStage(SetAttributeValue<D, D>(lookupAttribute + "Name", lookupAttribute + "LookupEntity.Name")!);
        stage = stage.AppendStage(SetAttributeValue<D, D>(lookupAttribute + "Order", lookupAttribute + "LookupEntity.Order")!);

        return stage;
    }

    public static IAggregateFluent<D> AppendLookupSpecificAttributeStage<D>(
        this IAggregateFluent<D> stage,
        string lookupAttribute,
        string lookupEntityAttributeName,
        int lookupType)
    {
        stage = stage.AppendStage(SetLookupAttributesFromMatched<D, D>(lookupAttribute, lookupType)!);
        stage = stage.AppendStage(SetAttributeValue<D, D>(lookupAttribute, lookupAttribute + "LookupEntity." + lookupEntityAttributeName)!);

        return stage;
    }

    public static IAggregateFluent<D> AppendLookupManyStage<D>(
    this IAggregateFluent<D> stage,
    string lookupAttributeName,
    int lookupType)
    {
        stage = stage.AppendStage(SetLookupManyAttributesFromMatched<D, D>(lookupAttributeName, lookupType)!);
        return stage;
    }

    public static IAggregateFluent<IDataWithLookupModel> LookupEntities<D>(
        this IAggregateFluent<D> stage,
        IMongoCollection<LookupEntity> lookupEntityCollection,
        LookupEntityRelationModel[] lookupEntityRelations,
        string languageCode)
        where D : class
    {
        var pipelineSubMatch = "{ ";
        var expr = "{ $expr:{ $or:[ ";

        foreach (var lookupEntityRelation in lookupEntityRelations)
        {
            pipelineSubMatch += $"{lookupEntityRelation.SummaryModelPropertyName.ToLower()}: '${lookupEntityRelation.DomainProperyFullName}.Code', ";
            expr += $" {{ $and: [ {{ $eq: [ '$Code',  '$$" + $"{lookupEntityRelation.SummaryModelPropertyName.ToLower()}" + $"' ] }},  {{ $eq: [ '$Type', {(int)lookupEntityRelation.LookupEnum}" + " ] }] }, ";
        }

        pipelineSubMatch += " }";
        expr += "  ]} }";

        var pipelineSubMatchBsonDocument = BsonDocument.Parse(pipelineSubMatch);
        var expressionFilterDefinitionSubMatch = new BsonDocumentFilterDefinition<LookupEntity>(BsonDocument.Parse(expr));

        PipelineDefinition<LookupEntity, LookupEntityLookupModel> pipelineSubMatchPD =
            new PipelineStagePipelineDefinition<LookupEntity, LookupEntityLookupModel>(
            [
            PipelineStageDefinitionBuilder.Match(expressionFilterDefinitionSubMatch),
            PipelineStageDefinitionBuilder.Project<LookupEntity, LookupEntityLookupModelMiddle>(
                pt => new LookupEntityLookupModelMiddle()
                {
                    Type = pt.Type,
                    Name = pt.Name.Values.Any(x => x.Locale == languageCode) ? pt.Name.Values.Where(x => x.Locale == languageCode).Select(x => x.Value) : pt.Name.Values.Where(x => x.Locale == "en-US").Select(x => x.Value),
                    Order = pt.Order,
                    Code = pt.Code
                }),
            PipelineStageDefinitionBuilder.Project<LookupEntityLookupModelMiddle, LookupEntityLookupModel>(
                pt => new LookupEntityLookupModel()
                {
                    Type = pt.Type,
                    Name = pt.Name.First(),
                    Order = pt.Order,
                    Code = pt.Code
                })
            ]);

        var projectDefinition = new ExpressionFieldDefinition<IDataWithLookupModel, LookupEntityLookupModel[]>(x => x.Matched);

        var outcome = stage.Lookup
            (
                lookupEntityCollection,
                pipelineSubMatchBsonDocument,
                pipelineSubMatchPD,
                projectDefinition
            );

        return outcome;
    }
}
