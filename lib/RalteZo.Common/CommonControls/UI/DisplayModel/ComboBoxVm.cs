using System.Collections.ObjectModel;
using RalteZo.Wpf.Extensions.Base;

namespace RalteZo.CommonControls.UI.DisplayModel;

/// <summary>The items a combo box offers and the one chosen.</summary>
public class ComboBoxVm<T> : NotifyBase
{
    private ObservableCollection<DisplayModel<T>> _availableItems = [];
    private T _currentItem = default!;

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
}
