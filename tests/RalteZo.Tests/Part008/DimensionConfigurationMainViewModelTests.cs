using RalteZo.Revit.FramingDimensioning.BusinessLogic.Model.Rule;
using RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.ViewModels;
using RalteZo.Utilities.AppDomainUtils;
using Xunit;

namespace RalteZo.Tests.Part008;

public class DimensionConfigurationMainViewModelTests
{
    [Fact]
    public void LoadReadsTheConfigurationsRulesAndNoneWithoutAFile()
    {
        string home = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME");
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName);
        try
        {
            ApplicationData.SerializeXml(new List<ElementMeasureRule> { new(), new() }, "Walls.xml");
            var walls = new DimensionConfigurationMainViewModel("Walls");
            var roofs = new DimensionConfigurationMainViewModel("Roofs");

            walls.Load();
            roofs.Load();

            Assert.Equal(2, walls.MeasureRules.Count);
            Assert.Empty(roofs.MeasureRules);
        }
        finally
        {
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home);
        }
    }
}
