/*
 * Tests tab providers of the part configuration and smart details dialogs. They cover tags,
 * localized captions, pack-URI picture paths that change as the mouse enters captions, and picture
 * folders picked from the host and material in GLOBAL_STATE. They also check the add/remove tab
 * builder and when its commands can run. One test writes GLOBAL_STATE statics and restores them in
 * finally; sharing that collection keeps tests from running at the same time.
 */
using Autodesk.Revit.DB.Structure;
using RalteZo.CommonControls.UI.TreeConfiguration.Classes;
using RalteZo.Revit.FramingExtensions4D;
using RalteZo.Revit.FramingExtensions4D.Forms.PartConfiguration.View;
using RalteZo.Revit.FramingExtensions4D.Forms.PartConfiguration.VM.Tabs;
using RalteZo.Revit.FramingExtensions4D.Forms.PartConfiguration.VM.Tabs.Cnc;
using RalteZo.Revit.FramingExtensions4D.Forms.PartConfiguration.VM.Tabs.L;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.VM.Tabs;
using RalteZo.Wpf.Extensions.EventsHandlers.WeakAction;
using Xunit;
using Localization = Ac.Mui.Localization;

namespace RalteZo.Tests.Part008;

// The pictures read GLOBAL_STATE: these tests share the collection of the tests that change it.
[Collection("GLOBAL_STATE")]
public class ConfigurationTabsTests
{
    /// <summary>
    /// Pack-URI prefix written with backslashes, as the providers build their paths.
    /// </summary>
    private const string Resources = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\PartConfiguration\\Resources\\";

    [Fact]
    public void PartTabHasTagCaptionDefaultPicturesAndFollowsTheMouse()
    {
        var tab = new LInnerCornerInnerTabProvider();
        // The default pictures are this base name plus "_2D.png" for the inner picture and
        // "_3D.png" for the outer one.
        var folder = Resources + "Images\\Tabs\\L\\Inner-Corner-Inner-Sheating\\LConnectionTree_Tab2";
        Assert.Equal("PartConnectionSettingsWithSecondaryTab", tab.TAG);
        Assert.Equal(Localization.GetString("globalCaptionInnerInnerSheating"), tab.DisplayName);
        Assert.Equal(folder + "_2D.png", tab.TabInnerImage);
        Assert.Equal(folder + "_3D.png", tab.TabOutterImage);

        // The caption's DisplayImage is added to the 2D name and DisplayImageSecondary to the 3D
        // name.
        tab.MouseEnterCommand.Execute(new UiGroupCaption { DisplayImage = "Gap", DisplayImageSecondary = "Stud" });
        Assert.Equal(folder + "_2D_Gap.png", tab.TabInnerImage);
        Assert.Equal(folder + "_3D_Stud.png", tab.TabOutterImage);
        // A blank secondary name leaves the outer picture at its default.
        tab.MouseEnterCommand.Execute(new UiGroupCaption { DisplayImage = "Edge", DisplayImageSecondary = " " });
        Assert.Equal(folder + "_2D_Edge.png", tab.TabInnerImage);
        Assert.Equal(folder + "_3D.png", tab.TabOutterImage);
        // An argument that is not a UiGroupCaption is ignored and the pictures stay as they are.
        tab.MouseEnterCommand.Execute("not a caption");
        Assert.Equal(folder + "_2D_Edge.png", tab.TabInnerImage);
        // Leaving resets both pictures to their defaults.
        tab.MouseLeaveCommand.Execute(null);
        Assert.Equal(folder + "_2D.png", tab.TabInnerImage);
    }

    /// <summary>
    /// Frame keeps "Images" for wood and uses "ImagesM" for steel; Floor and Roof both use
    /// "ImagesFloorWood" or "ImagesFloorMetal", and the NonSheathingParts prefix is kept.
    /// </summary>
    [Theory]
    [InlineData(FramingHostType.Frame, StructuralMaterialType.Wood, false, "Images")]
    [InlineData(FramingHostType.Frame, StructuralMaterialType.Steel, false, "ImagesM")]
    [InlineData(FramingHostType.Floor, StructuralMaterialType.Wood, false, "ImagesFloorWood")]
    [InlineData(FramingHostType.Roof, StructuralMaterialType.Steel, false, "ImagesFloorMetal")]
    [InlineData(FramingHostType.Frame, StructuralMaterialType.Wood, true, "NonSheathingParts\\Images")]
    [InlineData(FramingHostType.Frame, StructuralMaterialType.Steel, true, "NonSheathingParts\\ImagesM")]
    [InlineData(FramingHostType.Floor, StructuralMaterialType.Wood, true, "NonSheathingParts\\ImagesFloorWood")]
    [InlineData(FramingHostType.Floor, StructuralMaterialType.Steel, true, "NonSheathingParts\\ImagesFloorMetal")]
    public void PictureFolderFollowsHostAndMaterial(FramingHostType host, StructuralMaterialType material, bool nonSheathing, string folder)
    {
        // Saved so the finally block can restore the statics for other tests in the collection.
        var (oldHost, oldMaterial) = (GLOBAL_STATE.FRAME_HOST_TYPE, GLOBAL_STATE.MATERIAL_TYPE);
        try
        {
            GLOBAL_STATE.FRAME_HOST_TYPE = host;
            GLOBAL_STATE.MATERIAL_TYPE = material;
            var tab = new CncNailingTab();
            // The base path always holds "Images"; the test expects SetDefaultImages to replace
            // that part (Floor with Steel gives "ImagesFloorMetal").
            tab.BaseImagePath = Resources + (nonSheathing ? "NonSheathingParts\\" : "") + "Images\\Tabs\\CNC\\";
            tab.SetDefaultImages();
            Assert.Equal(Resources + folder + "\\Tabs\\CNC\\CNC_Nailing_Tab1_2D.png", tab.TabInnerImage);
        }
        finally
        {
            (GLOBAL_STATE.FRAME_HOST_TYPE, GLOBAL_STATE.MATERIAL_TYPE) = (oldHost, oldMaterial);
        }
    }

