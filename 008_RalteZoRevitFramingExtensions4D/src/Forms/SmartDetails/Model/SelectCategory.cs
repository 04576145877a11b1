/*
 * Smart detail categories and their mapping to Revit built-in categories, each choice giving a
 * list of one category.
 */
using Autodesk.Revit.DB;

namespace RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.Model;

/// <summary>The categories whose types a smart detail can place.</summary>
public enum SelectCategory
{
    GenericModels,
    DuctFittings,
    PipeFittings,
    FabricationDuctwork
}

public static class SelectCategoryExtensions
{
    /// <summary>
    /// The discard arm covers GenericModels and any out-of-range value cast to the enum, both
    /// giving generic models.
    /// </summary>
    public static List<BuiltInCategory> ToBuiltinCategories(this SelectCategory category) => category switch
    {
        SelectCategory.DuctFittings => [BuiltInCategory.OST_DuctFitting],
        SelectCategory.PipeFittings => [BuiltInCategory.OST_PipeFitting],
        SelectCategory.FabricationDuctwork => [BuiltInCategory.OST_FabricationDuctwork],
        _ => [BuiltInCategory.OST_GenericModel]
    };

    /// <summary>
    /// Only duct and pipe fittings count as fittings; fabrication ductwork does not.
    /// </summary>
    public static bool IsFitting(this SelectCategory category) => category is SelectCategory.DuctFittings or SelectCategory.PipeFittings;
}
