// Stand-in for Revit's API (not Revit): a document that keeps its elements in memory.
namespace Autodesk.Revit.DB;

public class Document
{
    private readonly Dictionary<ElementId, Element> _elements = new();
    private long _nextId = 1;

    public string Title { get; set; } = "Project";

    internal ElementId Add(Element element)
    {
        var id = new ElementId(_nextId++);
        _elements.Add(id, element);
        return id;
    }

    public Element GetElement(ElementId id) => id is not null && _elements.TryGetValue(id, out var element) ? element : null;

    internal IEnumerable<Element> Elements => _elements.Values;

    public Autodesk.Revit.Creation.Document Create => new(this);
}
