namespace RalteZo.CommonControls.UI.TreeConfiguration.Classes.Interfaces;

/// <summary>A tab that a node of the settings tree shows.</summary>
public interface ITreeViewTabProvider
{
    string TAG { get; }
    string DisplayName { get; }
}
