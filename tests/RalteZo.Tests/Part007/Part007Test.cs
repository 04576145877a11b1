/*
 * Sets up the shared fixture for Part007 tests. The constructor points XDG_CONFIG_HOME and
 * XDG_DATA_HOME at new subfolders of a per-instance temporary folder. Dispose clears every
 * AppDomain data slot in Keys, restores both variables and deletes the folder. xUnit builds one
 * instance per test, so each test gets its own folder. The collection runs these tests one at a
 * time because environment variables and AppDomain data are shared by the whole process.
 */
using RalteZo.Utilities.AppDomainUtils;
using Xunit;

namespace RalteZo.Tests.Part007;

[CollectionDefinition("Part007", DisableParallelization = true)]
public class Part007Collection;

/// <summary>Points ApplicationData (XDG_CONFIG_HOME) and LocalApplicationData (XDG_DATA_HOME) at a temporary folder.</summary>
[Collection("Part007")]
public abstract class Part007Test : IDisposable
{
    private const string P = "PelreLiaRevitBidExtentionsG73.";
    /// <summary>
    /// A slot that tests write but that is missing here keeps its value into the next test and
    /// breaks default checks such as ConfigAppDomainTests' first asserts.
    /// </summary>
    private static readonly string[] Keys = ["ApplicationData_ProductG73", "ApplicationData_SubProductG73", "ApplicationData_SubProductG73StaticFolder",
        "ApplicationData_SubProductG73_HACK", "ApplicationData_SubProductG73CLT", P + "LocalizationLanguage", P + "HelpURL", P + "ActiveFunction",
        P + "ComponentDisplayName", P + "ComponentName", P + "DisplayVersion", P + "ProgramDataForlder", P + "LibraryPath", P + "LibraryPathFull",
        "RalteZo.Domain.LibraryPath", "Ac.Domain.DataFolderPath", "Ac.RevitTRME.Extentions.LibraryUnitType", ConfigAppDomain.DesiredLanguageDomainKey,
        ConfigAppDomain.SmartDockVendorDomainKey, ConfigAppDomain.SmartDockVendorPanelNameDomainKey, "GHelpUrl"];
    /// <summary>
    /// Field initializers run before the constructor body, so these capture the values from before
    /// the override.
    /// </summary>
    private readonly string _config = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME"), _data = Environment.GetEnvironmentVariable("XDG_DATA_HOME");
    /// <summary>
    /// The "N" format gives 32 hex digits without dashes, so each instance gets a folder name of
    /// its own.
    /// </summary>
    protected readonly string Temp = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "p007-" + Guid.NewGuid().ToString("N"))).FullName;

    protected Part007Test()
    {
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Directory.CreateDirectory(AppData).FullName);
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Directory.CreateDirectory(Path.Combine(Temp, "data")).FullName);
    }

    /// <summary>
    /// The folder is created in the constructor, so derived tests may write into it at once.
    /// </summary>
    protected string AppData => Path.Combine(Temp, "config");

    /// <summary>
    /// Turns Windows-style separators into '/' so expected paths compare on Unix.
    /// </summary>
    protected static string Unix(string path) => path.Replace('\\', '/');

    public void Dispose()
    {
        foreach (string key in Keys)
            AppDomain.CurrentDomain.SetData(key, null);
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _config);
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", _data);
        // Deletes recursively, including the config and data subfolders.
        Directory.Delete(Temp, true);
    }
}
