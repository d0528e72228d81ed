/*
 * Wraps one of the driver's Guid id generators so that generated ids are stored as strings. Three
 * shared instances cover the plain, ascending and comb generators, and the constructor is private,
 * so no other instances can be created.
 */
using System;
using MongoDB.Bson.Serialization.IdGenerators;

namespace ALTEVO.Core.Persistence.MongoDb.Serialization.IdGenerators
{
    /// <summary>
    /// Represents an ID generator that generates a Guid ID which is represented as a string for a string ID field.
    /// IsEmpty will return true if Guid.Empty
    /// </summary>
    public class StringGuidGenerator : MongoDB.Bson.Serialization.IIdGenerator
    {
        #region static

        public static StringGuidGenerator GuidInstance = new StringGuidGenerator(GuidGenerator.Instance);
        public static StringGuidGenerator AscendingGuidInstance = new StringGuidGenerator(AscendingGuidGenerator.Instance);
        public static StringGuidGenerator CombGuidInstance = new StringGuidGenerator(CombGuidGenerator.Instance);

        #endregion

        private readonly MongoDB.Bson.Serialization.IIdGenerator _generator;
        private readonly string _emptyGuid = Guid.Empty.ToString();

        private StringGuidGenerator(MongoDB.Bson.Serialization.IIdGenerator guidGenerator)
        {
            _generator = guidGenerator ?? throw new ArgumentNullException(nameof(guidGenerator));
        }

        public object GenerateId(object container, object document)
        {
            // The inner generator returns a Guid, which ToString renders in the default hyphenated
            // format.
            return _generator.GenerateId(container, document).ToString();
        }

        public bool IsEmpty(object id)
        {
            if (id is string guidString)
            {
                // A string id counts as empty only when it equals the all-zero Guid text exactly,
                // compared ordinally so case matters; any other string, even non-Guid text, counts
                // as set. Non-string ids, including null, go to the inner generator.
                return _emptyGuid.Equals(guidString, StringComparison.Ordinal);
            }

            return _generator.IsEmpty(id);
        }
    }
}
