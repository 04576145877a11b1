namespace RalteZo.Revit.Extentions.Utilities;

public static class TranslationUtilities
{
    /// <summary>The text for the code in the current language, else the default value.</summary>
    public static string GetText(string code, string defaultValue) => Ac.Mui.Localization.GetString(code, defaultValue);
}
