// Stand-in for Revit's API (not Revit): an element type; its preview is a blank bitmap, standing in for Revit's renderer.
using System.Drawing;

namespace Autodesk.Revit.DB;

public class ElementType(Document document) : Element(document)
{
    public string FamilyName { get; set; } = "";

    public Bitmap GetPreviewImage(Size size) => new(size.Width, size.Height);
}

public class HostObjAttributes(Document document) : ElementType(document);
