namespace Ac.Products;

public class InstalledPackageBase(string id)
{
    public string Id { get; } = id;
    public InstalledComponentCollection InstalledComponents { get; } = new();
}

public class InstalledComponent(string id)
{
    public string Id { get; } = id;
}

public class InstalledComponentCollection : List<InstalledComponent>
{
    public InstalledComponent GetInstalledComponent(string id) => Find(c => c.Id == id);
}

public static class InstalledPackageAnalizer
{
    /// <summary>
    /// The installation of the package at the assembly's location: the package's components that the definition
    /// file installed beside that assembly lists. Null when nothing of the package is installed there.
    /// </summary>
    public static InstalledPackageBase GetInstalledPackage(Package package, string assemblyLocation)
    {
        Package installed = Package.Read(assemblyLocation);
        if (installed?.Definition.Id != package.Definition.Id)
            return null;
        var result = new InstalledPackageBase(installed.Definition.Id);
        result.InstalledComponents.AddRange(installed.Components
            .Where(c => package.Components.GetComponent(c.Definition.Id) != null)
            .Select(c => new InstalledComponent(c.Definition.Id)));
        return result.InstalledComponents.Count == 0 ? null : result;
    }
}
