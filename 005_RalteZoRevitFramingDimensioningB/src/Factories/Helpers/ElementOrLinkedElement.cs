namespace RalteZo.Revit.FramingDimensioning.BusinessLogic.Factories.Helpers;

// An element of the document or of a linked document; its callers only hold it.
public class ElementOrLinkedElement
{
}
