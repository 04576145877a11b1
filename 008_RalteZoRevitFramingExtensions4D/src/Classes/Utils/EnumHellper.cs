/*
 * Gives an enum value's display text from its Description attribute.
 */
using System.ComponentModel;

namespace RalteZo.Revit.FramingExtensions4D.Classes.Utils;

public static class EnumHellper
{
    /// <summary>The value's Description attribute, else its name.</summary>
    public static string GetDescription(Enum value)
    {
        // A value with no single named member has no field, so its ToString text is returned
        // instead.
        var field = value.GetType().GetField(value.ToString());
        var attribute = field == null ? null : (DescriptionAttribute)Attribute.GetCustomAttribute(field, typeof(DescriptionAttribute));
        return attribute?.Description ?? value.ToString();
    }
}
