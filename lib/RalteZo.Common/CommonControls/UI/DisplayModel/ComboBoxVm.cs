using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace RalteZo.CommonControls.UI.DisplayModel;

/// <summary>The items a combo box offers and the one chosen.</summary>
public class ComboBoxVm<T> : INotifyPropertyChanged
{
    private ObservableCollection<DisplayModel<T>> _availableItems = [];
    private T _currentItem = default!;

    public event PropertyChangedEventHandler? PropertyChanged;

    public ObservableCollection<DisplayModel<T>> AvailableItems
    {
        get => _availableItems;
        set => SetProperty(ref _availableItems, value);
    }

    public virtual T CurrentItem
    {
        get => _currentItem;
        set => SetProperty(ref _currentItem, value);
    }

    protected void OnPropertyChanged(string propertyName) => PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));

    protected bool SetProperty<TValue>(ref TValue field, TValue value, [CallerMemberName] string propertyName = "")
    {
        if (EqualityComparer<TValue>.Default.Equals(field, value))
            return false;
        field = value;
        OnPropertyChanged(propertyName);
        return true;
    }
}
