/*
 * Assembly view kinds: six assembly sides, two detail sections and a plan detail.
 */
namespace RalteZo.Revit.FramingExtensions4D.Classes.WorkShop;

public enum RevitAssemblyViewType
{
    AssemblyFront,
    AssemblyBack,
    AssemblyLeft,
    AssemblyRight,
    AssemblyTop,
    AssemblyBot,
    DetailSectionA,
    DetailSectionB,
    PlanDetail
}
