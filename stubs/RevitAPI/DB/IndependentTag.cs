// Stand-in for Revit's API (not Revit): a tag on an element.
namespace Autodesk.Revit.DB;

public class IndependentTag : Element
{
    internal IndependentTag(Document document) : base(document)
    {
    }
}
