/*
 * One service of a connected application, described by a name, a URL and a type, all held as text.
 */
using System;

namespace SYTANIA.IntegratorESSL.Contracts.ConnectedApplications.ConnectedServices
{
    public class ConnectedServiceModel
    {
        public string Name { get; set; }
        public string Url { get; set; }
        public string Type { get; set; }
    }
}
