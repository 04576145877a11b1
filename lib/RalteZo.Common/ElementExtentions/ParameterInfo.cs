using Autodesk.Revit.DB;

namespace RalteZo.ElementExtentions;

/// <summary>A parameter by its name and storage type; a virtual one exists on no element.</summary>
public class ParameterInfo(string name, StorageType storageType)
{
    public string Name { get; } = name;
    public StorageType StorageType { get; } = storageType;
    public bool Virtual { get; set; }
    public string Uid { get; set; }
}
