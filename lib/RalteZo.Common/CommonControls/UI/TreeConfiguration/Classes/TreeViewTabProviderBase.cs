/*
 * Holds a settings-tree tab's tag, captions, pictures and shown data. Only the two picture paths
 * and the outer picture's visibility notify bindings of changes; the other properties are plain
 * auto-properties.
 */
using RalteZo.CommonControls.UI.TreeConfiguration.Classes.Interfaces;
using RalteZo.Wpf.Extensions.Base;

namespace RalteZo.CommonControls.UI.TreeConfiguration.Classes;

/// <summary>A tab of the settings tree: its tag, caption, pictures and the data its template shows.</summary>
public class TreeViewTabProviderBase : NotifyBase, ITreeViewTabProvider
{
    private string _tabInnerImage;
    private string _tabOutterImage;
    /// <summary>
    /// The outer picture shows until this is set to false.
    /// </summary>
    private bool _tabOutterImageVisible = true;

    public string TAG { get; set; }
    public string DisplayName { get; set; }
    public string GroupBoxDisplayName { get; set; }
    public object Data { get; set; }

    public string TabInnerImage
    {
        get => _tabInnerImage;
        // SetProperty raises PropertyChanged only when the new path differs from the stored one.
        set => SetProperty(ref _tabInnerImage, value);
    }

    public string TabOutterImage
    {
        get => _tabOutterImage;
        set => SetProperty(ref _tabOutterImage, value);
    }

    public bool TabOutterImageVisible
    {
        get => _tabOutterImageVisible;
        set => SetProperty(ref _tabOutterImageVisible, value);
    }
}
