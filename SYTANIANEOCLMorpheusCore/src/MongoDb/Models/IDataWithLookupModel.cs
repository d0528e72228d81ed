/*
 * Contract for models carrying a settable array of matched lookup entries.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Models;

namespace SYTANIA.NEO.CL.Morpheus.Core.MongoDb.Models;

public interface IDataWithLookupModel {
    LookupEntityLookupModel[] Matched { get; set; }
}
