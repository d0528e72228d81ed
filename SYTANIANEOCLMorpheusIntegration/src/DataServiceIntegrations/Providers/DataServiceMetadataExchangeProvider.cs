/*
 * Brings one data source's transformations in line with JSON definitions embedded as resources in
 * assemblies. SynchronizeDataTransformationsAsync reads the existing transformations and indexes
 * them by the joined entity ids of their mappings. Each embedded definition is then either created
 * or, when a hash of its update-shaped JSON differs from the stored one, updated. Existing
 * transformations with no embedded counterpart are left untouched. The result is true when at
 * least one create or update was sent.
 */
using System.Reflection;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Serialization.Configuration;
using ALTEVO.DataService.Connector;
using ALTEVO.DataService.Contracts;
using SYTANIA.NEO.CL.Morpheus.Integration.DataModels;
using Microsoft.Extensions.FileProviders;
using Newtonsoft.Json;
using System.Security.Cryptography;
using System.Text;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Providers;

public class DataServiceMetadataExchangeProvider : IDataServiceMetadataExchangeProvider
{
    private readonly IDataServiceClient _client;
    /// <summary>
    /// Settings used for create-to-update conversion and hashing; reading embedded resources uses
    /// JsonConvert defaults instead.
    /// </summary>
    private readonly JsonSerializerSettings _jsonSerializerSettings;

    /// <summary>
    /// Optional source of embedded definitions; when null, synchronization makes no changes and
    /// returns false.
    /// </summary>
    protected IDataServiceMetadata? DataServiceMetadata { get; }

    public DataServiceMetadataExchangeProvider(
        IDataServiceClient client,
        IDataServiceMetadata? dataServiceMetadata)
    {
        _client = client ?? throw new ArgumentNullException(nameof(client));

       DataServiceMetadata = dataServiceMetadata;

        var config = new JsonSerializationConfiguration();
        _jsonSerializerSettings = config.GetDefaultJsonSerializerSettings();
    }

    /// <summary>
    /// Matching key is the mapping EntityIds joined by "-", compared case-insensitively. For
    /// example, mappings with entities A then B give "A-B", so the same entities in another order
    /// don't match. Two existing transformations with equal keys make ToDictionary throw
    /// ArgumentException.
    /// </summary>
    public async Task<bool> SynchronizeDataTransformationsAsync(string sourceId, CancellationToken ct = default)
    {
        bool changed = false;

        var existingDefinitions = await _client.GetDataTransformationsAsync(pagingFilter: null, sourceId, ct: ct);

        // Izvajanje poizvedbe v pomnilniku
        var existingDefinitionsDict = existingDefinitions
            .ToDictionary(definition => string.Join("-", definition.Mappings.Select(i => i.EntityId)), StringComparer.OrdinalIgnoreCase);

        // This check comes after the existing transformations are read, so the service is queried
        // even when there is nothing to compare.
        if (DataServiceMetadata == null)
            return changed;

        foreach ((Assembly assembly, string definitionPath) in DataServiceMetadata.GetDataTransformations())
        {
            var definitionDeserialized = LoadDefinitionFromEmbeddedResource<DataTransformationDefinitionCreate>(assembly, definitionPath);

            if (existingDefinitionsDict.TryGetValue(string.Join("-", definitionDeserialized.Mappings.Select(i => i.EntityId)), out var existingDefinition))
            {
                // Ugotovi,da je potrebno posodobiti obstojeco transformacijo
                if (IsDefinitionChanged(definitionDeserialized, existingDefinition))
                {
                    // The update model is built by a JSON round-trip, so only properties whose
                    // JSON names also exist on the update type carry over.
                    var updateModel = ConvertCreateToUpdate<DataTransformationDefinitionCreate, DataTransformationDefinitionUpdate>(definitionDeserialized);
                    await _client.UpdateDataTransformationAsync(existingDefinition.Id, updateModel, ct);
                    changed |= true;
                }
            }
            else
            {
                // Create
                definitionDeserialized.SourceId = Guid.Parse(sourceId);
                // Guid.Parse throws FormatException for a non-Guid sourceId; definitions handled
                // earlier in the loop have already been sent by then.
                await _client.CreateDataTransformationAsync(definitionDeserialized, ct);
                changed |= true;
            }
        }

        return changed;
    }

