// Stand-in for Revit's API (not Revit): a dimension in a view; its value is the distance between its two references along its line.
namespace Autodesk.Revit.DB;

public class Dimension : Element
{
    internal Dimension(Document document, View view, Line line, ReferenceArray references, DimensionType dimensionType) : base(document)
    {
        View = view;
        DimensionType = dimensionType;
        var positions = references.Items.Select(r => r.GlobalPoint.DotProduct(line.Direction)).ToList();
        Value = positions.Count == 2 ? Math.Abs(positions[1] - positions[0]) : null;
    }

    public View View { get; }

    public DimensionType DimensionType { get; set; }

    public double? Value { get; }
}
