using RalteZo.Revit.FramingDimensioning.BusinessLogic.Model.Rule;
using RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Base;
using RalteZo.Utilities.AppDomainUtils;

using System.Collections.ObjectModel;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.ViewModels;

/// <summary>One dimension configuration, by name, with its measure rules.</summary>
public class DimensionConfigurationMainViewModel(string configurationName) : ViewModelBaseForDetails
{
    public string ConfigurationName { get; } = configurationName;

    public ObservableCollection<ElementMeasureRule> MeasureRules { get; } = [];

    /// <summary>Reads the rules from the configuration's XML file; none when there is no file.</summary>
    public void Load()
    {
        MeasureRules.Clear();
        if (ApplicationData.DeserializeXml(typeof(List<ElementMeasureRule>), ConfigurationName + ".xml") is List<ElementMeasureRule> rules)
            rules.ForEach(MeasureRules.Add);
    }
}
