/*
 * Runs its two delegates. Listeners hear of a change in enablement only when OnCanExecuteChanged
 * is called.
 */
using System.Windows.Input;

namespace RalteZo.Wpf.Extensions.Base;

/// <summary>A command that runs the delegates it is given.</summary>
public class RelayCommand(Action<object> execute, Func<object, bool> canExecute) : ICommand
{
    public event EventHandler? CanExecuteChanged;

    /// <summary>
    /// canExecute is called directly, with no fallback to true.
    /// </summary>
    public bool CanExecute(object parameter) => canExecute(parameter);

    public void Execute(object parameter) => execute(parameter);

    public void OnCanExecuteChanged() => CanExecuteChanged?.Invoke(this, EventArgs.Empty);
}
