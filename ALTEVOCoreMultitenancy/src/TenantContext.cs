/*
 * Holds the tenant resolved for the current scope and guards reads of it. TenantId and the Tenant
 * getter throw InvalidTenantException unless a tenant with a non-empty Id has been set, while
 * IsTenantValid lets callers test first without throwing.
 */
using ALTEVO.Core.Multitenancy.Exceptions;
using System;

namespace ALTEVO.Core.Multitenancy
{
    public class TenantContext : ITenantContext
    {
        private ITenantInfo _tenant;

        public string TenantId
        {
            get
            {
                CheckTenantValidity();
                return Tenant.Id;
            }
        }

        public ITenantInfo Tenant
        {
            get
            {
                CheckTenantValidity();
                return _tenant;
            }
            // The setter accepts null or a tenant with an empty Id; validity is checked only on
            // read.
            set => _tenant = value;
        }

        public bool IsTenantValid => _tenant != null && !String.IsNullOrEmpty(_tenant.Id);

        public ALTEVO.Core.Multitenancy.Strategies.ITenantResolveStrategy IdStrategy { get; set; }
        public ALTEVO.Core.Multitenancy.Strategies.ITenantResolveStrategy IdentifierStrategy { get; set; }

        public void CheckTenantValidity()
        {
            if (!IsTenantValid) {
                throw new InvalidTenantException("Tenant is not valid.");
            }
        }
    }
}
