// Stand-in for Revit's API (not Revit): a panel on a ribbon tab, keeping the items added to it.
namespace Autodesk.Revit.UI;

public class RibbonPanel(string name)
{
    private readonly List<RibbonItem> _items = [];

    public string Title { get; set; } = name;

    public RibbonItem AddItem(RibbonItemData itemData)
    {
        RibbonItem item = itemData switch
        {
            PulldownButtonData data => new PulldownButton(data),
            PushButtonData data => new PushButton(data),
            _ => throw new ArgumentException("Unsupported item data.", nameof(itemData)),
        };
        _items.Add(item);
        return item;
    }

    public IList<RibbonItem> GetItems() => _items.AsReadOnly();
}
