/*
 * Tests TreeNodesInfoVM, which gives each settings-tree node a caption, tree image, preview image
 * name and visibility depending on frame host, material and configuration kind, copies these onto
 * tabs, picks preview images by tag and stud type, and names tabs. Instances come from
 * constructors or static factories selected by a short string, and nodes are read by property name
 * through reflection. Results also depend on the static GLOBAL_STATE and GLOBAL_SETTINGS, which
 * several tests change before building and which Dispose resets after each test.
 */
using Autodesk.Revit.DB.Structure;
using RalteZo.Revit.Extentions;
using RalteZo.Revit.FramingExtensions4D;
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses;
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig;
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.ViewModel;
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.ViewModel.Noggings;
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.ViewModel.Openings;
using RalteZo.Revit.FramingExtensions4D.Classes.Mark;
using RalteZo.Revit.FramingExtensions4D.Forms;
using RalteZo.Revit.FramingExtensions4D.Forms.RP;
using RalteZo.Wpf.Extensions.ObservableCollections;
using Xunit;
using static RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.Config;

namespace RalteZo.Tests.Part008;

// GLOBAL_STATE and GLOBAL_SETTINGS are static: tests that change them share one collection and put them back.
[Collection("GLOBAL_STATE")]
public class TreeNodesInfoVMTests : IDisposable
{
    /// <summary>
    /// Expected captions are built from the localized text of a code, so the assertions hold
    /// whatever that text is.
    /// </summary>
    private static string L(string code) => Ac.Mui.Localization.GetString(code);

    /// <summary>
    /// xUnit disposes the test class after every test, so each test starts from Frame host, Wood
    /// material and a closed tree whatever the previous one set.
    /// </summary>
    public void Dispose()
    {
        GLOBAL_STATE.FRAME_HOST_TYPE = FramingHostType.Frame;
        GLOBAL_STATE.MATERIAL_TYPE = StructuralMaterialType.Wood;
        GLOBAL_SETTINGS.OPEN_ALL_TREE = false;
    }

    /// <summary>
    /// Maps a config name to a view model: constructors for wall, floor, roof and steel wall,
    /// static factories for the log, nailer, siding, vertical-siding and batten variants. An
    /// unknown name throws ArgumentException, so a mistyped InlineData row fails at once.
    /// </summary>
    private static TreeNodesInfoVM Build(string config) => config switch
    {
        "wall" => new TreeNodesInfoVM(FrameHostType.WallFrame),
        "floor" => new TreeNodesInfoVM(FrameHostType.FloorFrame),
        "roof" => new TreeNodesInfoVM(FrameHostType.RoofFrame),
        "steel" => new TreeNodesInfoVM(FrameHostType.WallFrame, StructuralMaterialType.Steel),
        "log" => TreeNodesInfoVM.GetLogInfo(FrameHostType.WallFrame),
        "nailer" => TreeNodesInfoVM.GetNailerInfo(FrameHostType.WallFrame, ConfigurationType.Wood),
        "siding" => TreeNodesInfoVM.GetSidingInfo(FrameHostType.WallFrame),
        "floorSiding" => TreeNodesInfoVM.GetSidingInfo(FrameHostType.FloorFrame),
        "verticalSiding" => TreeNodesInfoVM.GetVerticalSidingInfo(FrameHostType.WallFrame),
        "batten" => TreeNodesInfoVM.GetBattenInfo(FrameHostType.WallFrame),
        "roofBatten" => TreeNodesInfoVM.GetBattenInfo(FrameHostType.RoofFrame),
        _ => throw new ArgumentException(config)
    };

    /// <summary>
    /// GetProperty returns null for a name that is not a property, so a wrong node name ends in a
    /// NullReferenceException.
    /// </summary>
    private static TreeNodeInfoVM Node(TreeNodesInfoVM info, string node) => (TreeNodeInfoVM)typeof(TreeNodesInfoVM).GetProperty(node).GetValue(info);

