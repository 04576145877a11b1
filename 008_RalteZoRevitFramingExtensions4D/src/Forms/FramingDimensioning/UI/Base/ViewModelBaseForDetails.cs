using System.ComponentModel;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Base;

/// <summary>A dialog's view model: notifies its changes and tells its view to close with a result.</summary>
public abstract class ViewModelBaseForDetails : INotifyPropertyChanged
{
    public event PropertyChangedEventHandler? PropertyChanged;

    public event Action<bool>? Close;

    protected void OnPropertyChanged(string propertyName) => PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));

    public void CloseView(bool result) => Close?.Invoke(result);
}
