// Stand-in for Revit's API (not Revit): how a parameter stores its value.
namespace Autodesk.Revit.DB;

public enum StorageType
{
    None = 0,
    Integer = 1
}
