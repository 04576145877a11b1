/*
 * Measures one Revit element per call: it builds a fresh ElementMeasurerGeneric on the UI
 * document, sets its dimensioner's type from the repository using the rule's dimension type id,
 * and hands the element, rule and view to MeasureElement.
 */
using RalteZo.Common.ValueProviders.Implementations;
using RalteZo.ElementExtentions;
using RalteZo.Revit.FramingDimensioning.BusinessLogic.Model.Rule;
using RalteZo.Revit.FramingDimensioning.DataAccess.Repositories;
using Autodesk.Revit.DB;
using Document = Autodesk.Revit.DB.Document;

namespace RalteZo.Revit.FramingDimensioning.BusinessLogic.Measure.ElementMeasurers;

public class SingleElementMeasurerGeneric : IElementMeasurer<Element>
{
    private readonly DocumentContainer _docH;
    private readonly ElementMeasureRule _measurementRule;
    private readonly DimensionTypesRepository _dimensionTypeProvider;
    private readonly View _view;

    public SingleElementMeasurerGeneric(DocumentContainer docH,
        ElementMeasureRule rule,
        DimensionTypesRepository dimensionTypeProvider,
        View view)
    {
        _docH = docH;
        _measurementRule = rule;
        _dimensionTypeProvider = dimensionTypeProvider;
        _view = view;
    }

    public IEnumerable<Dimension> Measure(Element item)
    {
        IEnumerable<Dimension>? measurements = null;

        // A null item skips all work and returns null rather than an empty sequence.
        if (item != null)
        {
            // A set view is wrapped in a QuickProvider for the measurer; without one, the measurer
            // is built from the UI document alone.
            var measurer = _view is not null ?
                new ElementMeasurerGeneric(_docH.UiDoc, new QuickProvider<View>(_view)) :
                new ElementMeasurerGeneric(_docH.UiDoc);

            // The type is set before MeasureElement runs.
            measurer.Dimensioner.DimensionType = _dimensionTypeProvider.GetDimensionType(_measurementRule.DimensionType.Id);
            measurements = measurer.MeasureElement(item, _measurementRule, _view);
        }

        return measurements;
    }
}
