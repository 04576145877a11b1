/*
 * Code-behind for a user control that adds no logic. The constructor just builds the XAML-defined
 * content, so changes to it belong in the markup.
 */
using RalteZo.Common.UI.ViewInitialization;
using RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.ViewModels;
using RalteZo.Wpf.Preload;

using System.Windows;
using System.Windows.Controls;
using Separator = System.Windows.Controls.Separator;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Views;
/// <summary>
/// Interaction logic for MeasureDetailsView.xaml
/// </summary>
public partial class MeasureDetailsView : UserControl
{
    public MeasureDetailsView()
    {
        InitializeComponent();
    }
}
