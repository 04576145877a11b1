/*
 * Checks that SingleElementMeasurerGeneric puts one dimension along a beam's location line. It
 * uses the dimension type whose id the rule names, and the view passed in or, when none is passed,
 * the active view.
 */
using Autodesk.Revit.DB;
using Autodesk.Revit.UI;
using RalteZo.ElementExtentions;
using RalteZo.Revit.FramingDimensioning.BusinessLogic.Measure.ElementMeasurers;
using RalteZo.Revit.FramingDimensioning.BusinessLogic.Model.Rule;
using RalteZo.Revit.FramingDimensioning.DataAccess.Repositories;
using Xunit;

namespace RalteZo.Tests.Part005;

public class MeasurerTests
{
    [Theory]
    [InlineData(true)]
    [InlineData(false)]
    public void SingleElementMeasurerDimensionsBeamEndToEnd(bool withView)
    {
        var doc = new Document();
        var active = new View(doc);
        var given = new View(doc);
        var type = new DimensionType(doc);
        // This second type means the rule's id must pick the first type out of two.
        new DimensionType(doc);
        // From (1,2,3) to (4,6,3) the offsets are 3, 4 and 0, so the beam is sqrt(9 + 16) = 5
        // long, the value expected to nine decimals.
        var beam = new Element(doc) { Location = new LocationCurve(Line.CreateBound(new XYZ(1, 2, 3), new XYZ(4, 6, 3))) };
        var measurer = new SingleElementMeasurerGeneric(new DocumentContainer(new UIDocument(doc) { ActiveView = active }),
            new ElementMeasureRule { DimensionType = new() { Id = type.Id.Value } }, new DimensionTypesRepository(doc), withView ? given : null);

        var dimension = Assert.Single(measurer.Measure(beam));
        Assert.Equal(5, dimension.Value.Value, 9);
        Assert.Same(type, dimension.DimensionType);
        Assert.Same(withView ? given : active, dimension.View);
        Assert.Null(measurer.Measure(null));
        // A null element gives null, while an element with no Location gives an empty result.
        Assert.Empty(measurer.Measure(new Element(doc)));
    }
}
