// Stand-in for Revit's API (not Revit): an ordered set of references.
namespace Autodesk.Revit.DB;

public class ReferenceArray
{
    internal List<Reference> Items { get; } = [];

    public void Append(Reference reference) => Items.Add(reference);
}
