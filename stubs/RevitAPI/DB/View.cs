// Stand-in for Revit's API (not Revit): a view of the in-memory Document.
namespace Autodesk.Revit.DB;

public class View(Document document) : Element(document);
