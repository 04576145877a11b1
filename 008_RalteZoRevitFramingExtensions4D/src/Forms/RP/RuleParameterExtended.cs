namespace RalteZo.Revit.FramingExtensions4D.Forms.RP;

/// <summary>One setting of a rule, holding its value.</summary>
public class RuleParameterExtended
{
    public object ValueObject { get; set; }
}
