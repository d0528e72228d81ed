/*
 * Passes its context and service provider unchanged to the base provider, adding no behavior of
 * its own.
 */
using System;
using AuditableEntityType = ALTEVO.Core.Persistence.Audit.AuditableEntityType;
using ALTEVO.Core.Persistence.MongoDb.Audit;

namespace ALTEVO.Core.Persistence.MongoDb.Audit;

/// <summary>
/// With error false, uses warn rather than fail the build.
/// </summary>
[Obsolete($"{nameof(AuditProvider)} is obsolete and should not be used. " +
    $"Use class AuditProvider2 instead.", error: false)]
public class AuditProvider : AuditProviderBase
{
    public AuditProvider(IDbContext dbContext, IServiceProvider serviceProvider)
        : base(dbContext, serviceProvider)
    { }
}
