// Stand-in for Revit's API (not Revit): what a ribbon item is created from. Images are System.Drawing images, as WPF does not load under Mono.
using System.Drawing;

namespace Autodesk.Revit.UI;

public abstract class RibbonItemData(string name)
{
    public string Name { get; } = name;
}

public abstract class ButtonData(string name, string text) : RibbonItemData(name)
{
    public string Text { get; set; } = text;

    public Image Image { get; set; }

    public Image LargeImage { get; set; }
}

public class PushButtonData(string name, string text, string assemblyName, string className) : ButtonData(name, text)
{
    public string AssemblyName { get; set; } = assemblyName;

    public string ClassName { get; set; } = className;
}

public class PulldownButtonData(string name, string text) : ButtonData(name, text);
