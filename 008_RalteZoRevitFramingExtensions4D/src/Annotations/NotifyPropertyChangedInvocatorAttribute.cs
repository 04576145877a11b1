namespace RalteZo.Revit.FramingExtensions4D.Annotations;

/// <summary>Marks the method that raises PropertyChanged; it only informs code analysis.</summary>
[AttributeUsage(AttributeTargets.Method)]
public sealed class NotifyPropertyChangedInvocatorAttribute : Attribute
{
}
