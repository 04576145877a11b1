/*
 * Models a component read from a package definition file: its id, display name and key/value
 * parameters.
 */
namespace Ac.Products;

public class Component(ComponentDefinition definition, string displayName)
{
    public ComponentDefinition Definition { get; } = definition;
    public string DisplayName { get; } = displayName;
    public ParameterCollection Parameters { get; } = new();
}

public class ComponentDefinition(string id)
{
    public string Id { get; } = id;
}

public class Parameter(string key, string value)
{
    public string Key { get; } = key;
    public string Value { get; } = value;
}

/// <summary>
/// Find returns the first match, so a later parameter with a duplicate key is never read. A missing
/// key throws KeyNotFoundException instead of giving null.
/// </summary>
public class ParameterCollection : List<Parameter>
{
    /// <summary>The value of the parameter with that key; throws when there is none.</summary>
    public string GetValue(string key) => (Find(p => p.Key == key) ?? throw new KeyNotFoundException(key)).Value;
}
