/*
 * Tests that DimensionConfigurationMainViewModel.Load reads a list of ElementMeasureRule from an
 * XML file named after its configuration under ApplicationData, and that it gives an empty list
 * when no such file exists. The test points XDG_CONFIG_HOME at a random temporary folder and
 * restores it, and deletes the folder, in finally. The collection keeps other tests from running
 * meanwhile, since the variable is shared by the whole process.
 */
using RalteZo.Revit.FramingDimensioning.BusinessLogic.Model.Rule;
using RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.ViewModels;
using RalteZo.Utilities.AppDomainUtils;
using Xunit;

namespace RalteZo.Tests.Part008;

[CollectionDefinition("Part008AppData", DisableParallelization = true)]
public class Part008AppDataCollection;

/// <summary>Points ApplicationData (XDG_CONFIG_HOME) at a temporary folder while no other test runs.</summary>
[Collection("Part008AppData")]
public class DimensionConfigurationMainViewModelTests
{
    [Fact]
    public void LoadReadsTheConfigurationsRulesAndNoneWithoutAFile()
    {
        string home = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME");
        string folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName;
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", folder);
        try
        {
            // Only "Walls.xml" is written; Load for "Roofs" finds no file.
            ApplicationData.SerializeXml(new List<ElementMeasureRule> { new() { DimensionType = new() { Id = 7 } }, new() }, "Walls.xml");
            var walls = new DimensionConfigurationMainViewModel("Walls");
            var roofs = new DimensionConfigurationMainViewModel("Roofs");

            walls.Load();
            roofs.Load();

            Assert.Equal(2, walls.MeasureRules.Count);
            // The Id 7 of the first rule survives the XML round trip; the second rule keeps its
            // defaults.
            Assert.Equal(7, walls.MeasureRules[0].DimensionType.Id);
            Assert.Empty(roofs.MeasureRules);
        }
        finally
        {
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home);
            Directory.Delete(folder, true);
        }
    }
}
