using System.Diagnostics;

namespace Ac.Gui.Controls;

public static class HttpLinkLauncher
{
    /// <summary>Opens the link in the system's browser (through xdg-open outside Windows).</summary>
    public static void OpenLink(string url) => Process.Start(Environment.OSVersion.Platform == PlatformID.Win32NT
        ? new ProcessStartInfo(url) { UseShellExecute = true }
        : new ProcessStartInfo("xdg-open", $"\"{url}\"") { UseShellExecute = false })?.Dispose();
}
