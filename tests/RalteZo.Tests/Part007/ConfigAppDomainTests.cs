/*
 * Tests ConfigAppDomain, which keeps settings in the current AppDomain's data slots. They check
 * default values, values changed through setters and InitAppDomain, help lookup and the
 * environment-variable snapshot. The Part007Test base clears every listed slot in Dispose, so each
 * test starts from defaults. The help test puts a script named xdg-open first on PATH; the script
 * writes the URL it receives to a file, which the test polls for.
 */
using System.Diagnostics;
using Ac.Products;
using RalteZo.ProgressBar;
using RalteZo.Utilities.AppDomainUtils;
using Xunit;
using static RalteZo.Utilities.AppDomainUtils.ConfigAppDomain;

namespace RalteZo.Tests.Part007;

public class ConfigAppDomainTests : Part007Test
{
    [Fact]
    public void ValuesAreKeptInTheAppDomainWithDefaults()
    {
        // These defaults only show because no earlier test left a value behind; component name is
        // the one non-empty default.
        Assert.Equal(("tools4revit", "", "", "", "", ""), (GetComponentName(), GetComponentDisplayName(), GetActiveFunction(), GetDisplayVersion(), GetHelpUrl(), GetComponentProgramDataForlder()));
        Assert.Equal(("", "", "", "", ""), (GetComponentLibaryPath(), GetComponentLibaryPathToMetricOrImperial(), GetComponentLibaryPathDomain(), GetComponentDataFolderPathDomain(), GetComponentLibraryUnitType()));
        // With nothing stored, GetDesiredLanguage returns its argument or "en", and
        // GetDockVendorDomainValue returns its argument.
        Assert.Equal(("en", "de", "v", "TOOLS 4 BIM"), (GetDesiredLanguage(), GetDesiredLanguage("de"), GetDockVendorDomainValue("v"), GetPanelNameBySmartDock()));

        // InitAppDomain clears the active function again: the assert below expects "" for it.
        SetActiveFunction("F");
        InitAppDomain("de", "P", "S", "http://help", "Display");
        // InitAppDomain also hides the cancel button of the progress bar.
        Assert.True(Progress.CancelButtonHidden);
        // The language goes under the LocalizationLanguage key and the product name becomes
        // ApplicationData's tool folder name.
        Assert.Equal(("de", "P", "S", "", "Display", "http://help"), (GetValue("PelreLiaRevitBidExtentionsG73.LocalizationLanguage", null),
            ApplicationData.GetToolNameFolderName(), GetValue("ApplicationData_SubProductG73", null), GetActiveFunction(), GetComponentDisplayName(), GetHelpUrl()));

        SetComponentName("C");
        SetActiveFunction("F");
        SetDisplayVersion("1.2");
        SetComponentProgramDataForlder("/pd");
        SetComponentLibaryPath("/lib");
        // GetComponentLibaryPathToMetricOrImperial reads this raw key, and
        // GetComponentDataFolderPathDomain reads the key set two lines down.
        SetValue("PelreLiaRevitBidExtentionsG73.LibraryPathFull", "/full");
        SetComponentLibaryPathDomain("/domain");
        SetValue("Ac.Domain.DataFolderPath", "/data");
        SetComponentLibraryUnitType("Metric");
        Assert.Equal(("C", "F", "1.2", "/pd"), (GetComponentName(), GetActiveFunction(), GetDisplayVersion(), GetComponentProgramDataForlder()));
        Assert.Equal(("/lib", "/full", "/domain", "/data", "Metric"), (GetComponentLibaryPath(), GetComponentLibaryPathToMetricOrImperial(), GetComponentLibaryPathDomain(), GetComponentDataFolderPathDomain(), GetComponentLibraryUnitType()));

        // A blank stored language counts as unset but gives "en", not the "de" passed in: the
        // fallback argument only wins when nothing is stored at all.
        SetDesiredLanguage(" ");
        Assert.Equal("en", GetDesiredLanguage("de"));
        SetDesiredLanguage("fr");
        // Once stored, the vendor value overrides the argument ("v" becomes "V").
        SetValue(SmartDockVendorDomainKey, "V");
        SetValue(SmartDockVendorPanelNameDomainKey, "Panel");
        Assert.Equal(("fr", "V", "Panel"), (GetDesiredLanguage(), GetDockVendorDomainValue("v"), GetPanelNameBySmartDock()));
    }

    [Fact]
    public void HelpAddressComesFromTheAppGuidAndShowHelpOpensTheHelpUrl()
    {
        // The help address needs an AppGuid parameter and then a data slot named that value plus
        // "HelpUrl" ("G" gives "GHelpUrl"); if either is missing it is "".
        var component = new Component(new ComponentDefinition("C"), "C");
        Assert.Equal("", GetHelpAdress(component));
        component.Parameters.Add(new Parameter("AppGuid", "G"));
        Assert.Equal("", GetHelpAdress(component));
        SetValue("GHelpUrl", "http://g/help");
        Assert.Equal("http://g/help", GetHelpAdress(component));

        // The script writes to a ".part" file and renames it, so the poll below never reads a
        // half-written file.
        string bin = Directory.CreateDirectory(Path.Combine(Temp, "bin")).FullName, opened = Path.Combine(Temp, "opened");
        File.WriteAllText(Path.Combine(bin, "xdg-open"), $"#!/bin/sh\necho \"$1\" > {opened}.part && mv {opened}.part {opened}\n");
        // The script must be executable before the shell can run it; this part of the test assumes
        // a Unix system.
        Process.Start("chmod", "+x " + Path.Combine(bin, "xdg-open")).WaitForExit();
        string path = Environment.GetEnvironmentVariable("PATH");
        // The temporary bin comes first, so this script is found before any system xdg-open.
        Environment.SetEnvironmentVariable("PATH", bin + ":" + path);
        try
        {
            InitAppDomain("en", "P", "S", "http://help/page#a", "Display");
            ShowHelp();
            // The opener may finish after ShowHelp returns, so the loop waits up to 100 × 50 ms =
            // 5 s.
            for (int i = 0; i < 100 && !File.Exists(opened); i++)
                Thread.Sleep(50);
            // The fragment "#a" must reach the opener unchanged.
            Assert.Equal("http://help/page#a", File.ReadAllText(opened).Trim());
        }
        finally
        {
            // PATH is process-wide, so it is restored even when an assert fails.
            Environment.SetEnvironmentVariable("PATH", path);
        }
    }

    [Fact]
    public void EnvironmentVariablesAreThoseOfThisProcess()
    {
        Environment.SetEnvironmentVariable("PART007_VARIABLE", "v");
        var variables = EnviromentVariables.GetEnvironmentVariables();
        // The variable is removed before the assert, so the test expects the dictionary to hold
        // values as they were at the call.
        Environment.SetEnvironmentVariable("PART007_VARIABLE", null);
        Assert.Equal("v", variables["PART007_VARIABLE"]);
        Assert.Equal(Environment.GetEnvironmentVariable("PATH"), variables["PATH"]);
    }
}
