// Stand-in for Revit's API (not Revit): the built-in parameters that the project reads; an element's are looked up by id.
namespace Autodesk.Revit.DB;

public enum BuiltInParameter
{
    FAMILY_CONTENT_PART_TYPE
}

public partial class Element
{
    public Parameter get_Parameter(BuiltInParameter parameterId) => LookupParameter(parameterId.ToString());
}
