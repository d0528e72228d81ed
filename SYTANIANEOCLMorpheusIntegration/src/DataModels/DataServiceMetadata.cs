using System.Reflection;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataModels;

/// <summary>
/// Data service metadata model.
/// Contains all needed medata for data service connector.
/// </summary>
public class DataServiceMetadata : IDataServiceMetadata
{
    /// <summary>
    /// Initializes a new instance of the <see cref="DataServiceMetadata"/> class.
    /// </summary>
    /// <param name="dataTransformations">List of tuples containing data transformations assemblies and files.</param>
    public DataServiceMetadata(IList<(Assembly assembly, string fileName)> dataTransformations) => 
        DataTransformations = dataTransformations;

    /// <summary>
    /// Gets list of tuples containing data transformations assemblies and files.
    /// </summary>
    private IList<(Assembly assembly, string fileName)> DataTransformations { get; }

    /// <inheritdoc />
    public IList<(Assembly assembly, string fileName)> GetDataTransformations() => DataTransformations;
}
