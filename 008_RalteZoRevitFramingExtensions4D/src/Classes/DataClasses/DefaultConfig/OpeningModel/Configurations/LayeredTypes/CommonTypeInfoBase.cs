namespace RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.OpeningModel.Configurations.LayeredTypes;

/// <summary>What identifies a framing member type and its section.</summary>
public class CommonTypeInfoBase
{
    public string TypeName { get; set; }
    public string TypeFamilyName { get; set; }
    public string TypeUID { get; set; }
    public double Width { get; set; }
    public double Depth { get; set; }
}

/// <summary>A type as it is kept in a saved configuration.</summary>
[Serializable]
public class SerializedType : CommonTypeInfoBase
{
}
