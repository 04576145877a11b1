// Stand-in for Revit's API (not Revit): an element's parameters, looked up by name.
namespace Autodesk.Revit.DB;

public partial class Element
{
    internal readonly List<Parameter> ParameterList = new();

    public Parameter LookupParameter(string name) => ParameterList.FirstOrDefault(p => p.Definition.Name == name);
}
