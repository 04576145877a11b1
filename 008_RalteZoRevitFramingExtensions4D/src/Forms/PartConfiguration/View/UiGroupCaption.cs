namespace RalteZo.Revit.FramingExtensions4D.Forms.PartConfiguration.View;

/// <summary>A group's caption on a part-configuration tab: the suffixes of the 2D and 3D pictures shown while the mouse is over it.</summary>
public class UiGroupCaption
{
    public string DisplayImage { get; set; }
    public string DisplayImageSecondary { get; set; }
}
