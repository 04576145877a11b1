/*
 * Dimensions an element whose location is a straight line by passing that line to its own
 * Dimensioner; any other location gives an empty result.
 */
using Autodesk.Revit.DB;
using Autodesk.Revit.UI;
using RalteZo.Common.ValueProviders.Implementations;
using RalteZo.Revit.FramingDimensioning.BusinessLogic.Model.Rule;

namespace RalteZo.Revit.FramingDimensioning.BusinessLogic.Measure.ElementMeasurers;

public class ElementMeasurerGeneric(UIDocument uiDoc, QuickProvider<View> viewProvider = null)
{
    public Dimensioner Dimensioner { get; } = new();

    public IEnumerable<Dimension> MeasureElement(Element element, ElementMeasureRule rule, View view)
    {
        // A null view falls back to the provider's value, then to the active view when there is no
        // provider or it yields null.
        view ??= viewProvider?.GetValue() ?? uiDoc.ActiveView;
        return element.Location is LocationCurve { Curve: Line line } ? [Dimensioner.DimensionLine(view, line)] : [];
    }
}
