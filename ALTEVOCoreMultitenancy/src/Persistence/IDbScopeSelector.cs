/*
 * Returns a repository of type T, chosen either by a master-scope flag or by a DataAccessLevel.
 */
using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.Core.Multitenancy.Persistence;

public interface IDbScopeSelector<T> where T : class
{
    T GetRepository(bool useMasterDbScope);

    T GetRepository(DataAccessLevel accessLevel,bool usePublicDbContextForAuto = false);
}
