// Stand-in for Revit's API (not Revit): creates elements in the in-memory Document.
using Autodesk.Revit.DB;

namespace Autodesk.Revit.Creation;

public class Document
{
    private readonly DB.Document _document;

    internal Document(DB.Document document)
    {
        _document = document;
    }

    public Dimension NewDimension(View view, Line line, ReferenceArray references, DimensionType dimensionType) =>
        new(_document, view, line, references, dimensionType);
}
