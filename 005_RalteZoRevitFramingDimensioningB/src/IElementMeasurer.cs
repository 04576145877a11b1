/*
 * Contract for turning one item into the dimensions created for it.
 */
using Autodesk.Revit.DB;

namespace RalteZo.Revit.FramingDimensioning.BusinessLogic.Measure.ElementMeasurers;

public interface IElementMeasurer<T>
{
    IEnumerable<Dimension> Measure(T item);
}
