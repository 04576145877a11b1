/*
 * A tab view model for point-based details. It forwards its weak add/remove callbacks to
 * MouseMoveChangeImageTabBase and sets a TAG and a localized tab image. It also exposes a P/Invoke
 * declaration of the Win32 GDI DeleteObject function.
 */
using RalteZo.CommonControls.UI.TreeConfiguration.Classes;
using RalteZo.Revit.FramingExtensions4D.Classes.Utils;
using RalteZo.Revit.FramingExtensions4D.Forms.PartConfiguration.VM.Tabs;
using RalteZo.Wpf.Extensions.EventsHandlers.WeakAction;
using System;
using System.Runtime.InteropServices;

namespace RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.VM.Tabs
{
    public class PointBasedTabProvider : MouseMoveChangeImageTabBase
    {
        public PointBasedTabProvider(
		    WeakAction<TreeViewTabProviderWithAddRemove> addTabAction,
		    WeakAction<TreeViewTabProviderWithAddRemove> removeTabAction, WeakFunc<bool> canAddTab, WeakFunc<bool> canRemoveTab) : base(addTabAction, removeTabAction, canAddTab, canRemoveTab)
        {
            // The TAG here is "PointBased", with no "Tab" suffix, so it does not follow the class
            // name.
            TAG = "PointBased";
            TabInnerImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\SmartDetails\\Resources\\Images\\Tabs\\{LocalizedFileNameProvider.GetLocalizedFileName("PointTopBottomFacesTree_Tab1_2D_X.png")}";

        }

        /// <summary>
        /// The Win32 GDI DeleteObject function frees a GDI object handle such as an HBITMAP. It
        /// returns false when the handle is not valid or is still selected into a device context.
        /// </summary>
        [DllImport("gdi32")] public static extern bool DeleteObject(IntPtr hObject);
	}
}
