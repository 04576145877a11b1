using System.Drawing;

namespace Ac.Revit.Menu;

/// <summary>A pull-down button of a panel, holding commands and separators in order.</summary>
public class DropDownButton(string id, string text)
{
    public string Id { get; } = id;

    public string Text { get; } = text;

    public Image LargeImage { get; set; }

    public List<MenuItem> Items { get; } = [];
}
