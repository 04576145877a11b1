// Stand-in for Revit's API (not Revit): collects the elements of the in-memory Document that pass its filters.
using System.Collections;

namespace Autodesk.Revit.DB;

public class FilteredElementCollector(Document document) : IEnumerable<Element>
{
    private IEnumerable<Element> _elements = document.Elements;

    public FilteredElementCollector OfCategory(BuiltInCategory category) => Where(e => e.Category?.BuiltInCategory == category);

    public FilteredElementCollector WhereElementIsElementType() => Where(e => e is ElementType);

    public FilteredElementCollector WhereElementIsNotElementType() => Where(e => e is not ElementType);

    /// <summary>
    /// With no filter applied, this enumerates every element, whereas Revit throws.
    /// </summary>
    public IEnumerator<Element> GetEnumerator() => _elements.GetEnumerator();

    IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();

    private FilteredElementCollector Where(Func<Element, bool> filter)
    {
        _elements = _elements.Where(filter).ToList();
        return this;
    }
}
