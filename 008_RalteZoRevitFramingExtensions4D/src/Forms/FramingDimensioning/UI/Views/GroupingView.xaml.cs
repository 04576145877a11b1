/*
 * Code-behind whose only work is loading the control's XAML content.
 */
using RalteZo.Wpf.Preload;

using System.Windows.Controls;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Views;
public partial class GroupingView : UserControl
{
    public GroupingView()
    {
        InitializeComponent();
    }
}
