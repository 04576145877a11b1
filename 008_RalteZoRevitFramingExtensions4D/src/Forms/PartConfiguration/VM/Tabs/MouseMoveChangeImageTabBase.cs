/*
 * Base for tabs whose preview pictures change as the pointer moves over settings. A subclass sets
 * BaseImagePath and BaseImageName and then calls SetDefaultImages, which builds the 2D inner and
 * 3D outer image URIs. MouseEnterCommand swaps in variants named by the hovered caption, and
 * MouseLeaveCommand restores the defaults. Every rebuild goes through GetBaseImagePath, which
 * reads GLOBAL_STATE at that moment.
 */
using System;
using System.Windows.Input;
using System.Xml.Serialization;
using RalteZo.CommonControls.UI.TreeConfiguration.Classes;
using RalteZo.Revit.FramingExtensions4D.Forms.PartConfiguration.View;
using RalteZo.Wpf.Extensions.Base;
using RalteZo.Wpf.Extensions.EventsHandlers.WeakAction;

namespace RalteZo.Revit.FramingExtensions4D.Forms.PartConfiguration.VM.Tabs;

public class MouseMoveChangeImageTabBase : TreeViewTabProviderWithAddRemove
{
    #region ICommand
    private ICommand _mouseEnterCommand;
    /// <summary>
    /// XmlIgnore keeps the command out of XmlSerializer output. The getter creates the command on
    /// first read and caches it, and a set replaces the cached instance.
    /// </summary>
    [XmlIgnore]
    public ICommand MouseEnterCommand
    {
        get
        {
            return _mouseEnterCommand ?? (_mouseEnterCommand = new RelayCommandWithRS(param => MouseEnter(param)));
        }
        set
        {
            _mouseEnterCommand = value;
        }
    }

    private ICommand _mouseLeaveCommand;
    /// <summary>
    /// Works the same way as MouseEnterCommand. Its parameter is ignored because leaving always
    /// restores the default images.
    /// </summary>
    [XmlIgnore]
    public ICommand MouseLeaveCommand
    {
        get
        {
            return _mouseLeaveCommand ?? (_mouseLeaveCommand = new RelayCommandWithRS(param => MouseLeave(param)));
        }
        set
        {
            _mouseLeaveCommand = value;
        }
    }
    #endregion ICommand
    public int SelectedTypeTabIndex { get; set; }
    #region Images
    /// <summary>
    /// Folder URI of the tab's images. File names are appended without a separator, so the path
    /// needs a trailing backslash, as all the subclass values have.
    /// </summary>
    public string BaseImagePath = "";
    /// <summary>
    /// Stem of the file names. For example, CNC_Nailing_Tab1 gives CNC_Nailing_Tab1_2D.png and
    /// CNC_Nailing_Tab1_3D.png by default.
    /// </summary>
    public string BaseImageName = "";

    public MouseMoveChangeImageTabBase() : base(null, null)
    {

    }

    public MouseMoveChangeImageTabBase(WeakAction<TreeViewTabProviderWithAddRemove> addTabAction, WeakAction<TreeViewTabProviderWithAddRemove> removeTabAction) : base(addTabAction, removeTabAction) 
    {

    }

    public MouseMoveChangeImageTabBase(WeakAction<TreeViewTabProviderWithAddRemove> addTabAction, WeakAction<TreeViewTabProviderWithAddRemove> removeTabAction, WeakFunc<bool> canAddTab, WeakFunc<bool> canRemoveTab) : base(addTabAction, removeTabAction, canAddTab, canRemoveTab)
    {
    }

    /// <summary>
    /// Must run after BaseImagePath and BaseImageName are set, because both are read at call time.
    /// </summary>
    public void SetDefaultImages()
    {
        SetSecondaryImage("");
        SetPrimaryImage("");
    }

    /// <summary>
    /// Fills TabOutterImage with the 3D picture. A non-blank parameter becomes a suffix, so "X"
    /// gives CNC_Nailing_Tab1_3D_X.png, while a blank or null parameter gives the plain _3D.png
    /// name.
    /// </summary>
    private void SetSecondaryImage(string parameter)
    {
        if (!string.IsNullOrWhiteSpace(parameter))
        {
            TabOutterImage = GetBaseImagePath() + BaseImageName + "_3D_" + parameter + ".png";
        }
        else
            TabOutterImage = GetBaseImagePath() + BaseImageName + "_3D.png";
    }


