// Stand-in for Revit's API (not Revit): what an add-in application implements, and what its calls return.
namespace Autodesk.Revit.UI;

public interface IExternalApplication
{
    Result OnStartup(UIControlledApplication application);

    Result OnShutdown(UIControlledApplication application);
}

public enum Result
{
    Failed = -1,
    Succeeded = 0,
    Cancelled = 1,
}
