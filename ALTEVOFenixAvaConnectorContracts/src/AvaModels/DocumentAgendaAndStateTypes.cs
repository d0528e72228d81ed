/*
 * Holds string identifiers for document agendas and document states. Every value has the form
 * Prefix.Name.suffix, and one suffix is shared by all thirteen constants, so values differ only in
 * their first two segments.
 */
using ALTEVO.Core.Domain;
using ALTEVO.DataService.Edge.Contracts.DataTypes;
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    /// <summary>
    /// These strings are const, so they are copied into calling assemblies at compile time. A
    /// changed value reaches callers only after those callers are rebuilt.
    /// </summary>
    public static class DocumentAgendaTypes
    {
        public const string GENERALDOCUMENT = "DocumentAgenda.GeneralDocument.daec035e-2f93-4787-a93e-d43de3829e4d";
        public const string INVOICEDOCUMENT = "DocumentAgenda.InvoiceDocument.daec035e-2f93-4787-a93e-d43de3829e4d";
        public const string CLAIMDOCUMENT = "DocumentAgenda.ClaimDocument.daec035e-2f93-4787-a93e-d43de3829e4d";
        public const string ORDERDOCUMENT = "DocumentAgenda.OrderDocument.daec035e-2f93-4787-a93e-d43de3829e4d";
        public const string CASHDOCUMENT = "DocumentAgenda.CashDocument.daec035e-2f93-4787-a93e-d43de3829e4d";
        public const string BANKSTATEMENT = "DocumentAgenda.BankStatement.daec035e-2f93-4787-a93e-d43de3829e4d";
        public const string ACCDOCUMENT = "DocumentAgenda.AccDocument.daec035e-2f93-4787-a93e-d43de3829e4d";
        public const string CONTRACTDOCUMENT = "DocumentAgenda.ContractDocument.daec035e-2f93-4787-a93e-d43de3829e4d";
        public const string REMINDERDOCUMENT = "DocumentAgenda.ReminderDocument.daec035e-2f93-4787-a93e-d43de3829e4d";
    }

    public static class DocumentStateTypes
    {
        /// <summary>
        /// State ids use the same suffix as agenda ids, so only the DocumentState prefix tells a
        /// state id from an agenda id.
        /// </summary>
        public const string CREATED = "DocumentState.Created.daec035e-2f93-4787-a93e-d43de3829e4d";
        public const string INPROGRESS = "DocumentState.Inprogress.daec035e-2f93-4787-a93e-d43de3829e4d";
        public const string ACTIVE = "DocumentState.Active.daec035e-2f93-4787-a93e-d43de3829e4d";
        public const string INACTIVE = "DocumentState.Inactive.daec035e-2f93-4787-a93e-d43de3829e4d";
    }
}
