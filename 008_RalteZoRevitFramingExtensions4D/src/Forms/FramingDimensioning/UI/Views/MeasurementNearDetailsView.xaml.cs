/*
 * Code-behind that only calls InitializeComponent; the control's content and behaviour are defined
 * in its XAML.
 */
using RalteZo.Wpf.Preload;

using System.Windows.Controls;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Views;
/// <summary>
/// Interaction logic for MeasurementNearDetailsView.xaml
/// </summary>
public partial class MeasurementNearDetailsView : UserControl
{
    public MeasurementNearDetailsView()
    {
        InitializeComponent();
    }
}
