/*
 * Maps a Revit assembly view type to a paired view position, so opposite views share one category,
 * and returns INVALID for anything it does not recognise.
 */
using RalteZo.Revit.FramingExtensions4D.Classes.WorkShop;
using RalteZo.Revit.FramingExtensions4D.Extentions;
using Autodesk.Revit.DB;

namespace RalteZo.Revit.SmartAssemblies.TMP
{
    public static class ViewTypeAbstarctUtilities
    {
        public static ViewTypeAbstarct GetViewPosition(RevitAssemblyViewType assViewType)
        {
            // These three checks run before the switch, so a value any of them accepts gets its
            // category here, even if a case below would match it.
            if (assViewType.IsDetailSectionA()) return ViewTypeAbstarct.FrontBack;
            if (assViewType.IsDetailSectionB()) return ViewTypeAbstarct.LeftRight;
            if (assViewType.IsPlanDetail()) return ViewTypeAbstarct.TopBottom;

            switch (assViewType)
            {
                case RevitAssemblyViewType.AssemblyBack:
                case RevitAssemblyViewType.AssemblyFront:
                    return ViewTypeAbstarct.FrontBack;

                case RevitAssemblyViewType.AssemblyBot:
                case RevitAssemblyViewType.AssemblyTop:
                    return ViewTypeAbstarct.TopBottom;

                case RevitAssemblyViewType.AssemblyLeft:
                case RevitAssemblyViewType.AssemblyRight:
                    return ViewTypeAbstarct.LeftRight;

                // Any view type not caught by the checks or listed above returns INVALID instead
                // of throwing.
                default:
                    return ViewTypeAbstarct.INVALID;

            }
        }

    }
}
