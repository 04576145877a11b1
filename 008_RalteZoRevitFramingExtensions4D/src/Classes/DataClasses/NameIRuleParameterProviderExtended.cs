using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig;
using RalteZo.Wpf.Extensions.ObservableCollections;

namespace RalteZo.Revit.FramingExtensions4D.Classes.DataClasses;

/// <summary>A node of the framing settings tree: its caption, icon and visibility, and the tabs it holds.</summary>
public class NameIRuleParameterProviderExtended
{
    public string Name { get; set; }
    public string ImageResourceName { get; set; }
    public bool IsVisible { get; set; } = true;
    public string TAG { get; set; }
    public ObservableCollectionEx<IRuleParameterExtendedProvider> RuleParamProvider { get; set; } = new();
}
