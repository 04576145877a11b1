/*
 * Extension tests telling whether an assembly view type is one of the three detail kinds: section
 * A, section B or plan detail.
 */
using RalteZo.Revit.FramingExtensions4D.Classes.WorkShop;

namespace RalteZo.Revit.FramingExtensions4D.Extentions;

public static class RevitAssemblyViewTypeExtentions
{
    public static bool IsDetailSectionA(this RevitAssemblyViewType viewType) => viewType == RevitAssemblyViewType.DetailSectionA;

    public static bool IsDetailSectionB(this RevitAssemblyViewType viewType) => viewType == RevitAssemblyViewType.DetailSectionB;

    public static bool IsPlanDetail(this RevitAssemblyViewType viewType) => viewType == RevitAssemblyViewType.PlanDetail;
}
