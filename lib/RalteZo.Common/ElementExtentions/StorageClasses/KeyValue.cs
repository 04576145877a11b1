namespace RalteZo.ElementExtentions.StorageClasses;

/// <summary>A stored key and value of an element; its callers only pass it on.</summary>
public class KeyValue
{
}
