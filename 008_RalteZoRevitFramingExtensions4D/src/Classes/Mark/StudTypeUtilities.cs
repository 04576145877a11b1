using Autodesk.Revit.DB.Structure;
using RalteZo.Revit.FramingExtensions4D.Classes.Utils;
using static RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.Config;

namespace RalteZo.Revit.FramingExtensions4D.Classes.Mark;

public static class StudTypeUtilities
{
    /// <summary>The stud type's localized name; the configuration, material and tab do not change it.</summary>
    public static string GetEnumName(StudType studType, ConfigurationType configurationType, StructuralMaterialType materialType, string tabTag)
        => FramingLocalizationUtils.GetString("enumStudType" + studType, "");
}
