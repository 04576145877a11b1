// Stand-in for Revit's API (not Revit): where an element is placed.
namespace Autodesk.Revit.DB;

public abstract class Location;