    // kind: caption ("=code" is the code's text), image (the path after Tree\), preview, visible.
    [Theory]
    [InlineData("wall", "WallFraming", "caption", "Wall ", "globalCaptionFraming")]
    [InlineData("wall", "FConnection", "caption", "", "globalCaptionFConnection")]
    [InlineData("wall", "Nogging2", "preview", "Bridging", null)]
    [InlineData("wall", "Nogging", "image", "Noging.png", null)]
    [InlineData("floor", "CommonSettings", "preview", "FloorWallFrame", null)]
    [InlineData("floor", "WallFraming", "preview", "FloorOpeningFrame", null)]
    [InlineData("floor", "Nogging", "image", "FloorFrame\\Noging.png", null)]
    [InlineData("floor", "Nogging2", "image", "FloorFrame\\ContinuousNoging.png", null)]
    [InlineData("floor", "Ridge", "caption", "", "globalCaptionRidgeStudFloor")]
    [InlineData("floor", "CutOpenings", "caption", "", "tabHorizontalServiceHolesFloor")]
    [InlineData("floor", "DoorFraming", "visible", "False", null)]
    [InlineData("roof", "CommonSettings", "preview", "RoofWallFrame", null)]
    [InlineData("roof", "Brace", "image", "RoofFrame\\Bracing.png", null)]
    [InlineData("roof", "Nogging", "image", "RoofFrame\\Noging.png", null)]
    [InlineData("roof", "LConnection", "visible", "False", null)]
    [InlineData("steel", "Nogging", "image", "Bridging.png", null)]
    [InlineData("steel", "Nogging", "preview", "Bridging", null)]
    [InlineData("log", "CommonSettings", "image", "Log\\Common_Settings.png", null)]
    [InlineData("log", "DoorFraming", "preview", "LogWallFraming_Bottom_Plate_Cut", null)]
    [InlineData("log", "Nogging", "caption", "Wood Log", null)]
    [InlineData("log", "Ridge", "visible", "False", null)]
    [InlineData("nailer", "CommonSettings", "preview", "NailerWallFrame", null)]
    [InlineData("nailer", "TConnection", "visible", "True", null)]
    [InlineData("nailer", "CutOpenings", "visible", "False", null)]
    [InlineData("siding", "CommonSettings", "preview", "SidingWallFrame", null)]
    [InlineData("siding", "Nogging2", "preview", "NoggingNotAlternating", null)]
    [InlineData("siding", "VerticalNogging", "caption", "", "globalCaptionVerticalSiding")]
    [InlineData("floorSiding", "Nogging2", "caption", "Flooring", null)]
    [InlineData("floorSiding", "VerticalNogging", "caption", "", "glocalCaptionLongitudinalFlooring")]
    [InlineData("floorSiding", "LConnection", "visible", "False", null)]
    [InlineData("verticalSiding", "CommonSettings", "image", "VerticalSiding\\VerticalNoging.png", null)]
    [InlineData("verticalSiding", "DoorFraming", "preview", "VerticalSidingWallFraming_Bottom_Plate_Cut", null)]
    [InlineData("batten", "CommonSettings", "preview", "HorizontalNailerWallFrame", null)]
    [InlineData("batten", "Nogging", "caption", "", "globalCaptionHorizontalNailer")]
    [InlineData("batten", "Nogging", "image", "HorizontalNailer\\Noging.png", null)]
    [InlineData("roofBatten", "Nogging", "caption", "Batten", null)]
    [InlineData("roofBatten", "LConnection", "preview", "BattenFreeEnd", null)]
    [InlineData("roofBatten", "Nogging2", "visible", "False", null)]
    public void NodesGetTheirCaptionsImagesPreviewsAndVisibility(string config, string node, string kind, string expected, string code)
    {
        // Example: "wall", "WallFraming", "caption" expects "Wall " followed by the localized text
        // of globalCaptionFraming.
        var info = Node(Build(config), node);
        // Any kind other than caption, image or preview is treated as "visible" and compared as
        // "True" or "False".
        var actual = kind switch
        {
            "caption" => info.DisplayName,
            "image" => info.ResourceImage,
            "preview" => info.PreviewResourceImage,
            _ => info.IsVisible.ToString()
        };
        // Images are compared by ending only, since the node's path carries more before
        // "Images\Tree\".
        if (kind == "image")
            Assert.EndsWith("Images\\Tree\\" + expected, actual);
        else
            Assert.Equal(expected + (code == null ? "" : L(code)), actual);
    }

