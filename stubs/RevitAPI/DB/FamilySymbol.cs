// Stand-in for Revit's API (not Revit): a family type, an element of the in-memory Document.
namespace Autodesk.Revit.DB;

public class FamilySymbol(Document document) : ElementType(document)
{
    public Family Family { get; set; }
}
