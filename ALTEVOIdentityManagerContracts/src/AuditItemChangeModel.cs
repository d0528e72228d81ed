/*
 * One field change in an audit record, holding untyped old and new values.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class AuditItemChangeModel
    {
        public string FieldName { get; set; }
        public object NewValue { get; set; }
        public object OldValue { get; set; }
    }
}
