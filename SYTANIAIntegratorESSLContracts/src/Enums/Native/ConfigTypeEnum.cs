/*
 * Kinds of value a configuration entry can hold, from plain text to JSON, XML and data grids.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Enums.Native
{
    public enum ConfigTypeEnum
    {
        Text,
        Number,
        Bool,
        Date,
        Time,
        Enum,
        Json,
        Xml,
        Datagrid
    }
}
