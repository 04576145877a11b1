// Stand-in for Revit's API (not Revit): the structural material kinds, with Revit's values.
namespace Autodesk.Revit.DB.Structure;

public enum StructuralMaterialType
{
    Steel = 1,
    Concrete = 2,
    Wood = 3
}
