/*
 * Declares a contract listing data transformation file names with their assemblies.
 */
using System.Reflection;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataModels
{
    public interface IDataServiceMetadata
    {
        IList<(Assembly assembly, string fileName)> GetDataTransformations();
    }
}
