/*
 * Process-wide mutable state for the running framing tool, with helpers that read it; it starts as
 * a wood frame.
 */
using Autodesk.Revit.DB.Structure;

namespace RalteZo.Revit.FramingExtensions4D;

public enum FramingHostType { Frame, Floor, Roof }

/// <summary>What the running framing tool works on: the host kind and the structural material.</summary>
public static class GLOBAL_STATE
{
    public static FramingHostType FRAME_HOST_TYPE = FramingHostType.Frame;
    public static StructuralMaterialType MATERIAL_TYPE = StructuralMaterialType.Wood;

    /// <summary>
    /// Frame gives "Wall", as does any value outside the named cases.
    /// </summary>
    public static string GetFrameHostString() => FRAME_HOST_TYPE switch
    {
        FramingHostType.Floor => "Floor",
        FramingHostType.Roof => "Roof",
        _ => "Wall"
    };

    public static bool IsRoof() => FRAME_HOST_TYPE == FramingHostType.Roof;
    public static bool IsSteelTool() => MATERIAL_TYPE == StructuralMaterialType.Steel;
    public static bool IsConcreteTool() => MATERIAL_TYPE == StructuralMaterialType.Concrete;
}
