using Autodesk.Revit.DB;

namespace RalteZo.Revit.FramingDimensioning.BusinessLogic.Model.Rule;

public class ElementMeasureRule
{
    public DimensionType DimensionType { get; set; }
}
