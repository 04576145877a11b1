// Stand-in for Revit's API (not Revit): a loaded family and how its instances are placed.
namespace Autodesk.Revit.DB;

public class Family(Document document) : Element(document)
{
    public FamilyPlacementType FamilyPlacementType { get; set; } = FamilyPlacementType.OneLevelBased;
}

public enum FamilyPlacementType
{
    OneLevelBased,
    WorkPlaneBased,
    CurveBased
}
