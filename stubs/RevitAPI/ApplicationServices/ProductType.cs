// Stand-in for Revit's API (not Revit): which Revit product is running, numbered as Revit numbers it.
namespace Autodesk.Revit.ApplicationServices;

public enum ProductType
{
    Architecture = 0,
    Structure = 1,
    MEP = 2,
    Revit = 3,
    LT = 4,
    Unknown = 5,
}
