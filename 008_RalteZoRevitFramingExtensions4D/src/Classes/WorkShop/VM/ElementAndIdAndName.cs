using Autodesk.Revit.DB;

namespace RalteZo.Revit.FramingExtensions4D.Classes.WorkShop.VM;

/// <summary>An element offered in a list, with its id and the name shown.</summary>
public class ElementAndIdAndName(Element element, ElementId id, string name)
{
    public Element Elem { get; } = element;
    public ElementId Id { get; } = id;
    public string Name { get; } = name;
}
