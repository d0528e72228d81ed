namespace SYTANIA.NEO.CL.Morpheus.Core.Models;

/// <summary>
/// Sorting model
/// </summary>
public class SortingModel
{
  /// <summary>
  /// Free-form strings; nothing here restricts them to known fields or directions.
  /// </summary>
  public string SortBy { get; set; }
  public string Direction { get; set; }
}
