/*
 * Exception the migration processor throws when a migration is still in progress or has failed. In
 * the failure case it carries the handler's exception as InnerException.
 */
using System;
using System.Runtime.Serialization;

namespace ALTEVO.Core.Persistence.MongoDb.Migrations;

[Serializable]
public class MigrationException : Exception
{
    public MigrationException()
    {
    }

    public MigrationException(string message) : base(message)
    {
    }

    public MigrationException(string message, Exception inner) : base(message, inner)
    {
    }

    protected MigrationException(
        SerializationInfo info,
        StreamingContext context) : base(info, context)
    {
    }
}
