// Stand-in for Revit's API (not Revit): what an add-in application implements, and what its calls return.
namespace Autodesk.Revit.UI;

public interface IExternalApplication
{
    Result OnStartup(UIControlledApplication application);

    Result OnShutdown(UIControlledApplication application);
}

public enum Result
{
    Succeeded = 0,
}
