/*
 * GetViewPosition folds each assembly view type into one axis pair: front and back, left and
 * right, or top and bottom.
 */
using RalteZo.Revit.FramingExtensions4D.Classes.WorkShop;
using RalteZo.Revit.SmartAssemblies.TMP;
using Xunit;

namespace RalteZo.Tests.Part009;

public class ViewTypeAbstarctUtilitiesTests
{
    [Theory]
    [InlineData(RevitAssemblyViewType.AssemblyFront, ViewTypeAbstarct.FrontBack)]
    [InlineData(RevitAssemblyViewType.AssemblyBack, ViewTypeAbstarct.FrontBack)]
    [InlineData(RevitAssemblyViewType.AssemblyLeft, ViewTypeAbstarct.LeftRight)]
    [InlineData(RevitAssemblyViewType.AssemblyRight, ViewTypeAbstarct.LeftRight)]
    [InlineData(RevitAssemblyViewType.AssemblyTop, ViewTypeAbstarct.TopBottom)]
    [InlineData(RevitAssemblyViewType.AssemblyBot, ViewTypeAbstarct.TopBottom)]
    [InlineData(RevitAssemblyViewType.DetailSectionA, ViewTypeAbstarct.FrontBack)]
    [InlineData(RevitAssemblyViewType.DetailSectionB, ViewTypeAbstarct.LeftRight)]
    [InlineData(RevitAssemblyViewType.PlanDetail, ViewTypeAbstarct.TopBottom)]
    [InlineData((RevitAssemblyViewType)99, ViewTypeAbstarct.INVALID)]
    public void GetViewPositionGroupsTheAssemblyViews(RevitAssemblyViewType viewType, ViewTypeAbstarct expected)
    {
        // Section A goes with front/back, section B with left/right and the plan detail with
        // top/bottom, while a value outside the enum such as 99 gives INVALID instead of throwing.
        Assert.Equal(expected, ViewTypeAbstarctUtilities.GetViewPosition(viewType));
    }
}
