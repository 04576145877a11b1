/*
 * Checks the smart-details helpers against a small in-memory Revit document: a category lookup
 * that returns the family types of chosen categories, reading a family's part type, the fitting
 * and tool-type predicates, and the category-to-built-in mapping behind them. A second test opens
 * the assembly's compiled WPF resource bundle and requires every listed settings-window dictionary
 * to be there as a .baml entry.
 */
using System.Resources;
using Autodesk.Revit.DB;
using RalteZo.ElementUtils;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.Controllers;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.Model;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.Model.Configurations;
using Xunit;

namespace RalteZo.Tests.Part008;

public class SmartDetailsTypesTests
{
    /// <summary>
    /// Builds a family type in the given category whose family has the given placement type; when a
    /// part type is given it is written as an int into the family's part-type parameter, where
    /// PartTypeUtils.GetPartType finds it later. The name is the placement followed by the part
    /// type, e.g. "OneLevelBased Elbow", or "WorkPlaneBased " with a trailing space when none is
    /// given.
    /// </summary>
    private static FamilySymbol Type(Document doc, BuiltInCategory category, FamilyPlacementType placement, PartType? partType = null)
    {
        var family = new Family(doc) { FamilyPlacementType = placement };
        if (partType != null)
            new Parameter(family, BuiltInParameter.FAMILY_CONTENT_PART_TYPE).Set((int)partType);
        return new FamilySymbol(doc) { Family = family, Category = Category.GetCategory(doc, category), Name = placement + " " + partType };
    }

    [Fact]
    public void ConverterHelpersOfferTheTypesOfTheCategory()
    {
        var doc = new Document();
        var workPlane = Type(doc, BuiltInCategory.OST_GenericModel, FamilyPlacementType.WorkPlaneBased);
        var elbow = Type(doc, BuiltInCategory.OST_DuctFitting, FamilyPlacementType.OneLevelBased, PartType.Elbow);
        // A plain element in Generic Models that is not a family type; both Generic Models lookups
        // below still return exactly one item, so it is not counted.
        new Element(doc) { Category = Category.GetCategory(doc, BuiltInCategory.OST_GenericModel) };

        // The mapped Generic Models categories give back only the work-plane type, wrapped in an
        // item that exposes the element, its Id and its Name.
        var types = SmartDetailsCacheController.GetNonFilteredElementsByCategory(doc, SelectCategory.GenericModels.ToBuiltinCategories(), true);
        Assert.Same(workPlane, Assert.Single(types).Elem);
        Assert.Equal((workPlane.Id, workPlane.Name), (types[0].Id, types[0].Name));
        // With the last argument false and the built-in category passed directly, the result is
        // still a single item.
        Assert.Single(SmartDetailsCacheController.GetNonFilteredElementsByCategory(doc, [BuiltInCategory.OST_GenericModel], false));
        // The elbow type is found through the Duct Fittings mapping, while Fabrication Ductwork
        // has no types in this document and gives an empty list.
        Assert.Same(elbow, Assert.Single(SmartDetailsCacheController.GetNonFilteredElementsByCategory(doc, SelectCategory.DuctFittings.ToBuiltinCategories(), true)).Elem);
        Assert.Empty(SmartDetailsCacheController.GetNonFilteredElementsByCategory(doc, SelectCategory.FabricationDuctwork.ToBuiltinCategories(), true));

        Assert.Equal(PartType.Elbow, PartTypeUtils.GetPartType(elbow));
        // A family with no part-type parameter set reads back as Undefined, which
        // IsValidFittingPartType rejects.
        Assert.Equal(PartType.Undefined, PartTypeUtils.GetPartType(workPlane));
        Assert.True(SmartDetailSupportedCategories.IsValidFittingPartType(PartType.Elbow));
        Assert.False(SmartDetailSupportedCategories.IsValidFittingPartType(PartType.Undefined));
        // Of these four categories only duct and pipe fittings count as fittings.
        Assert.Equal([false, true, true, false], new[] { SelectCategory.GenericModels, SelectCategory.DuctFittings, SelectCategory.PipeFittings, SelectCategory.FabricationDuctwork }.Select(c => c.IsFitting()));
        Assert.True(SmartDetailsToolType.SmartDetails.IsSmartDetails());
        Assert.False(SmartDetailsToolType.PointDetails.IsSmartDetails());
    }

    [Fact]
    public void EveryDictionaryOfTheSettingsWindowIsInTheAssembly()
    {
        var assembly = typeof(SelectCategory).Assembly;
        // "g.resources" is the bundle in which the WPF build stores compiled XAML, keyed by the
        // lowercase relative path with a .baml extension.
        using var reader = new ResourceReader(assembly.GetManifestResourceStream("RalteZo.Revit.FramingExtensions4D.g.resources"));
        var keys = reader.Cast<System.Collections.DictionaryEntry>().Select(e => (string)e.Key).ToList();
        string[] dictionaries =
        [
            "forms/dictionaries/combobox", "forms/dictionaries/headertemplates", "forms/smartassemblies/templates", "forms/smartassemblies/configtemplates",
            "forms/partconfiguration/view/tabtemplates", "classes/joins/customframingjoins/viewmodel/customjoinvmtabtemplates",
            "classes/roof/hipvalley/hipvalleyconfigvmtabtemplates", "forms/framingdimensioning/ui/resources/templateresources/tabtemplates",
            "classes/cnc/markingconfig/templates", "classes/mark/numberingsetup/view/numberingsetuptabtemplates",
            "trussrt/trussmembermark/view/trussmembermarktabtemplates"
        ];
        // Each dictionary path plus ".baml" must appear among the keys, so a renamed or dropped
        // XAML file fails here rather than when the window loads.
        Assert.All(dictionaries, d => Assert.Contains(d + ".baml", keys));
    }
}
