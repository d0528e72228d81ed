using System;
using System.Threading;
using System.Reflection;
using System.Threading.Tasks;
using ALTEVO.Core.Persistence.Audit;
using ALTEVO.Core.Persistence.Annotations;

namespace ALTEVO.Core.Persistence.MongoDb.Audit;

/// <summary>
/// Audit decisions come from AuditableEntityAttribute on the entity type, falling back to the base
/// provider only for the not-detected state.
/// </summary>
public class AnnotatedAuditProvider : AuditProviderBase
{
    public AnnotatedAuditProvider(IDbContext dbContext, IServiceProvider serviceProvider)
        : base(dbContext, serviceProvider)
    {
    }

    /// <summary>
    /// Based on the <see cref="AuditableEntityAttribute"/> attribute annotation  on the entity decides whether audit 
    /// is enable for this entity. Defaults to base implementation if the attribute settings are not detected
    /// </summary>
    public override bool IsEntityAuditEnabled<TEntity>()
    {
        // A type without the attribute yields AttributeSettingsNotDetected, so unannotated entities
        // defer to the base provider.
        var attribAnnotation = GetEntityAuditableState<TEntity>();
        return attribAnnotation switch
        {
            AuditableEntityType.Disabled => false,
            AuditableEntityType.Enabled => true,
            _ => base.IsEntityAuditEnabled<TEntity>()
        };
    }

    /// <summary>
    /// Based on the <see cref="AuditableEntityAttribute"/> attribute annotation  on the entity enabes auditing for this entity
    /// </summary>
    public override async Task EnableEntityAuditAsync<TEntity>(CancellationToken ct = default)
    {
        AuditableEntityType auditableState = GetEntityAuditableState<TEntity>();
        // Only the not-detected state defers to the base; Enabled and Disabled entities make no
        // call, their state being fixed by the annotation.
        if (auditableState == AuditableEntityType.AttributeSettingsNotDetected)
        {
            await base.EnableEntityAuditAsync<TEntity>(ct);
        }
    }

    /// <summary>
    /// Gets the <see cref="AuditableEntityAttribute"/> attribute off the <typeparamref name="TEntity"/> 
    /// </summary>
    private static AuditableEntityType GetEntityAuditableState<TEntity>()
        => typeof(TEntity)
           .GetCustomAttribute(typeof(AuditableEntityAttribute))
           is AuditableEntityAttribute annotation
           ? annotation.AuditableEntityType
           : AuditableEntityType.AttributeSettingsNotDetected;
}
