using System.Globalization;
using System.Reflection;
using System.Resources;
using System.Windows.Forms;

namespace Ac.Mui;

/// <summary>
/// Looks texts up by code in the string tables that ship with this library. English is the
/// neutral table; any other language falls back to it.
/// </summary>
public static class Localization
{
    private static readonly ResourceManager Strings = new("Ac.Mui.Strings", typeof(Localization).Assembly);

    /// <summary>The current language, as a culture name ("en", "de", ...).</summary>
    public static string Language { get; set; } = "en";

    public static string GetString(string code) => GetString(code, null);

    /// <summary>
    /// The text for the code in the current language, else in English, else the default value,
    /// else the code itself.
    /// </summary>
    public static string GetString(string code, string defaultValue)
    {
        string text = string.IsNullOrEmpty(code) ? null : Strings.GetString(code, GetCulture());
        if (!string.IsNullOrEmpty(text))
            return text;
        return string.IsNullOrEmpty(defaultValue) ? code : defaultValue;
    }

    /// <summary>
    /// The overload that the parts call with their own assembly; the texts of every part live in
    /// one table, so the assembly and the flags do not change the lookup.
    /// </summary>
    public static string GetString(Assembly assembly, string code, string defaultValue, CultureInfo culture, bool flag1, bool flag2)
        => GetString(code, defaultValue);

    /// <summary>
    /// Gives the control and each of its children whose Tag holds a code the text for that code;
    /// a code with no text leaves the control's text as it is.
    /// </summary>
    public static void SetControlsText(Control control)
    {
        if (control.Tag is string code && code.Length > 0)
            control.Text = GetString(code, control.Text);
        foreach (Control child in control.Controls)
            SetControlsText(child);
    }

    private static CultureInfo GetCulture()
    {
        try
        {
            return CultureInfo.GetCultureInfo(string.IsNullOrWhiteSpace(Language) ? "en" : Language);
        }
        catch (CultureNotFoundException)
        {
            return CultureInfo.InvariantCulture;
        }
    }
}
