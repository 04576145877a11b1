// Stand-in for Revit's API (not Revit): a reference to geometry, here a point.
namespace Autodesk.Revit.DB;

public class Reference
{
    internal Reference(XYZ globalPoint)
    {
        GlobalPoint = globalPoint;
    }

    public XYZ GlobalPoint { get; }
}
