/*
 * Tests the smart assemblies settings tree. SmartAssembliesTreeWindowVM builds four nodes from a
 * SmartAssembliesSettingsVM, and each tab provider picks a picture whose name suffix encodes the
 * chosen settings. The tree test changes settings after the view model is built and expects the
 * pictures to follow. The theories call RefreshTabImages on a single provider to check each suffix
 * rule.
 */
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.ParamDictionaries;
using RalteZo.Revit.FramingExtensions4D.Forms;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartAssemblies;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartAssemblies.DimensioningConfig;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartAssemblies.Priority;
using RalteZo.CommonControls.UI.TreeConfiguration.Classes;
using Xunit;

namespace RalteZo.Tests.Part008;

public class SmartAssembliesTreeTests
{
    /// <summary>
    /// Some providers use absolute pack URIs (Pack), others the relative path in Tabs.
    /// </summary>
    private const string Pack = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\";
    private const string Tabs = "..\\Resources\\Images\\SM\\Tabs\\";

    /// <summary>
    /// Single throws when a type is missing or appears twice, so each lookup also checks that the
    /// provider is unique across all nodes.
    /// </summary>
    private static T Tab<T>(SmartAssembliesTreeWindowVM vm) where T : TreeViewTabProviderBase =>
        vm.TreeNodes.SelectMany(n => n.TabsProvider).OfType<T>().Single();

    [Fact]
    public void TreeHasFourNodesAndFollowsEveryTrackedChange()
    {
        var sas = new SmartAssembliesSettingsVM();
        var vm = new SmartAssembliesTreeWindowVM(sas);

        // The last two nodes share the tag "DimPriority".
        Assert.Equal(["Main Element Geometry", "Smart Dimensions", "Dimensioning Priority & Notes", "Note Positioning"], vm.TreeNodes.Select(n => n.Name));
        Assert.Equal(["MainElementGeometry", "SmartDimensions", "DimPriority", "DimPriority"], vm.TreeNodes.Select(n => n.TAG));
        Assert.Equal(["MainGeometry", "SmartDimensions", "DimensioningPriority", "NotePositioning"],
            vm.TreeNodes.Select(n => n.ImageResourceName.Replace(Pack + "Tree\\", "").Replace(".png", "")));
        Assert.Equal([6, 1, 1, 1], vm.TreeNodes.Select(n => n.TabsProvider.Count));

        Assert.Equal(Tabs + "CommonDimensioning.png", Tab<CommonDimensioningInViewTabProvider>(vm).TabInnerImage);
        Assert.Equal(Tabs + "DimensioningRulesTL.png", Tab<DimensioningRulesTabProvider>(vm).TabInnerImage);
        Assert.Equal(Tabs + "OpeningsTLDC.png", Tab<OpeningsTabProvider>(vm).TabInnerImage);
        Assert.Equal(Tabs + "NotePositioning.png", Tab<NotePositioningTabProvider>(vm).TabInnerImage);
        Assert.Equal(Pack + "TabSide\\DimensionPrioritySide.png", Tab<DimensionPriorityTabProvider>(vm).TabOutterImage);
        Assert.Equal(Pack + "Tabs\\SmartDimensionsBottom.png", Tab<SmartDimensioningTabProvider>(vm).TabInnerImage);

        // The NoRule rule gives the "NS" suffix.
        sas.PositioningRule = DimensionPositioningRules.NoRule;
        Assert.Equal(Tabs + "StandartCutsNS.png", Tab<StandartCutsTabProvider>(vm).TabInnerImage);
        // Turning on dimensions for the Back face adds "B".
        sas.MainElementPriorities.Priorities.First(p => p.Position == DimensionElementsInViewPosition.Back).CreateDimensions = true;
        Assert.Equal(Tabs + "CommonDimensioningB.png", Tab<CommonDimensioningInViewTabProvider>(vm).TabInnerImage);
        sas.MainElementSplitOnEquality.SplitDimensionsOnEquality = true;
        Assert.Equal(Tabs + "JointDimensionsJ.png", Tab<MeSlitOnEqualityTabProvider>(vm).TabInnerImage);
        // Selecting Rebar gives the "RB" side picture.
        sas.DimesnionPrioritys.Priority.First(p => p.Item == DimensionableItemType.Rebar).IsSelected = true;
        Assert.Equal(Pack + "TabSide\\DimensionPrioritySideRB.png", Tab<DimensionPriorityTabProvider>(vm).TabOutterImage);
        sas.DimesnionPrioritys.NotePositioningSettings.JoinDimensionCorners = true;
        Assert.Equal(Tabs + "NotePositioningC.png", Tab<NotePositioningTabProvider>(vm).TabInnerImage);

        var late = new DimensionPriorityItem { Item = DimensionableItemType.Openings };
        // The test expects the picture to stay "RB" after an Openings item is inserted at index 0
        // and then selected.
        sas.DimesnionPrioritys.Priority.Insert(0, late);
        late.IsSelected = true;
        Assert.Equal(Pack + "TabSide\\DimensionPrioritySideRB.png", Tab<DimensionPriorityTabProvider>(vm).TabOutterImage);
    }

