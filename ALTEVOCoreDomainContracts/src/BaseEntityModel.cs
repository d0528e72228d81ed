namespace ALTEVO.Core.Domain.Contracts;

/// <summary>
/// Model side of BaseEntity: the audit and revision fields a service returns with each record.
/// </summary>
public class BaseEntityModel<TKey> : EntityModel<TKey>
{
    public bool Released { get; set; }
    public bool Deleted { get; set; }
    public string ModifiedBy { get; set; }
    public DateTime ModifiedOn { get; set; }
    public string CreatedBy { get; set; }
    public DateTime CreatedOn { get; set; }
}
