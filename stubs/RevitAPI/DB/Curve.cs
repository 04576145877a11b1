// Stand-in for Revit's API (not Revit): a bounded curve given by its two end points.
namespace Autodesk.Revit.DB;

public abstract class Curve
{
    private readonly XYZ[] _endPoints;

    protected Curve(XYZ start, XYZ end)
    {
        _endPoints = [start, end];
    }

    public XYZ GetEndPoint(int index) => _endPoints[index];

    public virtual double Length => _endPoints[0].DistanceTo(_endPoints[1]);

    public Reference GetEndPointReference(int index) => new(GetEndPoint(index));
}
