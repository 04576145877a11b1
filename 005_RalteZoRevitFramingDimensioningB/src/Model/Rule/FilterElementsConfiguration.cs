namespace RalteZo.Revit.FramingDimensioning.BusinessLogic.Model.Rule;

/// <summary>Which elements a rule takes.</summary>
public class FilterElementsConfiguration
{
    public PointFaceOrHostBasedFilter FaceOrHostBasedFilter { get; set; }
}
