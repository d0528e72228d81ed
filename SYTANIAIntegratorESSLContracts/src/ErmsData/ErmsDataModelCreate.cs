/*
 * Input for creating an ErmsData record, with the same eight text fields as the output model. No
 * field is marked required, and there is no identifier.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Models;

namespace SYTANIA.IntegratorESSL.Contracts.ErmsData
{
    public class ErmsDataModelCreate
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
