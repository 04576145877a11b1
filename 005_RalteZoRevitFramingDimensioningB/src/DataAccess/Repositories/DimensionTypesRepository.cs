using Autodesk.Revit.DB;

namespace RalteZo.Revit.FramingDimensioning.DataAccess.Repositories;

public class DimensionTypesRepository(Document document)
{
    public DimensionType GetDimensionType(ElementId id) => document.GetElement(id) as DimensionType;
}
