/*
 * Wraps a Revit host object type for the UI, adding a small preview image, a switch that shows
 * curtain-wall settings, and one option for whether a curtain wall's centerline lies in its core
 * layer. Of these, only CurtainWallCenterlineIsInCoreLayer is XML-serialized here. The second
 * constructor rebuilds the image and the type from Revit.
 */
using Autodesk.Revit.DB;
using Autodesk.Revit.DB.Structure;
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows;
using System.Windows.Interop;
using System.Windows.Media.Imaging;
using System.Xml.Serialization;
using RalteZo.Revit.FramingExtensions4D.FrameHost.HostObjAttributes;

namespace Ac.Revit.Framing4D.UI.ViewModels
{
    public class HostObjAttributesInfoExtended : HostObjAttributesInfoBase
    {
        [DllImport("gdi32.dll")]
        private static extern bool DeleteObject(IntPtr hObject);

        [XmlIgnore]
        public BitmapSource? PreviewImage { get; set; }
        [XmlIgnore]
        public HostObjAttributes? FrameHostType { get; set; }
        [XmlIgnore]
        public Visibility IsCurtainWallSettingsVisible
        {
            get
            {
                // Visible only for a WallType whose Kind is Curtain; every other host type, and
                // null, gives Collapsed.
                if (FrameHostType is WallType wt && wt.Kind == WallKind.Curtain)
                    return Visibility.Visible;
                return Visibility.Collapsed;
            }
        }

        public bool CurtainWallCenterlineIsInCoreLayer { get; set; }

        public HostObjAttributesInfoExtended() { }
        public HostObjAttributesInfoExtended(HostObjAttributes? frameHostType, bool curtainWallCenterlineIsInCoreLayer) 
            : base(frameHostType)
        {
            CurtainWallCenterlineIsInCoreLayer = curtainWallCenterlineIsInCoreLayer;
            FrameHostType = frameHostType;
            // The preview is taken at 256x256 and scaled to 32x32. The GDI handle from GetHbitmap
            // is then freed with DeleteObject, so no handle is kept per preview.
            using var image = frameHostType.GetPreviewImage(new System.Drawing.Size(256, 256));
            if (image != null)
            {
                var hBitmap = image.GetHbitmap();
                PreviewImage = Imaging.CreateBitmapSourceFromHBitmap(hBitmap,
                    IntPtr.Zero, Int32Rect.Empty, BitmapSizeOptions.FromWidthAndHeight(32, 32));
                DeleteObject(hBitmap);
            }
        }
    }
}
