// Stand-in for Revit's API (not Revit): the part types of MEP fitting families.
namespace Autodesk.Revit.DB;

public enum PartType
{
    Undefined,
    Elbow,
    Tee,
    Cross,
    Transition,
    Union,
    Cap
}
