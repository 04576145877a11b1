using RalteZo.Revit.FramingExtensions4D.Classes.Mark;

namespace RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.ViewModel.Noggings;

/// <summary>The tab of one nogging block; blocks are numbered from 1.</summary>
public class NoggingBlockVm : IRuleParameterExtendedProvider
{
    public string TAG { get; set; }
    public string GroupName { get; set; }
    public StudType StudsType { get; set; }
    public string DisplayName { get; set; }
    public int Index { get; set; }

    public string GetIndexString() => " " + (Index + 1);
}
