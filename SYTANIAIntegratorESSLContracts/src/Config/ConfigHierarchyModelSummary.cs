/*
 * Tree node for configuration: each entry holds a key and a value, and keeps child entries of the
 * same type in Items, so entries can nest to any depth.
 */
using ALTEVO.Core.Domain.Contracts;
using System.Collections.Generic;

namespace SYTANIA.IntegratorESSL.Contracts.Config
{
    public class ConfigHierarchyModelSummary : EntityModel<string>
    {
        public string Key { get; set; }
        public string Value { get; set; }
        public List<ConfigHierarchyModelSummary> Items { get; set; }
    }
}
