/*
 * Resolves a numeric id to the document's DimensionType, giving null when the element is another
 * kind.
 */
using Autodesk.Revit.DB;

namespace RalteZo.Revit.FramingDimensioning.DataAccess.Repositories;

public class DimensionTypesRepository(Document document)
{
    public DimensionType GetDimensionType(long id) => document.GetElement(new ElementId(id)) as DimensionType;
}
