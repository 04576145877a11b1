using System.Diagnostics;

namespace Ac.Gui.Controls;

public static class HttpLinkLauncher
{
    /// <summary>Opens the link in the system's browser.</summary>
    public static void OpenLink(string url) => Process.Start(new ProcessStartInfo(url) { UseShellExecute = true })?.Dispose();
}
