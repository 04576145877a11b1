using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Xml.Linq;

namespace Ac.Products;

// A product (package) as its definition file describes it. The file ships beside the assembly it belongs to,
// named as the assembly with the extension ".product.xml":
// <Package Id="…" Version="major.minor.build" DisplayName="…">
//   <Component Id="…" DisplayName="…"><Parameter Key="…" Value="…" /></Component>
// </Package>
public class Package
{
    public PackageDefinition Definition { get; private set; }
    public int VersionMinor { get; private set; }
    public int VersionBuild { get; private set; }
    public string DisplayName { get; private set; }
    public ComponentCollection Components { get; } = new();

    /// <summary>The definition that ships beside the calling assembly; null when there is none.</summary>
    [MethodImpl(MethodImplOptions.NoInlining)]
    public static Package Load() => Read(Assembly.GetCallingAssembly().Location);

    internal static Package Read(string assemblyLocation)
    {
        string path = Path.ChangeExtension(assemblyLocation, ".product.xml");
        if (!File.Exists(path))
            return null;
        XElement root = XDocument.Load(path).Root;
        var version = new Version((string)root.Attribute("Version"));
        var package = new Package
        {
            Definition = new PackageDefinition((string)root.Attribute("Id"), version.Major),
            VersionMinor = version.Minor,
            VersionBuild = version.Build,
            DisplayName = (string)root.Attribute("DisplayName"),
        };
        foreach (XElement element in root.Elements("Component"))
        {
            var component = new Component(new ComponentDefinition((string)element.Attribute("Id")), (string)element.Attribute("DisplayName"));
            component.Parameters.AddRange(element.Elements("Parameter").Select(p => new Parameter((string)p.Attribute("Key"), (string)p.Attribute("Value"))));
            package.Components.Add(component);
        }
        return package;
    }
}

public class PackageDefinition(string id, int versionMajor)
{
    public string Id { get; } = id;
    public int VersionMajor { get; } = versionMajor;
}

public class ComponentCollection : List<Component>
{
    public Component GetComponent(string id) => Find(c => c.Definition.Id == id);
}
