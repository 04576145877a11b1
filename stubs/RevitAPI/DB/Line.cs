// Stand-in for Revit's API (not Revit): a straight bounded line.
namespace Autodesk.Revit.DB;

public class Line : Curve
{
    private Line(XYZ start, XYZ end) : base(start, end)
    {
    }

    public XYZ Direction => (GetEndPoint(1) - GetEndPoint(0)).Normalize();

    public static Line CreateBound(XYZ endpoint1, XYZ endpoint2)
    {
        if (endpoint1.IsAlmostEqualTo(endpoint2))
            throw new ArgumentException("Curve length is too small for Revit's tolerance.");
        return new Line(endpoint1, endpoint2);
    }
}
