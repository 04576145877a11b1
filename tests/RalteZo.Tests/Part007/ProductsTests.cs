/*
 * Tests product definitions. Package.Load reads a ".product.xml" file written next to the test
 * assembly. InstalledPackageAnalizer matches a package against the definition file beside a given
 * dll. The file next to the assembly is deleted in finally, so Load finds nothing both before this
 * test and after it. The last step copies a real product definition from a sibling project and
 * checks that its component carries key parameters.
 */
using System.Runtime.CompilerServices;
using Ac.Products;
using Xunit;

namespace RalteZo.Tests.Part007;

public class ProductsTests : Part007Test
{
    /// <summary>
    /// Id of the component in the copied real product definition.
    /// </summary>
    private const string ComponentId = "B06B25E6-D503-4705-92BC-2C5E55D7851A";

    /// <summary>
    /// CallerFilePath fills in this source file's path at compile time; the real definition is
    /// found three folders above it.
    /// </summary>
    private static string Part001Definition([CallerFilePath] string file = "") =>
        Path.Combine(Path.GetDirectoryName(file), "..", "..", "..", "001_RalteZoRevitTrussRT", "src", "RalteZo.Revit.TrussRT.product.xml");

    [Fact]
    public void PackageAndInstallationAreReadFromDefinitionFiles()
    {
        string definition = Path.ChangeExtension(typeof(ProductsTests).Assembly.Location, ".product.xml");
        // No definition file exists yet, so Load returns null instead of throwing.
        Assert.Null(Package.Load());
        try
        {
            File.WriteAllText(definition, "<Package Id='P' Version='2.3.4' DisplayName='Pack'><Component Id='A' DisplayName='Comp A'>" +
                "<Parameter Key='K' Value='V' /></Component><Component Id='B' /></Package>");
            Package package = Package.Load();
            // "2.3.4" is split into major 2, minor 3 and build 4; both Component elements count,
            // even B with no attributes.
            Assert.Equal(("P", 2, 3, 4, "Pack", 2), (package.Definition.Id, package.Definition.VersionMajor, package.VersionMinor, package.VersionBuild, package.DisplayName, package.Components.Count));
            Component component = package.Components.GetComponent("A");
            Assert.Equal(("A", "Comp A", "V", "V"), (component.Definition.Id, component.DisplayName, component.Parameters.GetValue("K"), component.Parameters.Find(p => p.Key == "K").Value));
            // Parameter lookup throws for an unknown key, while component lookup below returns
            // null.
            Assert.Throws<KeyNotFoundException>(() => component.Parameters.GetValue("None"));
            Assert.Null(package.Components.GetComponent("None"));

            string installation = Directory.CreateDirectory(Path.Combine(Temp, "installation")).FullName;
            File.WriteAllText(Path.Combine(installation, "Addin.product.xml"), "<Package Id='P' Version='2.3.4'><Component Id='B' /><Component Id='X' /></Package>");
            File.WriteAllText(Path.Combine(installation, "Other.product.xml"), "<Package Id='Q' Version='1.0.0'><Component Id='B' /></Package>");
            // Addin.dll is matched with Addin.product.xml in its folder; only B is in both that
            // file and the package, so A (not installed) and X (not in the package) give null.
            InstalledPackageBase installed = InstalledPackageAnalizer.GetInstalledPackage(package, Path.Combine(installation, "Addin.dll"));
            Assert.Equal(("P", "B"), (installed.Id, installed.InstalledComponents.GetInstalledComponent("B").Id));
            Assert.Null(installed.InstalledComponents.GetInstalledComponent("A"));
            Assert.Null(installed.InstalledComponents.GetInstalledComponent("X"));
            // Other.product.xml names package Q, not P, and None.dll has no definition file, so
            // both give null.
            Assert.Null(InstalledPackageAnalizer.GetInstalledPackage(package, Path.Combine(installation, "Other.dll")));
            Assert.Null(InstalledPackageAnalizer.GetInstalledPackage(package, Path.Combine(installation, "None.dll")));
            // No licence exists here, so the check fails.
            Assert.False(Ac.Products.Licence.Manager.CheckLicence(package, installed, "B"));

            // Overwrites the earlier test definition; without true, Copy throws because the file
            // exists.
            File.Copy(Part001Definition(), definition, true);
            component = Package.Load().Components.GetComponent(ComponentId);
            Assert.All(new[] { "AppShortName", "RibbonTabName", "AppGuid" }, key => Assert.NotEmpty(component.Parameters.GetValue(key)));
        }
        finally
        {
            File.Delete(definition);
        }
    }
}
