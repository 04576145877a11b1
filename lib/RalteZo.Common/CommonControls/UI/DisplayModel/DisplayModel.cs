namespace RalteZo.CommonControls.UI.DisplayModel;

/// <summary>A value with its key and the text that shows it.</summary>
public class DisplayModel<T>(string key, string text, T value)
{
    public string Key { get; } = key;
    public string Text { get; } = text;
    public T Value { get; } = value;
}
