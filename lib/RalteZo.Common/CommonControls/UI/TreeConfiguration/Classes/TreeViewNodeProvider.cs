using System.Collections.ObjectModel;
using RalteZo.CommonControls.UI.TreeConfiguration.Classes.Interfaces;

namespace RalteZo.CommonControls.UI.TreeConfiguration.Classes;

/// <summary>A node of the settings tree with its picture and its tabs.</summary>
public class TreeViewNodeProvider(string name, ObservableCollection<ITreeViewTabProvider> tabs, string tag)
{
    public string Name { get; set; } = name;
    public string TAG { get; set; } = tag;
    public string ImageResourceName { get; set; }
    public ObservableCollection<ITreeViewTabProvider> TabsProvider { get; } = tabs;
}
