using System.IO;
using Ac.Mui;

namespace RalteZo.Revit.FramingExtensions4D.Classes.Utils;

/// <summary>Picks a picture's file for the current language.</summary>
public static class LocalizedFileNameProvider
{
    /// <summary>The "_X" at the end of the name becomes the language, e.g. "Tab_2D_X.png" gives "Tab_2D_DE.png" in German; English when no language is set.</summary>
    public static string GetLocalizedFileName(string fileName)
    {
        var extension = Path.GetExtension(fileName);
        var name = fileName.Substring(0, fileName.Length - extension.Length);
        if (!name.EndsWith("_X"))
            return fileName;
        var language = string.IsNullOrWhiteSpace(Localization.Language) ? "EN" : Localization.Language.Split('-')[0].ToUpperInvariant();
        return name.Substring(0, name.Length - 1) + language + extension;
    }
}