    /// <summary>
    /// Faces with CreateDimensions add F, S and B in that order (front and back give "FB"); none
    /// gives no suffix.
    /// </summary>
    [Theory]
    [InlineData(false, false, false, "CommonDimensioning")]
    [InlineData(true, false, true, "CommonDimensioningFB")]
    [InlineData(true, true, true, "CommonDimensioningFSB")]
    [InlineData(false, true, false, "CommonDimensioningS")]
    public void CommonDimensioningNamesThePrioritizedFaces(bool front, bool side, bool back, string expected)
    {
        var sas = new SmartAssembliesSettingsVM();
        foreach (var p in sas.MainElementPriorities.Priorities)
            p.CreateDimensions = p.Position switch { DimensionElementsInViewPosition.Front => front, DimensionElementsInViewPosition.Back => back, _ => side };
        var tab = new CommonDimensioningInViewTabProvider();
        tab.RefreshTabImages(sas);
        Assert.Equal(Tabs + expected + ".png", tab.TabInnerImage);
    }

    /// <summary>
    /// Rule gives "TL", "NS" or "" for an unknown value. "J" marks a join and "ALL" marks joining
    /// standard with non-standard cuts. Openings add "DO" for sizes 6 and 4.5 and "DC" for 4 and 0.
    /// </summary>
    [Theory]
    [InlineData(DimensionPositioningRules.TopLeft, false, false, false, 6, "TL", "TL", "TL", "TLDO")]
    [InlineData(DimensionPositioningRules.NoRule, true, true, true, 4, "NS", "NSJ", "NSJALL", "NSJDC")]
    [InlineData(DimensionPositioningRules.TopLeft, true, true, false, 4.5, "TL", "TLJ", "TLJ", "TLJDO")]
    [InlineData((DimensionPositioningRules)7, false, false, true, 0, "", "", "JALL", "DC")]
    public void CutsAndOpeningsFollowRuleJoinsAndSize(DimensionPositioningRules rule, bool joinAll, bool join, bool joinStandardAndNon,
        double openingSize, string rules, string nonStandard, string standard, string openings)
    {
        var sas = new SmartAssembliesSettingsVM
        {
            PositioningRule = rule, JoinNonStandartCuts = joinAll, JoinStandartCuts = join, JoinOpeningsInOneLine = joinAll,
            JoinStandartAndNonStandartCuts = joinStandardAndNon, CutIsOpeningIfBiggerThen = openingSize
        };
        var vm = new SmartAssembliesTreeWindowVM(sas);
        Assert.Equal(Tabs + "DimensioningRules" + rules + ".png", Tab<DimensioningRulesTabProvider>(vm).TabInnerImage);
        Assert.Equal(Tabs + "NonStandartCuts" + nonStandard + ".png", Tab<NonStandartCutsTabProvider>(vm).TabInnerImage);
        Assert.Equal(Tabs + "StandartCuts" + standard + ".png", Tab<StandartCutsTabProvider>(vm).TabInnerImage);
        Assert.Equal(Tabs + "Openings" + openings + ".png", Tab<OpeningsTabProvider>(vm).TabInnerImage);
        // Splitting on equality is off in every row, so this picture has no suffix.
        Assert.Equal(Tabs + "JointDimensions.png", Tab<MeSlitOnEqualityTabProvider>(vm).TabInnerImage);
    }

    /// <summary>
    /// Rebar alone gives "RB", yet with hosted steel elements also selected the suffix is "HE":
    /// only the first selected item in list order counts. Selecting none gives no suffix.
    /// </summary>
    [Theory]
    [InlineData(new[] { DimensionableItemType.Rebar, DimensionableItemType.HostedSteelElements }, "HE")]
    [InlineData(new[] { DimensionableItemType.CutOpeningNonStandart }, "NC")]
    [InlineData(new[] { DimensionableItemType.HostedMasses }, "WS")]
    [InlineData(new DimensionableItemType[0], "")]
    public void DimensionPrioritySideFollowsFirstSelected(DimensionableItemType[] selected, string suffix)
    {
        var sas = new SmartAssembliesSettingsVM();
        sas.DimesnionPrioritys.Priority.ForEach(p => p.IsSelected = selected.Contains(p.Item));
        var tab = new DimensionPriorityTabProvider();
        tab.RefreshTabImages(sas);
        Assert.Equal(Pack + "TabSide\\DimensionPrioritySide" + suffix + ".png", tab.TabOutterImage);
        // The inner picture does not depend on the selection.
        Assert.Equal(Pack + "Tabs\\DimensioningPriority.png", tab.TabInnerImage);
    }

    /// <summary>
    /// When PutNoteUnderlines is on, the sides add T, B, L, R in that order and corners add "C";
    /// when it is off, only "C" can appear.
    /// </summary>
    [Theory]
    [InlineData(true, true, false, "NotePositioningTRC")]
    [InlineData(true, false, true, "NotePositioningTBLR")]
    [InlineData(false, true, true, "NotePositioningC")]
    public void NotePositioningAddsUnderlinesOnlyWhenPut(bool put, bool corners, bool all, string expected)
    {
        var sas = new SmartAssembliesSettingsVM();
        var notes = sas.DimesnionPrioritys.NotePositioningSettings;
        notes.PutNoteUnderlines = put;
        // Top and right are on in every row, so "all" decides between "TR" and "TBLR".
        notes.NoteUnderlineTop = notes.NoteUnderlineRight = true;
        notes.NoteUnderlineBottom = notes.NoteUnderlineLeft = all;
        notes.JoinDimensionCorners = corners;
        var tab = new NotePositioningTabProvider();
        tab.RefreshTabImages(sas);
        Assert.Equal(Tabs + expected + ".png", tab.TabInnerImage);
    }
}
