using Autodesk.Revit.DB;

namespace RalteZo.ElementUtils;

public static class PartTypeUtils
{
    /// <summary>The part type that the type's family declares (Undefined when it declares none).</summary>
    public static PartType GetPartType(FamilySymbol familySymbol) =>
        (PartType)(familySymbol.Family?.get_Parameter(BuiltInParameter.FAMILY_CONTENT_PART_TYPE)?.AsInteger() ?? (int)PartType.Undefined);
}
