// Stand-in for Revit's API (not Revit): the items that a ribbon panel holds, as built from their data.
using System.Drawing;

namespace Autodesk.Revit.UI;

public abstract class RibbonItem(string itemText)
{
    public string ItemText { get; set; } = itemText;

    public bool Enabled { get; set; } = true;
}

public abstract class RibbonButton(ButtonData data) : RibbonItem(data.Text)
{
    public Image Image { get; set; } = data.Image;

    public Image LargeImage { get; set; } = data.LargeImage;
}

public class PushButton(PushButtonData data) : RibbonButton(data)
{
    public string AssemblyName { get; } = data.AssemblyName;

    public string ClassName { get; } = data.ClassName;
}

/// <summary>Unlike Revit's, GetItems keeps the separators, as null entries, so that a host can print them.</summary>
public class PulldownButton(PulldownButtonData data) : RibbonButton(data)
{
    private readonly List<RibbonItem> _items = [];

    public PushButton AddPushButton(PushButtonData buttonData)
    {
        var button = new PushButton(buttonData);
        _items.Add(button);
        return button;
    }

    public void AddSeparator() => _items.Add(null);

    public IList<RibbonItem> GetItems() => _items.AsReadOnly();
}
