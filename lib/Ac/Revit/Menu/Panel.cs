namespace Ac.Revit.Menu;

/// <summary>A ribbon panel described in memory; MenuCreator builds it.</summary>
public class Panel(string id, string name)
{
    public string Id { get; } = id;

    public string Name { get; } = name;

    public List<DropDownButton> Items { get; } = [];
}
