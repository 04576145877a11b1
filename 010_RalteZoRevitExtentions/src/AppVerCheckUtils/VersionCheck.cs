using System.Net;
using RalteZo.Utilities.AppDomainUtils;

namespace RalteZo.Revit.Extentions.AppVerCheckUtils;

/// <summary>
/// Looks for a newer published build of a package. The version information is read from the URL
/// (file:// too) in the AppDomain value VersionInfoUrlDomainKey; it is text with a line per package:
/// its id, its newest version (major.minor.build) and the URL of that build, apart by blanks.
/// </summary>
public static class VersionCheck
{
    public static string VersionInfoUrlDomainKey = "RalteZo.Domain.VersionInfoUrl";

    /// <summary>True, with updateUrl set, when a newer build is published; false, updateUrl kept, otherwise or on any failure.</summary>
    public static bool IsUpdateRequiredForCurrentBuild(string appShortName, ref string updateUrl, string packageId, int versionMinor, int versionMajor, int versionBuild)
    {
        try
        {
            var source = ConfigAppDomain.GetValue(VersionInfoUrlDomainKey, "");
            if (string.IsNullOrWhiteSpace(source))
                return false;
            string text;
            using (var client = new WebClient())
                text = client.DownloadString(source);
            var current = new Version(versionMajor, versionMinor, versionBuild);
            foreach (var line in text.Split('\n'))
            {
                var fields = line.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
                if (fields.Length == 3 && fields[0] == packageId && Version.TryParse(fields[1], out var published) && published > current)
                {
                    updateUrl = fields[2];
                    return true;
                }
            }
        }
        catch
        {
        }
        return false;
    }

    /// <summary>The caption of the update command: a package of several components names itself.</summary>
    public static string GetUpdateFunctionName(int componentCount, string packageDisplayName) =>
        componentCount > 1 ? "Update " + packageDisplayName : "Update";
}
