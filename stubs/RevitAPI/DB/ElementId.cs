// Stand-in for Revit's API (not Revit): the id of an element in a Document.
namespace Autodesk.Revit.DB;

public class ElementId : IEquatable<ElementId>
{
    public ElementId(long id)
    {
        Value = id;
    }

    public static ElementId InvalidElementId { get; } = new ElementId(-1);

    public long Value { get; }

    public int IntegerValue => (int)Value;

    public bool Equals(ElementId other) => other is not null && other.Value == Value;

    public override bool Equals(object obj) => Equals(obj as ElementId);

    public override int GetHashCode() => Value.GetHashCode();

    public override string ToString() => Value.ToString(System.Globalization.CultureInfo.InvariantCulture);

    public static bool operator ==(ElementId left, ElementId right) => left is null ? right is null : left.Equals(right);

    public static bool operator !=(ElementId left, ElementId right) => !(left == right);
}
