// Stand-in for Revit's API (not Revit): the built-in categories that the project names.
namespace Autodesk.Revit.DB;

public enum BuiltInCategory
{
    OST_GenericModel,
    OST_DuctFitting,
    OST_PipeFitting,
    OST_FabricationDuctwork
}
