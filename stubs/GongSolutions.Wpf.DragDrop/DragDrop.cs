// Replacement for the GongSolutions.Wpf.DragDrop package (not served here): the called members only.
// A list that is both drag source and drop target reorders its items: the dragged item moves to the place of the one it is dropped on.
using System.Collections;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace GongSolutions.Wpf.DragDrop;

public static class DragDrop
{
    private const string Format = "GongSolutions.Wpf.DragDrop.Item";
    private static Point _start;

    public static void SetIsDragSource(UIElement element, bool value)
    {
        element.PreviewMouseLeftButtonDown -= OnMouseDown;
        element.PreviewMouseMove -= OnMouseMove;
        if (!value)
            return;
        element.PreviewMouseLeftButtonDown += OnMouseDown;
        element.PreviewMouseMove += OnMouseMove;
    }

    public static void SetIsDropTarget(UIElement element, bool value)
    {
        element.AllowDrop = value;
        element.Drop -= OnDrop;
        if (value)
            element.Drop += OnDrop;
    }

    private static void OnMouseDown(object sender, MouseButtonEventArgs e) => _start = e.GetPosition(null);

    private static void OnMouseMove(object sender, MouseEventArgs e)
    {
        var moved = e.GetPosition(null) - _start;
        if (e.LeftButton != MouseButtonState.Pressed
            || (Math.Abs(moved.X) < SystemParameters.MinimumHorizontalDragDistance && Math.Abs(moved.Y) < SystemParameters.MinimumVerticalDragDistance))
            return;
        if (sender is ItemsControl list && ItemAt(list, e.OriginalSource) is { } item)
            System.Windows.DragDrop.DoDragDrop(list, new DataObject(Format, item), DragDropEffects.Move);
    }

    private static void OnDrop(object sender, DragEventArgs e)
    {
        if (sender is not ItemsControl list || !e.Data.GetDataPresent(Format))
            return;
        var items = list.ItemsSource as IList ?? list.Items;
        var dragged = e.Data.GetData(Format);
        int from = items.IndexOf(dragged);
        int to = ItemAt(list, e.OriginalSource) is { } target ? items.IndexOf(target) : items.Count - 1;
        // A dragged item from another list is not found in this one, so from is -1 and the drop is
        // ignored. The GongSolutions library's default handler also moves items between lists.
        if (from < 0 || to < 0 || from == to)
            return;
        items.RemoveAt(from);
        items.Insert(to, dragged);
        e.Handled = true;
    }

    private static object? ItemAt(ItemsControl list, object source) =>
        source is DependencyObject element && list.ContainerFromElement(element) is { } container
            ? list.ItemContainerGenerator.ItemFromContainer(container)
            : null;
}
