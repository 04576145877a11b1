using Autodesk.Revit.DB;

namespace RalteZo.Revit.FramingDimensioning.BusinessLogic.Model.Rule;

public class ElementMeasureRule
{
    [System.Xml.Serialization.XmlIgnore]
    public DimensionType DimensionType { get; set; }
}
