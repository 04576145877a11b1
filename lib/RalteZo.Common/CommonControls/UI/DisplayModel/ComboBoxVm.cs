using System.Collections.ObjectModel;
using RalteZo.Wpf.Extensions.Base;

namespace RalteZo.CommonControls.UI.DisplayModel;

/// <summary>The items a combo box offers and the one chosen.</summary>
public class ComboBoxVm<T> : NotifyBase
{
    private T _currentItem;

    public ObservableCollection<DisplayModel<T>> AvailableItems { get; set; }

    public virtual T CurrentItem
    {
        get => _currentItem;
        set => SetProperty(ref _currentItem, value);
    }
}
