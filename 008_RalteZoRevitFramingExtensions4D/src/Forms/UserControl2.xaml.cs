namespace RalteZo.Revit.FramingExtensions4D.Forms
{
    /// <summary>
    /// Interaction logic for UserControl2.xaml
    /// </summary>
    public partial class UserControl2 : System.Windows.Controls.UserControl
    {
        public UserControl2()
        {
            // The constructor only loads the XAML layout; no control values are set from code
            // here.
            this.InitializeComponent();
        }

    }




}
