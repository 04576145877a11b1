/*
 * A measure rule, naming the dimension type its dimensions use.
 */
namespace RalteZo.Revit.FramingDimensioning.BusinessLogic.Model.Rule;

public class ElementMeasureRule
{
    public DimensionTypeInfo DimensionType { get; set; }
}
