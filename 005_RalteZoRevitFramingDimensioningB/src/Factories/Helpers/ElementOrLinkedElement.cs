using Autodesk.Revit.DB;

namespace RalteZo.Revit.FramingDimensioning.BusinessLogic.Factories.Helpers;

// An element of the document, or of a linked document placed by the link instance LinkInstanceId.
public class ElementOrLinkedElement(Element element, ElementId linkInstanceId = null)
{
    public Element Element { get; } = element;

    public ElementId LinkInstanceId { get; } = linkInstanceId ?? ElementId.InvalidElementId;
}
