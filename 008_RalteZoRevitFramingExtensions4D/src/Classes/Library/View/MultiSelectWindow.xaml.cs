/*
 * Code-behind for a WPF window whose content is defined in XAML; its constructor calls
 * Preloader.Load before loading that markup.
 */
using RalteZo.Wpf.Extensions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media.Animation;

namespace RalteZo.Revit.FramingExtensions4D.Classes.Library.View {
    /// <summary>
    /// Interaction logic for MultiSelectWindow.xaml
    /// </summary>
    public partial class MultiSelectWindow : Window {
        public MultiSelectWindow() {
            // This call comes first so that whatever it sets up is in place when
            // InitializeComponent parses the XAML.
            RalteZo.Wpf.Preload.Preloader.Load();
            this.InitializeComponent();
        }
    }
}
