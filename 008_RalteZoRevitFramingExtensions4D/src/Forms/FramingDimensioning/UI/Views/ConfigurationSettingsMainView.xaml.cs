/*
 * Shows the settings view model as a dialog and keeps its two closing paths apart. A Close event
 * from the view model sets DialogResult to its flag. Closing the window any other way reports
 * false to the view model and clears DataContext.
 */
using RalteZo.Common.UI.ViewInitialization;
using RalteZo.Common.UI.ViewInitialization.ViewInitiliazers;
using RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.ViewModels;

using System.ComponentModel;
using System.Windows;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Views;
public partial class ConfigurationSettingsMainView : Window
{
    public ConfigurationSettingsMainView(
        ConfigurationSettingsMainViewModel viewModel) :
    this(viewModel,
        new EmptyViewInitializer())
    { }

    public ConfigurationSettingsMainView(
        ConfigurationSettingsMainViewModel viewModel,
        IViewInitializer viewInitializer)
    {
        InitializeComponent();

        viewInitializer.InitializeView(this);

        DataContext = viewModel;
        viewModel.Close += CloseView;
        Closing += ViewClosing;
    }

    private void ViewClosing(object? sender, CancelEventArgs e)
    {
        Closing -= ViewClosing;
        ((ConfigurationSettingsMainViewModel)DataContext).Close -= CloseView;
        ((ConfigurationSettingsMainViewModel)DataContext).CloseView(false);
        DialogResult = false;
        DataContext = null;
    }

    private void CloseView(bool result)
    {
        // Detached before Close() so that ViewClosing, which Close() would trigger, cannot
        // overwrite the result with false.
        Closing -= ViewClosing;
        ((ConfigurationSettingsMainViewModel)DataContext).Close -= CloseView;
        DialogResult = result;
        Close();
    }
}
