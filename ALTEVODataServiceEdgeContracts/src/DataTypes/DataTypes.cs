namespace ALTEVO.DataService.Edge.Contracts.DataTypes;

/// <summary>A reference to a file kept by the data service.</summary>
public class FileReference
{
    public string FileId { get; set; }
    public string FileName { get; set; }
    public string ContentType { get; set; }
    public long Size { get; set; }
    public string Url { get; set; }
}

/// <summary>A lookup value as it comes in from a source: its code and display name.</summary>
public class IncomingLookupObject
{
    public string Code { get; set; }
    public string Name { get; set; }
}
