/*
 * Request with no parameters whose handler returns the tenant ids listed by the identity provider.
 */
using ALTEVO.Core.Processing;
using System.Collections.Generic;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Queries
{
    public class GetAllTenantIdsQuery : IQuery<IList<string>>
    {
        public GetAllTenantIdsQuery()
        {
        }
    }
}
