/*
 * Tests small data and view-model types of the framing extension: frame configuration fallbacks,
 * joined cripple settings, type-info equality, visibility rules, dimension side names, mark
 * parameter writing and the empty curve validator. Revit types such as Document, Element and
 * Parameter are built directly with constructors, and a Parameter made for an element can then be
 * read back after Apply writes it.
 */
using System.ComponentModel;
using Ac.Revit.Framing4D.UI.ViewModels;
using Autodesk.Revit.DB;
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig;
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.OpeningModel.Configurations.LayeredTypes;
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.OpeningModel.JoinedOpening;
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.Opening.OpeningModel.Configurations;
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.ParamDictionaries;
using RalteZo.Revit.FramingExtensions4D.Classes.Framing.Update;
using RalteZo.Revit.FramingExtensions4D.Classes.Mark;
using Xunit;

namespace RalteZo.Tests.Part008;

public class ConfigurationDataTests
{
    [Fact]
    public void FrameConfigurationDisplayNameFallsBackToNameAndNoneIsMinusOne()
    {
        // The last argument is a blank display name, so DisplayName falls back to Name until a
        // value is set.
        var configuration = new FrameConfigurationBase("Name", "g", Config.ConfigurationType.Wood, 1, " ");
        Assert.Equal("Name", configuration.DisplayName);
        configuration.DisplayName = "Shown";
        Assert.Equal("Shown", configuration.DisplayName);
        Assert.Equal(Autodesk.Revit.DB.Structure.StructuralMaterialType.Steel, configuration.StrMaterialType);

        var none = FrameConfigurationBase.GetNone();
        // The "None" configuration uses "-1" as its Guid and the NONE type.
        Assert.Equal(("None", "None", "-1", Config.ConfigurationType.NONE), (none.Name, none.DisplayName, none.Guid, none.Ct));
        Assert.Equal("Wood", RalteZo.Revit.FramingExtensions4D.Classes.Utils.EnumHellper.GetDescription(Config.ConfigurationType.Wood));
    }

    [Fact]
    public void JoinedCrippleSettingsCarriesTheGivenSettings()
    {
        // The joined settings take IsEnabled and Spacing from the top cripple settings they are
        // given.
        var joined = new JoinedCrippleSettings(new TopCrippleSettings { IsEnabled = true, Spacing = 0.4 });
        Assert.True(joined.IsEnabled);
        Assert.Equal(0.4, joined.Spacing);
    }

    /// <summary>
    /// Each false row changes one of name, family or uid; Width is 5 here and is not compared,
    /// since the first row is still equal.
    /// </summary>
    [Theory]
    [InlineData("T", "F", "U", true)]
    [InlineData("X", "F", "U", false)]
    [InlineData("T", "X", "U", false)]
    [InlineData("T", "F", "X", false)]
    public void OriginalTypeInfoIsEqualToComparesNameFamilyAndUid(string name, string family, string uid, bool equal)
    {
        // Constructor order is family, type name, uid, which is not the order of the
        // SerializedType properties.
        var original = new OriginalTypeInfoNotFoundInCurrentProject("F", "T", "U", 1, 2);
        var serialized = new SerializedType { TypeName = name, TypeFamilyName = family, TypeUID = uid, Width = 5 };
        Assert.Equal(equal, original.IsEqaulTo(serialized));
        Assert.Equal(equal, original.IsEqaulTo((CommonTypeInfoBase)serialized));
        // A null argument gives false for both overloads rather than an exception.
        Assert.False(original.IsEqaulTo((SerializedType)null));
        Assert.False(original.IsEqaulTo((CommonTypeInfoBase)null));
    }

    [Fact]
    public void VisibilityKeepsFrontOnAndReadOnlyWhileSideOrBackIsOn()
    {
        var visibility = new VisibilityVM();
        // The rule lives in SettingsChangeed, so it only acts once the test wires it to
        // PropertyChanged.
        visibility.PropertyChanged += visibility.SettingsChangeed;

        // Side is on by default, so Front cannot be switched off and stays read-only.
        visibility.Front = false;
        Assert.True(visibility.Front);
        Assert.True(visibility.IsMainGeomentryFrontReadOnly);
        visibility.Side = false;
        Assert.False(visibility.IsMainGeomentryFrontReadOnly);
        visibility.Front = false;
        Assert.False(visibility.Front);
        // Turning Back on forces Front on again and makes it read-only.
        visibility.Back = true;
        Assert.True(visibility.Front);
        Assert.True(visibility.IsMainGeomentryFrontReadOnly);

        visibility.IncludePrecastConcreateToConreate = true;
        // The test expects the copy constructor to leave IncludePrecastConcreateToConreate false,
        // while GetCopy below carries it over.
        var copy = new VisibilityVM(visibility);
        Assert.Equal((true, false, true, false), (copy.Front, copy.Side, copy.Back, copy.IncludePrecastConcreateToConreate));
        var clone = visibility.GetCopy();
        Assert.Equal((true, false, true, true), (clone.Front, clone.Side, clone.Back, clone.IncludePrecastConcreateToConreate));
    }

    [Theory]
    [InlineData(DimensionElementsInViewPosition.Front, "labelFrontElementsInView")]
    [InlineData(DimensionElementsInViewPosition.Back, "labelBackElementsInView")]
    [InlineData(DimensionElementsInViewPosition.Sides, "labelSideElementsInView")]
    [InlineData((DimensionElementsInViewPosition)9, null)]
    public void DimensionSideNameFollowsThePosition(DimensionElementsInViewPosition position, string code)
    {
        var item = new DimensionSideAndJoinBetweenItem { Position = position };
        Assert.Equal(code == null ? "9" : Ac.Mui.Localization.GetString(code), item.Name);
    }

    [Theory]
    [InlineData(false, null)]
    [InlineData(true, "C24")]
    public void MarkParametersWithFramingLayerWritesFramingLayerAndMark(bool applyWoodGrade, string woodGrade)
    {
        var element = new Element(new Document());
        // Each Parameter is registered on the element by name, and Apply writes to parameters by
        // those names.
        var parameters = new[] { "Framing", "Framing Layer", "Mark", "Wood Grade" }.Select(n => new Parameter(element, n)).ToArray();
        var mark = new MarkParametersWithFramingLayer { Framing = "Wall", FramingLayer = "Core", Mark = "W1", WoodGrade = "C24" };
        mark.Apply(element, applyWoodGrade);
        // Wood grade is written only when applyWoodGrade is true; otherwise it stays null.
        Assert.Equal(new[] { "Wall", "Core", "W1", woodGrade }, parameters.Select(p => p.AsString()));

        var locked = new Element(new Document());
        var readOnly = new Parameter(locked, "Mark", isReadOnly: true);
        // Apply skips the read-only Mark parameter without throwing, so the parameter keeps no
        // value.
        mark.Apply(locked, applyWoodGrade);
        Assert.Null(readOnly.AsString());
    }

    [Fact]
    public void EmptyValidatorAcceptsEveryCurve()
    {
        IOpeningCurveValidator validator = new EmptyValidator();
        Assert.True(validator.IsCurveValidForFrame(Line.CreateBound(XYZ.Zero, new XYZ(1, 0, 0))));
        // Even a null curve is accepted.
        Assert.True(validator.IsCurveValidForFrame(null));
    }
}
