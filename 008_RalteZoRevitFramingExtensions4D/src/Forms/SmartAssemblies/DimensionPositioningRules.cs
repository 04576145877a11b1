namespace RalteZo.Revit.FramingExtensions4D.Forms.SmartAssemblies;

/// <summary>Where the smart assembly dimensions are placed.</summary>
public enum DimensionPositioningRules
{
    TopLeft,
    NoRule
}
