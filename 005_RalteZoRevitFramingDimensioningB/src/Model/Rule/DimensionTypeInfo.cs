namespace RalteZo.Revit.FramingDimensioning.BusinessLogic.Model.Rule;

/// <summary>The dimension type that a rule names, by the id of the document's DimensionType.</summary>
public class DimensionTypeInfo
{
    public long Id { get; set; }
}
