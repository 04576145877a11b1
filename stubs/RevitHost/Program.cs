// Stand-in for the Revit host (not Revit): its part of loading an add-in, and no more. It reads an .addin manifest,
// sets the AppDomain values given with --domain (in Revit the suite's other add-ins set them), loads the add-in class,
// calls OnStartup with the Revit stand-in's UIControlledApplication, prints the ribbon that the add-in built, and
// calls OnShutdown.
//   usage: RevitHost <manifest.addin> [--product <ProductType>] [--domain KEY=VALUE]...   (the product is Revit by default)
using System.Reflection;
using System.Xml.Linq;
using Autodesk.Revit.ApplicationServices;
using Autodesk.Revit.UI;

if (args.Length == 0)
{
    Console.Error.WriteLine("usage: RevitHost <manifest.addin> [--product <ProductType>] [--domain KEY=VALUE]...");
    return 2;
}
var manifest = Path.GetFullPath(args[0]);
var option = Array.IndexOf(args, "--product");
var product = option > 0 && option + 1 < args.Length ? (ProductType)Enum.Parse(typeof(ProductType), args[option + 1], true) : ProductType.Revit;
for (var i = 1; i + 1 < args.Length; i++)
    if (args[i] == "--domain" && args[i + 1].IndexOf('=') is var equals and > 0)
        AppDomain.CurrentDomain.SetData(args[i + 1].Substring(0, equals), args[i + 1].Substring(equals + 1));
var application = new UIControlledApplication(new ControlledApplication { Product = product });

var started = new List<IExternalApplication>();
foreach (var addIn in XDocument.Load(manifest).Root.Elements("AddIn").Where(a => (string)a.Attribute("Type") == "Application"))
{
    var assembly = Assembly.LoadFrom(Path.Combine(Path.GetDirectoryName(manifest), (string)addIn.Element("Assembly")));
    var external = (IExternalApplication)Activator.CreateInstance(assembly.GetType((string)addIn.Element("FullClassName"), true));
    Console.WriteLine($"{(string)addIn.Element("Name")} ({product}): OnStartup {external.OnStartup(application)}");
    started.Add(external);
}

foreach (var tab in application.RibbonTabNames)
{
    Console.WriteLine($"Tab: {tab}");
    foreach (var panel in application.GetRibbonPanels(tab))
    {
        Console.WriteLine($"  Panel: {panel.Title}");
        foreach (var item in panel.GetItems())
        {
            Console.WriteLine($"    {Describe(item)}");
            if (item is PulldownButton pulldown)
                foreach (var button in pulldown.GetItems())
                    Console.WriteLine($"      {(button is null ? "----" : Describe(button))}");
        }
    }
}

foreach (var external in started)
    Console.WriteLine($"OnShutdown {external.OnShutdown(application)}");
return 0;

static string Describe(RibbonItem item) => item.Enabled ? item.ItemText : $"{item.ItemText} (disabled)";
