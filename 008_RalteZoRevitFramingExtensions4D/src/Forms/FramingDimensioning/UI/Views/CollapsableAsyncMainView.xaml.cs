/*
 * Hosts the async main view model in a window that can shrink to a narrow strip and expand again
 * through a collapse button taken from its template. The first qualifying size change records the
 * expanded width and fixes it, and after that only the height follows the content. A collapse
 * requested before then is applied again at that moment. Once the window handle exists, its
 * corners are made square and the minimize and maximize buttons are hidden.
 */
using System.Runtime.InteropServices;

using RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.ViewModels;
using RalteZo.Wpf.Extensions;
using RalteZo.Wpf.Preload;

using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Interop;

using FrameworkElement = System.Windows.FrameworkElement;
using Window = System.Windows.Window;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Views;
public partial class CollapsableAsyncMainView : Window
{
    private enum DwmWindowCornerPreference
    {
        DWMWCP_DEFAULT = 0,
        DWMWCP_DONOTROUND = 1,
        DWMWCP_ROUND = 2,
        DWMWCP_ROUNDSMALL = 3
    }

    [DllImport("dwmapi.dll", CallingConvention = CallingConvention.StdCall)]
    private static extern int DwmSetWindowAttribute(
        IntPtr hwnd,
        int attr,
        ref DwmWindowCornerPreference data,
        int dataSize);

    /// <summary>
    /// Expanded width captured on the first qualifying resize. Zero means it is not captured yet,
    /// and expanding returns to this width.
    /// </summary>
    private double _widthOnStart;

    //Ancho colapsado
    private readonly double _widthCollapsed = 59;

    /// <summary>
    /// Set by SetStartAsCollapsed so that the size handler collapses the window again after it
    /// restores the captured width.
    /// </summary>
    private bool _startCollapsed;

    private string? _title = string.Empty;

    public CollapsableAsyncMainView(
        AsyncMainViewModel viewModel,
        string? title = null)
    {
        _title = title;

        Preloader.Load();

        InitializeComponent();

        DataContext = viewModel;

        SizeChanged += OnWindowSizeChanged;

        SourceInitialized += OnSourceInitialized;
    }

    private void OnSourceInitialized(object? sender, EventArgs e)
    {
        var hwnd = new WindowInteropHelper(this).Handle;
        SetWindowSharpCorners(hwnd);
    }

    private void SetWindowSharpCorners(IntPtr hwnd)
    {
        var pref = DwmWindowCornerPreference.DWMWCP_DONOTROUND;
        // Marshal.SizeOf<int>() is 4, the size of the enum's default int underlying type that the
        // native call reads.
        DwmSetWindowAttribute(hwnd, 33, ref pref, Marshal.SizeOf<int>());
    }

    private void OnCloseClick(object sender, RoutedEventArgs e)
    {
        if ((sender as FrameworkElement)?.TemplatedParent is Window window)
        {
            window.Close();
        }
    }

    /// <summary>
    /// Al redimensionarse la ventana principal, esta se ajusta a su contenido.
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void OnWindowSizeChanged(object sender, SizeChangedEventArgs e)
    {
        var width = e.NewSize.Width;
        var prevWidth = e.PreviousSize.Width;

        //Si esta en el inicio
        if (_widthOnStart == 0 && prevWidth != 0)
        {
            _widthOnStart = width;

            // Leaving only Height to the content stops later content changes from resizing the
            // width, and the explicit Width keeps the captured size.
            SizeToContent = SizeToContent.Height;

            //Ajustar al ancho inicial
            Width = width;

            //Colapsar las vistas al inicio
            if (_startCollapsed)
            {
                // Setting Width above undoes an earlier collapse, so it is applied again. The flag
                // is cleared after the call because the call sets it once more.
                SetStartAsCollapsed();
                _startCollapsed = false;
            }
        }
    }

    public override void OnApplyTemplate()
    {
        //Buscar el elemento por su nombre en el template
        if (GetTemplateChild("btnCollapse") is Button collapseButton)
        {
            collapseButton.Click += btnCollapseClick;
        }

        base.OnApplyTemplate();
    }

    /// <summary>
    /// Colapsar las vistas al inicio
    /// </summary>
    public void SetStartAsCollapsed()
    {
        _startCollapsed = true;
        // This is null before the template is applied, and then only the width changes while the
        // icon stays as it is.
        var button = GetTemplateChild("btnCollapse");

        Width = _widthCollapsed;
        if (button != null)
        {
            ((button as Button)?.Content as Wpf.Styles.Controls.XamlImage)?
              .SetResourceReference(
                TemplateProperty, "Icon_ArrowsRight");
        }
    }

    public bool IsCollapsed()
    {
        // Tolerates rounding, so a width of 59.4 still counts as collapsed.
        return Math.Abs(Width - _widthCollapsed) < 1;
    }

    private void btnCollapseClick(object sender, RoutedEventArgs e)
    {
        //Expande
        if (Width == _widthCollapsed)
        {
            Width = _widthOnStart;

            ((sender as Button)?.Content as Wpf.Styles.Controls.XamlImage)?
                .SetResourceReference(
                 TemplateProperty, "Icon_ArrowsLeft");

            Title = _title;
        }
        //Contrae
        else
        {
            Width = _widthCollapsed;

            ((sender as Button)?.Content as Wpf.Styles.Controls.XamlImage)?
                .SetResourceReference(
                  TemplateProperty, "Icon_ArrowsRight");
            Title = "";
        }
    }

    protected override void OnSourceInitialized(EventArgs e)
    {
        base.OnSourceInitialized(e);
        this.HideMinimizeAndMaximizeButtons();
    }
}
