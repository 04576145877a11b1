using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace RalteZo.Wpf.Extensions.Base;

/// <summary>Change notification for view models: Set stores a value and tells the listeners.</summary>
public abstract class NotifyBase : INotifyPropertyChanged
{
    public event PropertyChangedEventHandler PropertyChanged;

    protected void Set<T>(ref T field, T value, [CallerMemberName] string name = null)
    {
        field = value;
        PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(name));
    }
}