    /// <summary>
    /// Projects any model onto DataTransformationDefinitionUpdate before hashing, so a create model
    /// and a stored definition are compared only on fields the update type has. The SHA-512 digest
    /// is 64 bytes, which gives an 88-character Base64 string.
    /// </summary>
    private string ConvertAndComputeHash<TIn>(TIn modelCreate)
    {
        var modelCreateStr = JsonConvert.SerializeObject(modelCreate, _jsonSerializerSettings);
        var updateModel = JsonConvert.DeserializeObject<DataTransformationDefinitionUpdate>(modelCreateStr, _jsonSerializerSettings);
        var updateModelStr = JsonConvert.SerializeObject(updateModel, _jsonSerializerSettings);

        byte[] binaryHash;
        using (var updateModelStrupdateModelStreamr = new MemoryStream(Encoding.UTF8.GetBytes(updateModelStr)))
        {
            binaryHash = FileUploadHelper.ComputeHash(updateModelStrupdateModelStreamr);
        }

        string hashCode = FileUploadHelper.ConvertBinaryHashToBase64(binaryHash);

        return hashCode;
    }

    /// <summary>
    /// A path that isn't an embedded resource yields a not-found file info, whose CreateReadStream
    /// throws FileNotFoundException.
    /// </summary>
    private T LoadDefinitionFromEmbeddedResource<T>(Assembly assembly, string resourceDefinitionPath)
    {
        var embeddedProvider = new EmbeddedFileProvider(assembly);

        var definitionJson = string.Empty;

        using (var stream = embeddedProvider.GetFileInfo(resourceDefinitionPath).CreateReadStream())
        using (var sr = new StreamReader(stream))
        {
            definitionJson = sr.ReadToEnd();
        }

        return JsonConvert.DeserializeObject<T>(definitionJson);
    }

    private TOut ConvertCreateToUpdate<TIn, TOut>(TIn modelCreate)
    {
        var modelCreateStr = JsonConvert.SerializeObject(modelCreate, _jsonSerializerSettings);
        var updateModel = JsonConvert.DeserializeObject<TOut>(modelCreateStr, _jsonSerializerSettings);

        return updateModel;
    }

    private static class FileUploadHelper
    {
        public static byte[] ComputeHash(Stream stream)
        {
            // Hashes the whole stream through a 1 MB buffer; disposing the buffered stream also
            // disposes the stream passed in.
            var sha512 = SHA512.Create();
            using (var bufferedStream = new BufferedStream(stream, 1024 * 1024))
            {
                return sha512.ComputeHash(bufferedStream);
            }
        }

        public static string ConvertBinaryHashToBase64(byte[] binaryHash)
        {
            return Convert.ToBase64String(binaryHash);
        }

        /// <summary>
        /// Wraps the hash in double quotes, so abc becomes "abc".
        /// </summary>
        public static string ConvertBase64HashToETag(string hashCode)
        {
            return $"\"{hashCode}\"";
        }
    }

    /// <summary>
    /// Equal property values serialize in the same order for the same type, so unchanged
    /// definitions give equal hashes and no update is sent.
    /// </summary>
    private bool IsDefinitionChanged(DataTransformationDefinitionCreate definitionNew, DataTransformationDefinition definitionOld)
    {
        string hashCodeNew = ConvertAndComputeHash(definitionNew);
        string hashCodeOld = ConvertAndComputeHash(definitionOld);

        return hashCodeNew != hashCodeOld;
    }
}
