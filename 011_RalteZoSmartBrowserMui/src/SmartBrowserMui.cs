/*
 * Forwards string lookups, with a fallback value, and control-text assignment to
 * Ac.Mui.Localization.
 */
using System.Diagnostics.CodeAnalysis;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using System.Windows.Forms;

namespace RalteZo.SmartBrowser.Mui;

public static class SmartBrowserMui
{
    /// <summary>
    /// NoInlining keeps GetExecutingAssembly naming this assembly, not a caller's it could be
    /// inlined into.
    /// </summary>
    [MethodImpl(methodImplOptions: MethodImplOptions.NoInlining)]
    public static string GetString(string mlCode, string defaultValue = "") { return Ac.Mui.Localization.GetString(Assembly.GetExecutingAssembly(), mlCode, defaultValue, null, false, false); }

    public static void SetControlsText(Control container)
    {
        Ac.Mui.Localization.SetControlsText(container);
    }
}
