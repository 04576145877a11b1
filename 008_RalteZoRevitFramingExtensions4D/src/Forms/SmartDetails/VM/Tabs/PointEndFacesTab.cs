/*
 * Tab view model for end faces: it passes the four add/remove callbacks unchanged to
 * MouseMoveChangeImageTabBase, then sets its tag and inner image, a WPF pack URI into this
 * assembly's tab image folder.
 */
using System.Runtime.InteropServices;
using RalteZo.CommonControls.UI.TreeConfiguration.Classes;
using RalteZo.Revit.FramingExtensions4D.Classes.Utils;
using RalteZo.Revit.FramingExtensions4D.Forms.PartConfiguration.VM.Tabs;
using RalteZo.Wpf.Extensions.EventsHandlers.WeakAction;

namespace RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.VM.Tabs;

public class PointEndFacesTab : MouseMoveChangeImageTabBase
{
    [DllImport("gdi32.dll")]
    public static extern bool DeleteObject(nint hObject);

    public PointEndFacesTab(WeakAction<TreeViewTabProviderWithAddRemove> addTabAction, WeakAction<TreeViewTabProviderWithAddRemove> removeTabAction, WeakFunc<bool> canAddTab, WeakFunc<bool> canRemoveTab) : base(addTabAction, removeTabAction, canAddTab, canRemoveTab)
    {
        TAG = "PointEndFacesTab"; 
        // The base file name goes through LocalizedFileNameProvider first, so the URI ends with
        // whatever name that call returns, not the literal png name.
        TabInnerImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\SmartDetails\\Resources\\Images\\Tabs\\{LocalizedFileNameProvider.GetLocalizedFileName(@"PointEndFacesTree_Tab1_2D_X.png")}"; 
    }
}
