/*
 * String codes for the connection state of a connected application. The states run from none
 * through test operation and connected to closed.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Enums.Native
{
    public static class ConnectedApplicationStateLookup
    {
        public const string NONE_CODE = "NONE"; //žádný
        public const string TESTED_CODE = "TESTED";//připojený - testovací provoz
        public const string CONNECTED_CODE = "CONNECTED";//připojený
        public const string CLOSED_CODE = "CLOSED";
    }
}
