/*
 * Input for updating a configuration entry, with the same three text fields as the create model.
 */
using System;

namespace SYTANIA.IntegratorESSL.Contracts.Config
{
    public class ConfigModelUpdate
    {
        public string Key { get; set; }
        public string Value { get; set; }
        public string Type { get; set; }
    }
}
