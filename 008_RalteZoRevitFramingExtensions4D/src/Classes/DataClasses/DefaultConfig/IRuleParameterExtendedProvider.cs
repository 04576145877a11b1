using RalteZo.Revit.FramingExtensions4D.Classes.Mark;

namespace RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig;

/// <summary>A tab of the framing settings tree: its tag, group, the stud type it configures and its caption.</summary>
public interface IRuleParameterExtendedProvider
{
    string TAG { get; }
    string GroupName { get; }
    StudType StudsType { get; }
    string DisplayName { get; set; }
}
