using System.Collections.ObjectModel;

namespace RalteZo.CommonControls.UI.TreeConfiguration.Classes;

/// <summary>What the settings tree window shows: the nodes, and the settings that their tabs edit.</summary>
public class TreeWindowVM(object settings)
{
    public object Settings { get; } = settings;
    public ObservableCollection<TreeViewNodeProvider> TreeNodes { get; } = [];
}
