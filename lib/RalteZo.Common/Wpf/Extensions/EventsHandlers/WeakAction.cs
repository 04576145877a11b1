/*
 * Keeps a delegate without keeping its target alive. A static delegate is held as is. An instance
 * delegate is held as a method plus a weak reference, and calling it after collection returns a
 * fallback value.
 */
using System.Reflection;

namespace RalteZo.Wpf.Extensions.EventsHandlers.WeakAction;

/// <summary>A delegate that holds its target weakly: once the target is collected, calling it does nothing.</summary>
public abstract class WeakDelegate
{
    private readonly Delegate _static;
    private readonly MethodInfo _method;
    private readonly WeakReference _target;

    protected WeakDelegate(Delegate action)
    {
        // A delegate with no target object is held strongly, since there is nothing to release.
        if (action.Target == null)
            _static = action;
        else
        {
            _method = action.Method;
            _target = new WeakReference(action.Target);
        }
    }

    protected object Invoke(object[] args, object whenDead)
    {
        if (_static != null)
            return _static.DynamicInvoke(args);
        // Reading the target into a local keeps it alive between the null check and the call.
        var target = _target.Target;
        return target == null ? whenDead : _method.Invoke(target, args);
    }
}

public class WeakAction<T>(Action<T> action) : WeakDelegate(action)
{
    public void Execute(T parameter) => Invoke([parameter], null);
}

public class WeakFunc<T>(Func<T> func) : WeakDelegate(func)
{
    /// <summary>
    /// For WeakFunc&lt;bool&gt;, a collected target gives false.
    /// </summary>
    public T Execute() => (T)Invoke([], default(T));
}
