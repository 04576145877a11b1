// Stand-in for Revit's API (not Revit): a wall type and the kinds of walls, with Revit's values.
namespace Autodesk.Revit.DB;

public class WallType(Document document) : HostObjAttributes(document)
{
    public WallKind Kind { get; set; } = WallKind.Basic;
}

public enum WallKind
{
    Basic = 0,
    Curtain = 1
}
