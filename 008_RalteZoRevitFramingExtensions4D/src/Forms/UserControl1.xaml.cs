/*
 * A window, despite its name, that exposes a frame end type for binding and reports changes to it
 * through INotifyPropertyChanged.
 */
namespace RalteZo.Revit.FramingExtensions4D.Forms
{
    /// <summary>
    /// Interaction logic for UserControl1.xaml
    /// </summary>
    public partial class UserControl1 : System.Windows.Window, System.ComponentModel.INotifyPropertyChanged
    {
        public FramingJoins.FrameEndType EndType
        {
            get { return _endType; }
            set
            {
                // Notification is raised on every assignment, even when the value does not change.
                _endType = value;
                RaisePropertyChanged("EndType");
            }
        }

        FramingJoins.FrameEndType _endType = FramingJoins.FrameEndType._0Y2X;

        public UserControl1()
        {
            this.InitializeComponent();
        }


        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName)
        {
            // Copying the delegate to a local before the null check means a handler removed
            // between the check and the call cannot cause a null invocation.
            System.ComponentModel.PropertyChangedEventHandler handler = this.PropertyChanged;
            if (handler != null)
            {
                handler(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