    [Fact]
    public void BuiltTabAddsAndRemovesThroughItsActions()
    {
        var added = new List<TreeViewTabProviderWithAddRemove>();
        var removed = new List<TreeViewTabProviderWithAddRemove>();
        var data = new object();
        // Each action is wrapped in a WeakAction around a list's Add, so each call can be counted.
        var tab = AddRemoveConfigurationTabBuilder.InitNew().SetTagName("Nailing2").SetDisplayName("Nailing 2").SetDataContext(data)
            .SetAddTabAction(new WeakAction<TreeViewTabProviderWithAddRemove>(added.Add))
            .SetRemoveTabAction(new WeakAction<TreeViewTabProviderWithAddRemove>(removed.Add)).Build();

        // A built tab shows no outer picture.
        Assert.Equal(("Nailing2", "Nailing 2", false), (tab.TAG, tab.DisplayName, tab.TabOutterImageVisible));
        Assert.Same(data, tab.Data);
        // A tab built from the builder defaults to the siding nailing picture.
        Assert.EndsWith("\\Tabs\\CNC\\SidingNailing_Tab_2D.png", tab.TabInnerImage);
        // Add can run because an add action was set; a tab without one (below) cannot.
        Assert.True(tab.AddTabCommand.CanExecute(null));
        tab.AddTabCommand.Execute(null);
        tab.RemoveTabCommand.Execute(null);
        // Each command called its action once, passing the tab itself.
        Assert.Same(tab, Assert.Single(added));
        Assert.Same(tab, Assert.Single(removed));

        var plain = AddRemoveConfigurationTabBuilder.InitNew().Build();
        Assert.False(plain.AddTabCommand.CanExecute(null));
        // With no remove action, executing does nothing, so the count stays one.
        plain.RemoveTabCommand.Execute(null);
        Assert.Single(removed);
    }

    /// <summary>
    /// Each row names a provider type, its tag and the file name of its English inner picture.
    /// </summary>
    [Theory]
    [InlineData(typeof(LineEndFacesTab), "LineEndFacesTab", "LineBasedEndFacesTree_Tab1_2D_EN.png")]
    [InlineData(typeof(LineSideFacesTabProvider), "LineSideFacesTab", "LineBasedSideFacesTree_Tab1_2D_EN.png")]
    [InlineData(typeof(LineTopBottomBasedCopyTab), "LineTopBottomBasedCopyTab", "LineBasedTopBottomFacesTree_Tab1_2D_EN.png")]
    [InlineData(typeof(LineTopBottomBasedTab), "LineTopBottomBasedTab", "LineBasedTopBottomFacesTree_Tab1_2D_EN.png")]
    [InlineData(typeof(LineVerticalSideFacesTab), "LineVerticalSideFacesTab", "LineBasedVerticalSideFaces_Tab1_2D_EN.png")]
    [InlineData(typeof(PointBasedTabProvider), "PointBased", "PointTopBottomFacesTree_Tab1_2D_EN.png")]
    [InlineData(typeof(PointEndFacesTab), "PointEndFacesTab", "PointEndFacesTree_Tab1_2D_EN.png")]
    [InlineData(typeof(PointSideFacesTab), "PointSideFacesTab", "PointSideFacesTree_Tab1_2D_EN.png")]
    public void SmartDetailsTabHasTagLocalizedPictureAndAsksBeforeAdding(Type type, string tag, string picture)
    {
        var allowed = false;
        var added = new List<TreeViewTabProviderWithAddRemove>();
        // Activator picks the constructor matching these four arguments: the add action, null, the
        // can-add check and null.
        var tab = (MouseMoveChangeImageTabBase)Activator.CreateInstance(type, new WeakAction<TreeViewTabProviderWithAddRemove>(added.Add), null,
            new WeakFunc<bool>(() => allowed), null);

        Assert.Equal(tag, tab.TAG);
        Assert.Equal("pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\SmartDetails\\Resources\\Images\\Tabs\\" + picture, tab.TabInnerImage);
        // CanExecute reads the WeakFunc on each call, so switching allowed changes the result
        // without a new tab.
        Assert.False(tab.AddTabCommand.CanExecute(null));
        allowed = true;
        Assert.True(tab.AddTabCommand.CanExecute(null));
        // Remove cannot run for a tab built with null as its second and fourth arguments.
        Assert.False(tab.RemoveTabCommand.CanExecute(null));
    }
}
