using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace RalteZo.CommonControls.UI.DisplayModel;

/// <summary>The items a combo box offers and the one chosen.</summary>
public class ComboBoxVm<T> : INotifyPropertyChanged
{
    private T _currentItem;

    public event PropertyChangedEventHandler? PropertyChanged;

    public ObservableCollection<DisplayModel<T>> AvailableItems { get; set; }

    public virtual T CurrentItem
    {
        get => _currentItem;
        set => SetProperty(ref _currentItem, value);
    }

    protected void OnPropertyChanged(string propertyName) => PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));

    protected void SetProperty<TValue>(ref TValue field, TValue value, [CallerMemberName] string propertyName = "")
    {
        if (EqualityComparer<TValue>.Default.Equals(field, value))
            return;
        field = value;
        OnPropertyChanged(propertyName);
    }
}
