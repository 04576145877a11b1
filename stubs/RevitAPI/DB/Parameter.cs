// Stand-in for Revit's API (not Revit): a named text or integer parameter of an element; made with the element it belongs to.
namespace Autodesk.Revit.DB;

public class Parameter
{
    private string _value;
    private int _integer;

    public Parameter(Element element, string name, bool isReadOnly = false)
    {
        Definition = new Definition(name);
        IsReadOnly = isReadOnly;
        element.ParameterList.Add(this);
    }

    public Parameter(Element element, BuiltInParameter parameterId) : this(element, parameterId.ToString())
    {
    }

    public Definition Definition { get; }

    public bool IsReadOnly { get; }

    public bool Set(string value)
    {
        if (IsReadOnly)
            return false;
        _value = value;
        return true;
    }

    public string AsString() => _value;

    public bool Set(int value)
    {
        if (IsReadOnly)
            return false;
        _integer = value;
        return true;
    }

    public int AsInteger() => _integer;
}

public class Definition(string name)
{
    public string Name { get; } = name;
}
