/*
 * Passes a code and a default value to the localization lookup.
 */
namespace RalteZo.Revit.FramingExtensions4D.Classes.Utils;

public static class FramingLocalizationUtils
{
    public static string GetString(string code, string defaultValue) => Ac.Mui.Localization.GetString(code, defaultValue);
}
