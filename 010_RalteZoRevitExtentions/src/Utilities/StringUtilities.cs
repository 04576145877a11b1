namespace RalteZo.Revit.Extentions.Utilities;

public static class StringUtilities
{
    // What a file name cannot hold on Windows, where the names end up: control characters and \/:*?"<>|
    private static readonly char[] InvalidFileNameChars =
        Enumerable.Range(0, 32).Select(c => (char)c).Concat("\\/:*?\"<>|").ToArray();

    /// <summary>
    /// Whether the text can be used as a file name: not blank, no character that a file name cannot
    /// hold. With showMessage an invalid name is also reported to the user.
    /// </summary>
    public static bool IsFileNameValid(this string name, bool showMessage)
    {
        var valid = !string.IsNullOrWhiteSpace(name) && name.IndexOfAny(InvalidFileNameChars) < 0;
        if (!valid && showMessage)
            Ac.Gui.GuiMessageBox.ShowError($"\"{name}\" is not a valid file name.", "Error");
        return valid;
    }
}
