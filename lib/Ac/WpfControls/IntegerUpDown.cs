/*
 * Builds an integer spin box in code. A text box bound to Value spans both rows of the left
 * column. Two repeat buttons, stacked in an auto-width right column, step Value by one.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using Binding = System.Windows.Data.Binding;
using TextBox = System.Windows.Controls.TextBox;

namespace Ac.WpfControls;

// An integer box with up and down buttons; Value binds two-way.
public class IntegerUpDown : ContentControl
{
    /// <summary>
    /// Value starts at 0 and binds two-way by default, so a binding on Value writes changes back to
    /// its source without setting Mode.
    /// </summary>
    public static readonly DependencyProperty ValueProperty = DependencyProperty.Register(nameof(Value), typeof(int),
        typeof(IntegerUpDown), new FrameworkPropertyMetadata(0, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault));

    public int Value
    {
        get => (int)GetValue(ValueProperty);
        set => SetValue(ValueProperty, value);
    }

    public IntegerUpDown()
    {
        var text = new TextBox { VerticalContentAlignment = VerticalAlignment.Center };
        // The binding's source is the control itself, so text converted back to int updates Value.
        // Text that is not an integer fails conversion and leaves Value as it was.
        text.SetBinding(TextBox.TextProperty, new Binding(nameof(Value)) { Source = this });
        var up = new RepeatButton { Content = "▲", FontSize = 7 };
        var down = new RepeatButton { Content = "▼", FontSize = 7 };
        // A RepeatButton keeps raising Click while held. There is no minimum or maximum, so each
        // click simply adds or subtracts one.
        up.Click += (_, _) => Value++;
        down.Click += (_, _) => Value--;

        var grid = new Grid();
        grid.ColumnDefinitions.Add(new ColumnDefinition());
        grid.ColumnDefinitions.Add(new ColumnDefinition { Width = GridLength.Auto });
        grid.RowDefinitions.Add(new RowDefinition());
        grid.RowDefinitions.Add(new RowDefinition());
        Grid.SetRowSpan(text, 2);
        Grid.SetColumn(up, 1);
        Grid.SetColumn(down, 1);
        Grid.SetRow(down, 1);
        grid.Children.Add(text);
        grid.Children.Add(up);
        grid.Children.Add(down);
        Content = grid;
    }
}
