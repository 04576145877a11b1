namespace RalteZo.Revit.FramingExtensions4D.Classes.Joins.CustomFramingJoins.Model;

/// <summary>The base of a custom connection's layout.</summary>
public abstract class CustomConnectionBaseBase
{
}
