/*
 * Shows a details view model in a dialog window whose result comes from the view model's Close
 * event: the handler sets DialogResult from the passed flag and closes. The initializer runs after
 * InitializeComponent so it sees the loaded XAML elements, and the default constructor supplies
 * EmptyViewInitializer.
 */
using RalteZo.Common.UI.ViewInitialization;
using RalteZo.Common.UI.ViewInitialization.ViewInitiliazers;
using RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Base;
using RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.ViewModels;
using RalteZo.Wpf.Preload;

using System.ComponentModel;
using System.Windows;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Views;
public partial class ConfigurationSelectionMainView : Window
{
    public ConfigurationSelectionMainView(ViewModelBaseForDetails viewModel) :
    this(viewModel, new EmptyViewInitializer())
    { }

    public ConfigurationSelectionMainView(
        ViewModelBaseForDetails viewModel,
        IViewInitializer viewInitializer)
    {
        Preloader.Load();

        InitializeComponent();

        viewInitializer.InitializeView(this);

        DataContext = viewModel;
        viewModel.Close += CloseView;
        Closing += ViewClosing;
    }

    private void ViewClosing(object? sender, CancelEventArgs e)
    {
        ((ConfigurationSelectionMainViewModel)DataContext).Close -= CloseView;
    }

    private void CloseView(bool result)
    {
        ((ConfigurationSelectionMainViewModel)DataContext).Close -= CloseView;
        DialogResult = result;
        Close();
    }
}
