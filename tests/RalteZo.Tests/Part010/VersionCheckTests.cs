/*
 * IsUpdateRequiredForCurrentBuild reads a version list from the location stored in the app domain
 * under VersionInfoUrlDomainKey. It finds the package's line and compares that version with the
 * running build. It returns true and writes the line's link into the ref argument only when the
 * published version is newer; otherwise the ref keeps its value.
 */
using System.IO;
using RalteZo.Revit.Extentions.AppVerCheckUtils;
using Xunit;

namespace RalteZo.Tests.Part010;

public class VersionCheckTests
{
    /// <summary>
    /// The call takes minor before major, so Check passes them in that order; the ref starts as
    /// "kept" to show when it is left alone.
    /// </summary>
    private static (bool, string) Check(int major, int minor, int build)
    {
        var url = "kept";
        return (VersionCheck.IsUpdateRequiredForCurrentBuild("Truss", ref url, "TrussPackage", minor, major, build), url);
    }

    [Fact]
    public void NewerPublishedBuildGivesItsUrl()
    {
        var file = Path.GetTempFileName();
        // One package per line as name, version and link; only the TrussPackage line applies.
        File.WriteAllText(file, "OtherPackage 9.0.0 https://example.invalid/other\nTrussPackage 2.3.4 https://example.invalid/truss-2.3.4\n");
        try
        {
            AppDomain.CurrentDomain.SetData(VersionCheck.VersionInfoUrlDomainKey, new Uri(file).AbsoluteUri);
            // 2.3.3 is older than the published 2.3.4, whereas 2.3.4 itself and 2.4.0 need no
            // update.
            Assert.Equal((true, "https://example.invalid/truss-2.3.4"), Check(2, 3, 3));
            Assert.Equal((false, "kept"), Check(2, 3, 4));
            Assert.Equal((false, "kept"), Check(2, 4, 0));
            // A missing file or no stored location both give false rather than an exception.
            AppDomain.CurrentDomain.SetData(VersionCheck.VersionInfoUrlDomainKey, new Uri(file + ".missing").AbsoluteUri);
            Assert.Equal((false, "kept"), Check(1, 0, 0));
            AppDomain.CurrentDomain.SetData(VersionCheck.VersionInfoUrlDomainKey, null);
            Assert.Equal((false, "kept"), Check(1, 0, 0));
        }
        finally
        {
            // The domain key is cleared even on failure, so later code does not read a deleted
            // file.
            AppDomain.CurrentDomain.SetData(VersionCheck.VersionInfoUrlDomainKey, null);
            File.Delete(file);
        }
    }
}
