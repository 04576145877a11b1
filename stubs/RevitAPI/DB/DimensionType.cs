// Stand-in for Revit's API (not Revit): the type (style) of a dimension.
namespace Autodesk.Revit.DB;

public class DimensionType(Document document) : Element(document);
