/*
 * Creates a dimension in a view along a line, measured between the line's two end-point
 * references, with the dimension type set on this object.
 */
using Autodesk.Revit.DB;

namespace RalteZo.Revit.FramingDimensioning.BusinessLogic.Measure.ElementMeasurers;

public class Dimensioner
{
    public DimensionType DimensionType { get; set; }

    public Dimension DimensionLine(View view, Line line)
    {
        // The start and end references, in that order, give a single-segment dimension.
        var references = new ReferenceArray();
        references.Append(line.GetEndPointReference(0));
        references.Append(line.GetEndPointReference(1));
        return view.Document.Create.NewDimension(view, line, references, DimensionType);
    }
}
