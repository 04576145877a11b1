// Stand-in for Revit's API (not Revit): which Revit product is running.
namespace Autodesk.Revit.ApplicationServices;

public enum ProductType
{
    Revit,
    MEP,
    Architecture,
    Structure,
    LT,
}
