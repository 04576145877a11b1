// Stand-in for Revit's API (not Revit): the application that an add-in's OnStartup gets. It keeps the tabs and panels
// that the add-in creates; RibbonTabNames, which Revit lacks, lists the tabs so that a host can print the ribbon.
using Autodesk.Revit.ApplicationServices;

namespace Autodesk.Revit.UI;

public class UIControlledApplication(ControlledApplication application)
{
    private readonly List<string> _tabNames = [];
    private readonly List<(string Tab, RibbonPanel Panel)> _panels = [];

    public ControlledApplication ControlledApplication { get; } = application;

    public IList<string> RibbonTabNames => _tabNames.AsReadOnly();

    public void CreateRibbonTab(string tabName)
    {
        if (_tabNames.Contains(tabName))
            throw new ArgumentException($"Tab '{tabName}' already exists.", nameof(tabName));
        _tabNames.Add(tabName);
    }

    public RibbonPanel CreateRibbonPanel(string tabName, string panelName)
    {
        if (!_tabNames.Contains(tabName))
            throw new ArgumentException($"Tab '{tabName}' does not exist.", nameof(tabName));
        var panel = new RibbonPanel(panelName);
        _panels.Add((tabName, panel));
        return panel;
    }

    public List<RibbonPanel> GetRibbonPanels(string tabName) => _panels.Where(p => p.Tab == tabName).Select(p => p.Panel).ToList();
}
