/*
 * Gives a settings tab add and remove commands. Each command calls its weak action with this tab
 * as the argument. A command is enabled only while its action is non-null and its optional weak
 * predicate returns true.
 */
using System.Windows.Input;
using RalteZo.Wpf.Extensions.Base;
using RalteZo.Wpf.Extensions.EventsHandlers.WeakAction;

namespace RalteZo.CommonControls.UI.TreeConfiguration.Classes;

/// <summary>A tab that offers to add another tab like it and to remove itself, through the actions its owner gives.</summary>
public class TreeViewTabProviderWithAddRemove : TreeViewTabProviderBase
{
    /// <summary>
    /// With no predicates, both commands are enabled whenever their action was given.
    /// </summary>
    public TreeViewTabProviderWithAddRemove(WeakAction<TreeViewTabProviderWithAddRemove> addTabAction, WeakAction<TreeViewTabProviderWithAddRemove> removeTabAction)
        : this(addTabAction, removeTabAction, null, null)
    {
    }

    public TreeViewTabProviderWithAddRemove(WeakAction<TreeViewTabProviderWithAddRemove> addTabAction, WeakAction<TreeViewTabProviderWithAddRemove> removeTabAction, WeakFunc<bool> canAddTab, WeakFunc<bool> canRemoveTab)
    {
        AddTabCommand = Command(addTabAction, canAddTab);
        RemoveTabCommand = Command(removeTabAction, canRemoveTab);
    }

    public ICommand AddTabCommand { get; }
    public ICommand RemoveTabCommand { get; }

    /// <summary>
    /// A predicate whose target was collected returns false and disables the command. An action
    /// whose target was collected does nothing, yet its command stays enabled. Enablement is
    /// re-checked when CommandManager re-queries.
    /// </summary>
    private ICommand Command(WeakAction<TreeViewTabProviderWithAddRemove> action, WeakFunc<bool> allowed) =>
        new RelayCommandWithRS(_ => action?.Execute(this), _ => action != null && (allowed?.Execute() ?? true));
}
