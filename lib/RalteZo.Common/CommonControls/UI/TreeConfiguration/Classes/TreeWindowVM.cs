using System.Collections.ObjectModel;

namespace RalteZo.CommonControls.UI.TreeConfiguration.Classes;

/// <summary>What the settings tree window shows: the nodes; the settings that their tabs edit are the subclass's.</summary>
public class TreeWindowVM
{
    public TreeWindowVM(object settings)
    {
    }

    public ObservableCollection<TreeViewNodeProvider> TreeNodes { get; } = [];
}
