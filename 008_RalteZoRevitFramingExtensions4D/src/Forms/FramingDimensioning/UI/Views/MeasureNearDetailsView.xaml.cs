/*
 * Only builds the control's markup-defined content; nothing in this code-behind handles events or
 * holds state.
 */
using RalteZo.Wpf.Extensions;
using RalteZo.Wpf.Preload;

using System.Windows.Controls;
using Window = System.Windows.Window;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Views;
/// <summary>
/// Interaction logic for MeasureNearDetailsView.xaml
/// </summary>
public partial class MeasureNearDetailsView : UserControl
{
    public MeasureNearDetailsView()
    {
        InitializeComponent();
    }
}
