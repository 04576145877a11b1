/*
 * Lists a document's elements of the given categories as element, id and name entries, taking
 * either types or instances and no other filter.
 */
using Autodesk.Revit.DB;
using RalteZo.Revit.FramingExtensions4D.Classes.WorkShop.VM;

namespace RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.Controllers;

public static class SmartDetailsCacheController
{
    /// <summary>Every element of the categories in the document, its types or its instances, unfiltered otherwise.</summary>
    public static List<ElementAndIdAndName> GetNonFilteredElementsByCategory(Document document, IEnumerable<BuiltInCategory> categories, bool elementTypes)
    {
        var result = new List<ElementAndIdAndName>();
        foreach (var category in categories)
        {
            // A fresh collector for each category, since OfCategory and the element-type filters
            // narrow the collector itself.
            var collector = new FilteredElementCollector(document).OfCategory(category);
            var elements = elementTypes ? collector.WhereElementIsElementType() : collector.WhereElementIsNotElementType();
            // A category listed twice adds its elements twice; an empty category list gives an
            // empty result.
            result.AddRange(elements.Select(e => new ElementAndIdAndName(e, e.Id, e.Name)));
        }
        return result;
    }
}
