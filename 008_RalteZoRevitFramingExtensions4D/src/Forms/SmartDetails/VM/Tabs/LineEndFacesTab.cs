/*
 * A tab view model for line-based end faces. It passes its four weak add/remove callbacks straight
 * to MouseMoveChangeImageTabBase. Beyond that it sets only a TAG string and the tab's inner image
 * URI.
 */
using RalteZo.CommonControls.UI.TreeConfiguration.Classes;
using RalteZo.Revit.FramingExtensions4D.Classes.Utils;
using RalteZo.Revit.FramingExtensions4D.Forms.PartConfiguration.VM.Tabs;
using RalteZo.Wpf.Extensions.EventsHandlers.WeakAction;

namespace RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.VM.Tabs
{
    public class LineEndFacesTab : MouseMoveChangeImageTabBase
    {
        public LineEndFacesTab(WeakAction<TreeViewTabProviderWithAddRemove> addTabAction, WeakAction<TreeViewTabProviderWithAddRemove> removeTabAction, WeakFunc<bool> canAddTab, WeakFunc<bool> canRemoveTab) : base(addTabAction, removeTabAction, canAddTab, canRemoveTab)
        {
            TAG = "LineEndFacesTab";
            // The image path is a WPF pack URI into this assembly's embedded resources. The base
            // file name goes through LocalizedFileNameProvider.GetLocalizedFileName before it is
            // appended, so the final name depends on that call.
            TabInnerImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\SmartDetails\\Resources\\Images\\Tabs\\{LocalizedFileNameProvider.GetLocalizedFileName("LineBasedEndFacesTree_Tab1_2D_X.png")}";
        }

    }
}
