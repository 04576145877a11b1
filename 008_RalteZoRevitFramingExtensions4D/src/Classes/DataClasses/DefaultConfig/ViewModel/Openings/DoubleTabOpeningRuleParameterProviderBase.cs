using RalteZo.Revit.FramingExtensions4D.Classes.Mark;
using RalteZo.Revit.FramingExtensions4D.Forms.RP;
using RalteZo.Wpf.Extensions.ObservableCollections;

namespace RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.ViewModel.Openings;

/// <summary>An opening tab that holds further tabs: a rule parameter's value may be a collection of tabs.</summary>
public class DoubleTabOpeningRuleParameterProviderBase : IRuleParameterExtendedProvider
{
    public string TAG { get; set; }
    public string GroupName { get; set; }
    public StudType StudsType { get; set; }
    public string DisplayName { get; set; }
    public ObservableCollectionEx<RuleParameterExtended> RuleParameters { get; set; } = new();
}
