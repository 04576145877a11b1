/*
 * Shows the dimension configuration view model as a dialog and calls its Load once the window has
 * loaded. A Close event from the view model sets DialogResult and closes the window. Closing the
 * window any other way reports false to the view model and drops DataContext.
 */
using RalteZo.Common.UI.ViewInitialization;
using RalteZo.Common.UI.ViewInitialization.ViewInitiliazers;
using RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.ViewModels;
using RalteZo.Wpf.Preload;

using System;
using System.ComponentModel;
using System.Windows;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Views;
public partial class DimensionConfigurationMainView : Window
{
    public DimensionConfigurationMainView(
        DimensionConfigurationMainViewModel viewModel) :
    this(viewModel, new EmptyViewInitializer())
    { }

    public DimensionConfigurationMainView(
        DimensionConfigurationMainViewModel viewModel,
        IViewInitializer viewInitializer)
    {
        Preloader.Load();

        InitializeComponent();

        viewInitializer.InitializeView(this);

        DataContext = viewModel;

        Loaded += Load;

        viewModel.Close += CloseView;

        Closing += ViewClosing;
    }

    private void ViewClosing(object? sender, CancelEventArgs e)
    {
        Closing -= ViewClosing;
        ((DimensionConfigurationMainViewModel)DataContext).Close -= CloseView;
        ((DimensionConfigurationMainViewModel)DataContext).CloseView(false);
        DialogResult = false;
        DataContext = null;
    }

    private void CloseView(bool result)
    {
        Closing -= ViewClosing;
        ((DimensionConfigurationMainViewModel)DataContext).Close -= CloseView;
        DialogResult = result;
        Close();
    }

    private void Load(object sender, EventArgs args)
    {
        // Detached first so that a repeated Loaded event cannot call Load again.
        Loaded -= Load;
        ((DimensionConfigurationMainViewModel)DataContext).Load();
    }
}
