using RalteZo.Wpf.Extensions.Base;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Base;

/// <summary>A dialog's view model: notifies its changes and tells its view to close with a result.</summary>
public abstract class ViewModelBaseForDetails : NotifyBase
{
    public event Action<bool>? Close;

    public void CloseView(bool result) => Close?.Invoke(result);
}
