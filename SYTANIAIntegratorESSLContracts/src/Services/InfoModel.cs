/*
 * Describes a service by its name, description and version, all held as text.
 */
using System;

namespace SYTANIA.IntegratorESSL.Contracts.Services
{
    public class InfoModel
    {
        public string Name { get; set; }
        public string Description { get; set; }
        public string Version { get; set; }
    }
}
