/*
 * Patch payload for a connected service; its fields match ConnectedServiceModel, and none of them
 * carries a validation attribute.
 */
using System;

namespace SYTANIA.IntegratorESSL.Contracts.ConnectedApplications.ConnectedServices
{
    public class ConnectedServiceModelPatch
    {
        public string Name { get; set; }
        public string Url { get; set; }
        public string Type { get; set; }
    }
}
