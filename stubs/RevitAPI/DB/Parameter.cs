// Stand-in for Revit's API (not Revit): a named text parameter of an element; made with the element it belongs to.
namespace Autodesk.Revit.DB;

public class Parameter
{
    private string _value;

    public Parameter(Element element, string name, bool isReadOnly = false)
    {
        Definition = new Definition(name);
        IsReadOnly = isReadOnly;
        element.ParameterList.Add(this);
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
}

public class Definition(string name)
{
    public string Name { get; } = name;
}
