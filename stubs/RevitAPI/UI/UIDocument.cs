// Stand-in for Revit's API (not Revit): the document open in the user interface, with its active view.
using Autodesk.Revit.DB;

namespace Autodesk.Revit.UI;

public class UIDocument(Document document)
{
    public Document Document { get; } = document;

    public View ActiveView { get; set; }
}
