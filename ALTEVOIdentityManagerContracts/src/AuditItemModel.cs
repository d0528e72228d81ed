/*
 * One audit record: who changed which record and when, with its changes as a list and as one text.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System;
    using System.Collections.Generic;

    public class AuditItemModel
    {
        public DateTime Timestamp { get; set; }
        public string ModifiedBy { get; set; }
        public string RecordId { get; set; }
        /// <summary>
        /// There is no initializer, so this is null unless it is set.
        /// </summary>
        public List<AuditItemChangeModel> Changes { get; set; }
        public string DifferencesString { get; set; }
    }
}
