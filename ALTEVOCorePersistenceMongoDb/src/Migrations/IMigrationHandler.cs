using System;

namespace ALTEVO.Core.Persistence.MongoDb.Migrations
{
    /// <summary>
    /// Common identity of a migration: Code names it and Position orders it in time.
    /// </summary>
    public interface IMigrationHandler
    {
        /// <summary>
        /// Gets the code.
        /// </summary>
        string Code { get; }

        /// <summary>
        /// Gets the position.
        /// </summary>
        DateTime Position { get; }
    }
}