    /// <summary>
    /// The parameterless constructor follows GLOBAL_STATE.FRAME_HOST_TYPE: a floor host prefixes
    /// "Floor " to the framing caption, while a roof host uses a different code altogether.
    /// </summary>
    [Fact]
    public void WallFramingCaptionFollowsTheFrameHost()
    {
        GLOBAL_STATE.FRAME_HOST_TYPE = FramingHostType.Floor;
        Assert.Equal("Floor " + L("globalCaptionFraming"), new TreeNodesInfoVM().WallFraming.DisplayName);
        GLOBAL_STATE.FRAME_HOST_TYPE = FramingHostType.Roof;
        Assert.Equal(L("globalCaptionStudTopBottomPlateTreeNodeTextRoof"), new TreeNodesInfoVM().WallFraming.DisplayName);
    }

    /// <summary>
    /// With concrete material, the Ridge and Brace nodes of siding and the Nogging nodes of floor
    /// siding and nailer are hidden, and OPEN_ALL_TREE shows them again; the rows assert visibility
    /// equals the flag.
    /// </summary>
    [Theory]
    [InlineData(false, false)]
    [InlineData(true, true)]
    public void ConcreteToolHidesRidgeBraceAndNoggingUnlessAllTreeIsOpen(bool openAll, bool visible)
    {
        GLOBAL_STATE.MATERIAL_TYPE = StructuralMaterialType.Concrete;
        GLOBAL_SETTINGS.OPEN_ALL_TREE = openAll;
        var siding = Build("siding");
        Assert.Equal(visible, siding.Ridge.IsVisible);
        Assert.Equal(visible, siding.Brace.IsVisible);
        Assert.Equal(visible, Build("floorSiding").Nogging.IsVisible);
        Assert.Equal(visible, Build("nailer").Nogging.IsVisible);
    }

    /// <summary>
    /// SetTo finds the node for each tab by TAG: "Bridging2" matches Nogging2 and "VerHoleElements"
    /// matches VertHolesElements, while "Other" matches nothing and keeps its "old" texts and
    /// visibility.
    /// </summary>
    [Theory]
    [InlineData(false)]
    [InlineData(true)]
    public void SetToCopiesNodesOntoTabsByTag(bool openAll)
    {
        GLOBAL_SETTINGS.OPEN_ALL_TREE = openAll;
        var info = Build("floor");
        var tabs = new ObservableCollectionEx<NameIRuleParameterProviderExtended>();
        foreach (var tag in new[] { "DoorFraming", "Bridging2", "VerHoleElements", "Other" })
            tabs.Add(new NameIRuleParameterProviderExtended { TAG = tag, Name = "old", ImageResourceName = "old" });

        info.SetTo(tabs);

        Assert.Equal(info.DoorFraming.DisplayName, tabs[0].Name);
        Assert.Equal(info.DoorFraming.ResourceImage, tabs[0].ImageResourceName);
        // DoorFraming is hidden in a floor build, so this tab is visible only when the whole tree
        // is open.
        Assert.Equal(openAll, tabs[0].IsVisible);
        Assert.Equal(info.Nogging2.ResourceImage, tabs[1].ImageResourceName);
        Assert.Equal(info.VertHolesElements.DisplayName, tabs[2].Name);
        Assert.Equal(("old", "old", true), (tabs[3].Name, tabs[3].ImageResourceName, tabs[3].IsVisible));
    }

    /// <summary>
    /// GetPreviewImage chooses a preview image name from a tab tag and stud type. Wall header and
    /// top-support header studs share WindowFraming_Header, floor and roof builds prefix their
    /// names, and a steel Ridge with INVALID stud type falls back to OpeningFrame.
    /// </summary>
    [Theory]
    [InlineData("wall", "WindowFraming", StudType.HeaderStud, "WindowFraming_Header")]
    [InlineData("wall", "OpeningFraming", StudType.TopSupportHeaderStud, "WindowFraming_Header")]
    [InlineData("wall", "WindowFraming", StudType.BottomCripleStud, "WindowFraming_Bottom_Cripple_Studs")]
    [InlineData("log", "WindowFraming", StudType.WallEndFEnd, "LogOpeningFrame")]
    [InlineData("floor", "DoorFraming", StudType.KingStud, "FloorDoorFraming_King_Studs")]
    [InlineData("roof", "DoorFraming", StudType.KingStud, "RoofDoorFraming_King_Studs")]
    [InlineData("floor", "DoorFraming", StudType.SillStud, "FloorWindowFraming_Sill")]
    [InlineData("floor", "DoorFraming", StudType.BottomCripleStud, "FloorDoorFraming")]
    [InlineData("log", "Bottom_Plate_Cut", StudType.BottomStud, "LogWallFraming_Bottom_Plate_Cut")]
    [InlineData("siding", "Bottom_Plate__Not_Cut", StudType.BottomStud, "LogWallFraming_Bottom_Plate__Not_Cut")]
    [InlineData("batten", "Nogging2", StudType.NoggingStud, "BattenNogging2")]
    [InlineData("verticalSiding", "Ridge", StudType.TopStud, "VerticalSidingWallFraming_Top_Plate")]
    [InlineData("verticalSiding", "Ridge", StudType.BottomStud, "VerticalSidingWallFraming_Bottom_Plate")]
    [InlineData("floor", "Ridge", StudType.VerticalStud, "FloorWallFraming_Vertical_Stud")]
    [InlineData("steel", "Ridge", StudType.INVALID, "OpeningFrame")]
    public void GetPreviewImageByTagAndStudType(string config, string tag, StudType studType, string expected)
    {
        Assert.Equal(expected, Build(config).GetPreviewImage(tag, studType));
    }

