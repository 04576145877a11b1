namespace RalteZo.Utilities;

public static class ReflectionUtils
{
    /// <summary>Copies the values of the base type's properties from the source to the target.</summary>
    public static void CopyBaseClassValuesToDerivedClass<TBase, TDerived>(TBase source, TDerived target) where TDerived : TBase
    {
        foreach (var property in typeof(TBase).GetProperties())
            if (property.CanRead && property.CanWrite && property.GetIndexParameters().Length == 0)
                property.SetValue(target, property.GetValue(source));
    }
}
