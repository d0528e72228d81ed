using MongoDB.Bson;
using MongoDB.Driver.Core.Events;

namespace ALTEVO.Core.Persistence.MongoDb.Telemetry
{
    internal static class CommandStartedEventExtensions
    {
        /// <summary>
        /// The collection a command works on: the string value of its first element
        /// (e.g. { find: "orders" }), or the "collection" field of getMore; null for others.
        /// </summary>
        internal static string GetCollectionName(this CommandStartedEvent @event)
        {
            if (@event.CommandName == "getMore")
                return @event.Command.GetValue("collection", BsonNull.Value) is BsonString getMoreCollection ? getMoreCollection.Value : null;
            return @event.Command.ElementCount > 0 && @event.Command.GetElement(0).Value is BsonString collection ? collection.Value : null;
        }
    }
}
