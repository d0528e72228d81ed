/*
 * Input for creating a configuration entry, with its key, its value and a type, all given as text.
 */
using System;

namespace SYTANIA.IntegratorESSL.Contracts.Config
{
    public class ConfigModelCreate
    {
        public string Key { get; set; }
        public string Value { get; set; }
        public string Type { get; set; }
    }
}
