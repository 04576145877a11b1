using Autodesk.Revit.DB;

namespace RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.Model;

/// <summary>How a detail family is placed: along a line or at a point.</summary>
public enum DetailPlacementType
{
    Undefined,
    LineBased,
    PointBased
}

public static class SmartDetailSupportedCategories
{
    private static readonly PartType[] FittingPartTypes = [PartType.Elbow, PartType.Tee, PartType.Cross, PartType.Transition, PartType.Union, PartType.Cap];

    /// <summary>A fitting can carry a detail when its family is one of the plain fitting shapes.</summary>
    public static bool IsValidFittingPartType(PartType partType) => FittingPartTypes.Contains(partType);
}
