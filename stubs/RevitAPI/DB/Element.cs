// Stand-in for Revit's API (not Revit): an element that lives in an in-memory Document.
namespace Autodesk.Revit.DB;

public partial class Element
{
    public Element(Document document)
    {
        Document = document;
        Id = document?.Add(this) ?? ElementId.InvalidElementId;
    }

    public Document Document { get; }

    public ElementId Id { get; }

    public virtual string Name { get; set; } = "";

    public Location Location { get; set; }
}
