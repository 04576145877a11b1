// Stand-in for Revit's API (not Revit): a category of elements, known by its built-in category.
namespace Autodesk.Revit.DB;

public class Category
{
    private Category(BuiltInCategory builtInCategory)
    {
        BuiltInCategory = builtInCategory;
    }

    public BuiltInCategory BuiltInCategory { get; }

    public static Category GetCategory(Document document, BuiltInCategory categoryId) => new(categoryId);
}
