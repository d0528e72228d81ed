/*
 * Contract for resolving lookup entities of a given type: a default entity, one or several by
 * code, an enum name for a language code, and checks that one or many codes exist. The lookup
 * methods take an acceptNotFound flag.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Core.Services;

public interface ILookupService {
    LookupEntity GetDefaultEntity(int lookupType, bool acceptNotFound = false);

    LookupEntity GetEntity(int lookupType, string lookupEntityCode, bool acceptNotFound = false);

    IEnumerable<LookupEntity> GetEntities(int lookupType, IEnumerable<string> lookupEntityCodes, bool acceptNotFound = false);

    string GetEnumName(int lookupType, string lookupEntityCode, string langueCode, bool acceptNotFound = false);

    bool LookupCodeExists(int lookupType, string lookupEntityCode);

    bool LookupCodesExist(int lookupType, IEnumerable<string> lookupEntityCode);
}
