using Autodesk.Revit.DB;

namespace RalteZo.Revit.FramingExtensions4D.Classes.Utils;

public static class FramingParameterUtils
{
    /// <summary>Writes the value to the element's parameter of that name, when it has a writable one.</summary>
    public static void SetParameterValue(Element element, string name, string? value)
    {
        var parameter = element?.LookupParameter(name);
        if (parameter != null && !parameter.IsReadOnly)
            parameter.Set(value);
    }
}
