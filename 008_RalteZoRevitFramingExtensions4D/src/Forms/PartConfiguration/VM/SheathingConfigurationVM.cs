namespace RalteZo.Revit.FramingExtensions4D.Forms.PartConfiguration.VM;

/// <summary>The sheathing configuration that the part-configuration tabs are refreshed from.</summary>
public class SheathingConfigurationVM
{
}
