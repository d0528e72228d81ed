/*
 * Output model for ErmsData records, scoped to an organization through its base model with a
 * string key. It has the same eight text fields as the create model: code, name, entity type,
 * source, barcode, content, notes and user id.
 */
using ALTEVO.Core.Domain.Contracts;
using SYTANIA.NEO.CL.Morpheus.Core.Models;

namespace SYTANIA.IntegratorESSL.Contracts.ErmsData
{
    /// <summary>
    /// Model pro výstup kaitky
    /// </summary>
    public class ErmsDataModel : DomainEntityOrganizationModel<string>
    {
        public string Code { get; set; }
        public string Name { get; set; }
        public string EntityType { get; set; }
        public string Source { get; set; }
        public string Barcode { get; set; }
        public string Content { get; set; }
        public string Notes { get; set; }
        public string UserId { get; set; }
    }
}
