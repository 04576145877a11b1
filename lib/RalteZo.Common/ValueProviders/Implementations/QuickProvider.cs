/*
 * GetValue returns the value given at construction, every time.
 */
namespace RalteZo.Common.ValueProviders.Implementations;

public class QuickProvider<T>(T value)
{
    public T GetValue() => value;
}
