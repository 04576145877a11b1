using System.Windows;

namespace RalteZo.CommonControls.UI.TreeConfiguration;

/// <summary>The settings tree window: the tree's nodes on the left, the selected node's tabs on the right.</summary>
public partial class TreeConfigMainWindow : Window
{
    public TreeConfigMainWindow()
    {
        InitializeComponent();
    }
}
