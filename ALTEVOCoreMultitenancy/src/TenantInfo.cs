/*
 * An immutable pairing of tenant id and identifier. Construction rejects a null or empty id with
 * ArgumentNullException, while the identifier may be any value, including null.
 */
using System;

namespace ALTEVO.Core.Multitenancy
{
    public class TenantInfo : ITenantInfo
    {
        public TenantInfo(string id, string identifier)
        {
            if (String.IsNullOrEmpty(id)) {
                throw new System.ArgumentNullException(nameof(id));
            }

            Id = id;
            Identifier = identifier;
        }

        public string Id { get; }
        public string Identifier { get; }
    }
}
