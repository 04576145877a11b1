// No licence server can be had here: this licence check refuses, always.
namespace Ac.Products.Licence;

public static class Manager
{
    public static bool CheckLicence(Package package, InstalledPackageBase installedPackage, string componentId) => false;
}
