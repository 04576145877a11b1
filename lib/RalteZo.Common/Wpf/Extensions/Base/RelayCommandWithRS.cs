using System.Windows.Input;

namespace RalteZo.Wpf.Extensions.Base;

/// <summary>A command that runs the delegates it is given and asks again whether it can run when WPF re-queries commands.</summary>
public class RelayCommandWithRS(Action<object> execute, Predicate<object> canExecute = null) : ICommand
{
    public event EventHandler CanExecuteChanged
    {
        add => CommandManager.RequerySuggested += value;
        remove => CommandManager.RequerySuggested -= value;
    }

    public bool CanExecute(object parameter) => canExecute?.Invoke(parameter) ?? true;

    public void Execute(object parameter) => execute(parameter);
}
