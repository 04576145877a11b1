/*
 * Holds the Revit UIDocument it was created with, for callers.
 */
using Autodesk.Revit.UI;

namespace RalteZo.ElementExtentions;

public class DocumentContainer(UIDocument uiDoc)
{
    public UIDocument UiDoc { get; } = uiDoc;
}
