namespace RalteZo.Revit.FramingExtensions4D.FrameHost.HostObjAttributes;

/// <summary>What names a wall, floor or roof type, kept in a serializable form.</summary>
[Serializable]
public class HostObjAttributesInfoBase
{
    public string? Name { get; set; }
    public string? FamilyName { get; set; }

    public HostObjAttributesInfoBase() { }

    public HostObjAttributesInfoBase(Autodesk.Revit.DB.HostObjAttributes? hostType)
    {
        Name = hostType?.Name;
        FamilyName = hostType?.FamilyName;
    }
}
