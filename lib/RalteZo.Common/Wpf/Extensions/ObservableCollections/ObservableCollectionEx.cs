/*
 * Re-raises each item's PropertyChanged as ItemPropertyChanged, with the item as sender. Items are
 * subscribed as they enter and unsubscribed as they leave. Items that do not implement
 * INotifyPropertyChanged are skipped. An item held twice is subscribed twice and raises twice per
 * change.
 */
using System.Collections.ObjectModel;
using System.ComponentModel;

namespace RalteZo.Wpf.Extensions.ObservableCollections;

/// <summary>An observable collection that also raises ItemPropertyChanged when one of its items changes a property.</summary>
public class ObservableCollectionEx<T> : ObservableCollection<T>
{
    public event PropertyChangedEventHandler ItemPropertyChanged;

    protected override void InsertItem(int index, T item)
    {
        base.InsertItem(index, item);
        Watch(item, true);
    }

    protected override void SetItem(int index, T item)
    {
        // this[index] still holds the outgoing item here, so it is unsubscribed before it is
        // replaced.
        Watch(this[index], false);
        base.SetItem(index, item);
        Watch(item, true);
    }

    protected override void RemoveItem(int index)
    {
        Watch(this[index], false);
        base.RemoveItem(index);
    }

    protected override void ClearItems()
    {
        // Every item is unsubscribed before base clears the list, because afterwards the items can
        // no longer be reached.
        foreach (var item in this)
            Watch(item, false);
        base.ClearItems();
    }

    private void Watch(T item, bool on)
    {
        if (item is not INotifyPropertyChanged notifying)
            return;
        if (on)
            notifying.PropertyChanged += OnItemPropertyChanged;
        else
            notifying.PropertyChanged -= OnItemPropertyChanged;
    }

    private void OnItemPropertyChanged(object sender, PropertyChangedEventArgs e) => ItemPropertyChanged?.Invoke(sender, e);
}
