// Stand-in for Revit's API (not Revit): an element placed along a curve (a beam, a wall).
namespace Autodesk.Revit.DB;

public class LocationCurve(Curve curve) : Location
{
    public Curve Curve { get; set; } = curve;
}
