// Stand-in for Revit's API (not Revit): the category an element belongs to.
namespace Autodesk.Revit.DB;

public partial class Element
{
    public Category Category { get; set; }
}