    /// <summary>
    /// Chooses the image folder by string replacement of the Images root. When the host type is not
    /// Frame, steel maps the path to ImagesFloorMetal and anything else maps it to ImagesFloorWood.
    /// With Frame, steel maps it to ImagesM and otherwise the path is returned unchanged. For
    /// example, a non-Frame steel host turns ...\Resources\Images\Tabs\CNC\ into
    /// ...\Resources\ImagesFloorMetal\Tabs\CNC\.
    /// </summary>
    private string GetBaseImagePath()
    {
        var before = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\PartConfiguration\\Resources\\Images";

        // For NonSheathingParts paths, that folder's own Images root is the text replaced, with
        // the same choices.
        if (BaseImagePath.Contains("NonSheathingParts"))
        {
            before = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\PartConfiguration\\Resources\\NonSheathingParts\\Images";
            if (GLOBAL_STATE.FRAME_HOST_TYPE != FramingHostType.Frame)
            {
                if(GLOBAL_STATE.IsSteelTool() == true)
                {
                    return BaseImagePath.Replace(before, "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\PartConfiguration\\Resources\\NonSheathingParts\\ImagesFloorMetal");
                }
                else
                {
                    return BaseImagePath.Replace(before, "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\PartConfiguration\\Resources\\NonSheathingParts\\ImagesFloorWood");
                }
                
            }
            else
            {
                if (GLOBAL_STATE.IsSteelTool() == true)
                {
                    return BaseImagePath.Replace(before, "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\PartConfiguration\\Resources\\NonSheathingParts\\ImagesM");
                }
            }

        }
        else
        {
            if (GLOBAL_STATE.FRAME_HOST_TYPE != FramingHostType.Frame)
            {
                if (GLOBAL_STATE.IsSteelTool() == true)
                {
                    return BaseImagePath.Replace(before, "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\PartConfiguration\\Resources\\ImagesFloorMetal");
                }
                else
                {
                    return BaseImagePath.Replace(before, "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\PartConfiguration\\Resources\\ImagesFloorWood");
                }
                
            }
            else
            {
                if (GLOBAL_STATE.IsSteelTool() == true)
                {
                    return BaseImagePath.Replace(before, "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\PartConfiguration\\Resources\\ImagesM");
                }
            }
        }

        return BaseImagePath;
    }

    /// <summary>
    /// Mirrors SetSecondaryImage with _2D and fills TabInnerImage.
    /// </summary>
    private void SetPrimaryImage(string parameter)
    {
        if (!string.IsNullOrWhiteSpace(parameter))
        {
            TabInnerImage = GetBaseImagePath() + BaseImageName + "_2D_" + parameter + ".png";
        }
        else
            TabInnerImage = GetBaseImagePath() + BaseImageName + "_2D.png";
    }

    /// <summary>
    /// Only a UiGroupCaption parameter has any effect, so null or any other type leaves the images
    /// as they are. DisplayImage picks the 2D suffix and DisplayImageSecondary picks the 3D one. A
    /// blank value restores that image's default, so the two images change independently.
    /// </summary>
    private void MouseEnter(object param)
    {
        // Any exception is swallowed, which leaves whichever images were already assigned.
        try
        {
            if (param != null)
            {
                if (param is UiGroupCaption caption)
                {
                    if (!string.IsNullOrWhiteSpace(caption.DisplayImage))
                    {
                        SetPrimaryImage(caption.DisplayImage);
                    }
                    else
                    {
                        SetPrimaryImage("");
                    }

                    if (!string.IsNullOrWhiteSpace(caption.DisplayImageSecondary))
                    {
                        SetSecondaryImage(caption.DisplayImageSecondary);
                    }
                    else
                    {
                        SetSecondaryImage("");
                    }
                }
            }
        }
        catch
        {
            // ignored
        }
    }

    private void MouseLeave(object param)
    {
        SetDefaultImages();
    }
    #endregion Images
}
