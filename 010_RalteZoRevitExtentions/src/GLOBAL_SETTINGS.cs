using RalteZo.CommonControls.UI;

namespace RalteZo.Revit.Extentions;

/// <summary>Settings shared by the whole suite for the life of the process.</summary>
public static class GLOBAL_SETTINGS
{
    public static bool IS_METAL;
    public static bool OPEN_ALL_TREE;
    public static UserProficiencyLevel UserProficiencySmartDimensions;
}