    /// <summary>
    /// A minimal tab provider whose display name starts as "old", so a tab that naming leaves alone
    /// is easy to spot.
    /// </summary>
    private class Tab : IRuleParameterExtendedProvider
    {
        public string TAG { get; set; }
        public string GroupName { get; set; }
        public StudType StudsType { get; set; }
        public string DisplayName { get; set; } = "old";
    }

    /// <summary>
    /// SetTabNames walks the tabs' providers: a stud type gives its localized name, otherwise the
    /// group name is used, and nogging and block indexes are numbered. Traced: nogging Index 3
    /// gives "Nogging IV" and block Index 1 gives "Block 2", both showing Index + 1.
    /// </summary>
    [Fact]
    public void SetTabNamesNamesTabsFromStudTypesAndIndexes()
    {
        var byStud = new Tab { StudsType = StudType.TopStud, GroupName = "Group" };
        var byGroup = new Tab { GroupName = "Group" };
        // A tab tagged CustomDisplayName keeps its own name even though it has a stud type.
        var custom = new Tab { TAG = "CustomDisplayName", StudsType = StudType.TopStud };
        var nogging = new NoggingInfoVM { GroupName = "Nogging", Index = 3 };
        var block = new NoggingBlockVm { GroupName = "Block", Index = 1 };
        var innerNogging = new NoggingInfoVM { GroupName = "Row", Index = 0 };
        var innerBlock = new NoggingBlockVm { GroupName = "Block", StudsType = StudType.KingStud };
        var innerSill = new Tab { TAG = "CustomHeaderSill", GroupName = "Sill" };
        // The double tab keeps its own name, but the providers held in its rule parameters are
        // named as well.
        var doubleTab = new DoubleTabOpeningRuleParameterProviderBase { TAG = "CustomHeaderSill", GroupName = "Double", DisplayName = "old" };
        // A rule parameter whose value is not a provider collection is passed over without error.
        doubleTab.RuleParameters.Add(new RuleParameterExtended { ValueObject = "not tabs" });
        doubleTab.RuleParameters.Add(new RuleParameterExtended
        {
            ValueObject = new ObservableCollectionEx<IRuleParameterExtendedProvider> { innerNogging, null, innerBlock, innerSill }
        });
        // Its tab's tag is DetailsOnStud, and the providers in that tab are left unnamed.
        var skipped = new Tab { GroupName = "Group" };
        var tabs = new ObservableCollectionEx<NameIRuleParameterProviderExtended>
        {
            new() { TAG = "WallFraming", RuleParamProvider = { byStud, byGroup, custom, nogging, block, doubleTab } },
            new() { TAG = "DetailsOnStud", RuleParamProvider = { skipped } },
            new() { TAG = "Empty", RuleParamProvider = null },
        };

        Build("wall").SetTabNames(tabs, StructuralMaterialType.Wood);

        Assert.Equal(L("enumStudTypeTopStud"), byStud.DisplayName);
        Assert.Equal("Group", byGroup.DisplayName);
        Assert.Equal("old", custom.DisplayName);
        Assert.Equal("Nogging IV", nogging.DisplayName);
        Assert.Equal("Block 2", block.DisplayName);
        Assert.Equal("old", doubleTab.DisplayName);
        Assert.Equal("Row", innerNogging.DisplayName);
        Assert.Equal(L("enumStudTypeKingStud") + " 1", innerBlock.DisplayName);
        Assert.Equal("old", innerSill.DisplayName);
        Assert.Equal("old", skipped.DisplayName);
    }
}
