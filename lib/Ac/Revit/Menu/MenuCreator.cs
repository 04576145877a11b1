/*
 * Turns an in-memory Panel into Revit ribbon items. It makes sure the tab exists, then adds one
 * ribbon panel. Each drop-down becomes a pulldown button, and its entries become push buttons or
 * separators in list order.
 */
using Autodesk.Revit.UI;

namespace Ac.Revit.Menu;

/// <summary>Builds a panel described in memory on a Revit ribbon tab.</summary>
public static class MenuCreator
{
    public static void Create(UIControlledApplication application, Panel panel, string tabName)
    {
        try
        {
            application.CreateRibbonTab(tabName);
        }
        catch (ArgumentException)
        {
            // The tab exists already: another add-in created it.
        }
        var ribbonPanel = application.CreateRibbonPanel(tabName, panel.Id);
        ribbonPanel.Title = panel.Name;
        foreach (var dropDown in panel.Items)
        {
            var pulldown = (PulldownButton)ribbonPanel.AddItem(new PulldownButtonData(dropDown.Id, dropDown.Text) { LargeImage = dropDown.LargeImage });
            foreach (var item in dropDown.Items)
            {
                // Any item that is not a Command becomes a separator, not only a Separator. A
                // command's Enabled flag is applied to the push button after it is added.
                if (item is Command command)
                    pulldown.AddPushButton(new PushButtonData(command.Id, command.Text, command.AssemblyPath, command.ClassName) { Image = command.Image }).Enabled = command.Enabled;
                else
                    pulldown.AddSeparator();
            }
        }
    }
}
