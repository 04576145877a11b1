/*
 * Code-behind for a user control whose content comes entirely from its XAML; the constructor only
 * runs InitializeComponent and adds no behaviour.
 */
using RalteZo.Common.UI.ViewInitialization;
using RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.ViewModels;
using RalteZo.Wpf.Preload;

using System.Windows.Controls;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Views;
/// <summary>
/// Interaction logic for DimensionConfigurationView.xaml
/// </summary>
public partial class DimensionConfigurationView : UserControl
{
    public DimensionConfigurationView()
    {
        InitializeComponent();
    }
}
