using System.Drawing;

namespace Ac.Revit.Menu;

/// <summary>An entry of a pull-down button: a command or a separator.</summary>
public abstract class MenuItem;

public class Separator : MenuItem;

/// <summary>A command that runs the class <c>className</c> of the assembly at <c>assemblyPath</c>.</summary>
public class Command(string id, string text, string assemblyPath, string className, Image image) : MenuItem
{
    public string Id { get; } = id;

    public string Text { get; } = text;

    public string AssemblyPath { get; } = assemblyPath;

    public string ClassName { get; } = className;

    public Image Image { get; } = image;

    public bool Enabled { get; set; } = true;
}
