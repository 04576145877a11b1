/*
 * Code-behind for a dialog that lets the user pick a layout from a list box and, once closed,
 * exposes that choice through SelectedLayout.
 */
using System.Windows;
using RalteZo.Revit.FramingExtensions4D.Classes.Joins.CustomFramingJoins.Model;

namespace RalteZo.Revit.FramingExtensions4D.Classes.Joins.CustomFramingJoins.View;

/// <summary>
/// Interaction logic for CopyLayout.xaml
/// </summary>
public partial class CopyLayout
{
    public CopyLayout()
    {
        InitializeComponent();
    }

    /// <summary>
    /// Stays null unless the list box holds a CustomConnectionBaseBase selection at close.
    /// </summary>
    public CustomConnectionBaseBase SelectedLayout { get; private set; }
    private void CloseWindow(object sender, RoutedEventArgs e)
    {
        if (ConfigurationsListBox.SelectedItem is CustomConnectionBaseBase selectedItem)
            SelectedLayout = selectedItem;
        // Set to true even when nothing was selected, so callers should read SelectedLayout for
        // null rather than rely on the result alone.
        DialogResult = true;
        Close();
    }
}
