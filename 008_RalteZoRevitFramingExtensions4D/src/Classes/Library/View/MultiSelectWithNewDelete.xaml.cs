/*
 * Code-behind for a WPF user control whose layout and behaviour come entirely from its XAML
 * markup.
 */
using System.Windows;
using System.Windows.Controls;

namespace RalteZo.Revit.FramingExtensions4D.Classes.Library.View {
    /// <summary>
    /// Interaction logic for MultiSelectWithNewDelete.xaml
    /// </summary>
    public partial class MultiSelectWithNewDelete : UserControl {
        public MultiSelectWithNewDelete() {
            // Builds the control from its XAML; no other setup runs.
            this.InitializeComponent();
        }
    }
}
