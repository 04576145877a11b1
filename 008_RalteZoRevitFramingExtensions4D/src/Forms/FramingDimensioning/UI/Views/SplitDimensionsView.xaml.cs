/*
 * Only loads the XAML for this control; the alias pins UserControl to the WPF type.
 */
using System.Windows.Controls;

using UserControl = System.Windows.Controls.UserControl;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Views;
/// <summary>
/// Interaction logic for SplitDimensionsView.xaml
/// </summary>
public partial class SplitDimensionsView : UserControl
{
    public SplitDimensionsView()
    {
        InitializeComponent();
    }
}
