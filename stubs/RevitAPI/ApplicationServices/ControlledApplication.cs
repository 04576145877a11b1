// Stand-in for Revit's API (not Revit): the application as an add-in sees it at startup; library paths live in memory.
namespace Autodesk.Revit.ApplicationServices;

public class ControlledApplication
{
    private Dictionary<string, string> _libraryPaths = new();

    public IDictionary<string, string> GetLibraryPaths() => new Dictionary<string, string>(_libraryPaths);

    public void SetLibraryPaths(IDictionary<string, string> paths) => _libraryPaths = new Dictionary<string, string>(paths);

    public ProductType Product { get; set; }
}
